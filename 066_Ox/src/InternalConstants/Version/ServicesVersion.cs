namespace Ox.InternalConstants.Version
{
    public static class ServicesVersion
    {
        /// <summary>
        /// Being const, this value is compiled into callers, so changing it requires those callers
        /// to be rebuilt.
        /// </summary>
        public const string Statistics = "1.0";
    }
}
