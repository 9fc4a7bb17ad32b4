namespace VSLangProj
{
    /// <summary>
    /// One reference of a project (the generator lists them, it reads none of their members).
    /// </summary>
    public interface Reference
    {
        string Name { get; }
    }
}
