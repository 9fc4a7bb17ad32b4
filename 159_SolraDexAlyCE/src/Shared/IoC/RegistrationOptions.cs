namespace SolraDex.AlyCE.Shared.IoC
{
    /// <summary>
    /// How a registration is made: an optional name (empty for the unnamed one) and its lifetime.
    /// </summary>
    public class RegistrationOptions
    {
        public RegistrationOptions()
        {
        }

        public RegistrationOptions(string name)
        {
            Name = name;
        }

        public string Name { get; set; }

        public LifeTime Handling { get; set; }
    }
}
