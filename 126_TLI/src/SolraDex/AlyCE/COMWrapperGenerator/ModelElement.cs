namespace SolraDex.AlyCE.COMWrapperGenerator
{
    /// <summary>
    /// One class, enum or struct of the type library in the model; only the checked ones are
    /// generated.
    /// </summary>
    public class ModelElement
    {
        public ModelElement(string name)
            : this(name, false)
        {
        }

        public ModelElement(string name, bool isClassWithEvents)
        {
            this.Name = name;
            this.IsClassWithEvents = isClassWithEvents;
        }

        public string Name { get; internal set; }

        /// <summary>
        /// A class whose type info has an events interface besides its default one.
        /// </summary>
        public bool IsClassWithEvents { get; internal set; }

        public bool IsChecked { get; set; }
    }
}
