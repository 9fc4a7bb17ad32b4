/*
 * Method attribute that tags a method with the name of a property, given in its constructor.
 */
using System;

namespace SolraDex.AlyCE.Presentation
{
    [AttributeUsage(AttributeTargets.Method)]
    public class PreLookupMethodAttribute : Attribute
    {
        public string PropertyName { get; set; }

        public PreLookupMethodAttribute(string propertyName)
        {
            PropertyName = propertyName;
        }
    }
}
