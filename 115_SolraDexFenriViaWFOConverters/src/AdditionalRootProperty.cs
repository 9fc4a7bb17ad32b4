namespace SolraDex.FenriVia.WFO.Converters
{
    using System;

    /// <summary>
    /// The Additional root property of WFO Document
    /// </summary>
    public class AdditionalRootProperty
    {
        /// <summary>
        /// Gets or sets the Name of the additional property
        /// </summary>
        /// <value>The name of the additional property</value>
        public string Name { get; set; }

        /// <summary>
        /// Gets or sets The WFO Type Compatibility
        /// bool|sbyte|byte|short|long|double[M|MM|U]|string|int|datetime
        /// </summary>
        public string WFOType { get; set; }

        /// <summary>
        /// Gets or sets The Dimensions Length and number of decimal
        /// It depends on WFOType
        /// </summary>
        /// <remarks>Default for string</remarks>
        /// <value>The dimensions</value>
        public string Dimensions { get; set; }

        /// <summary>
        /// Gets or sets The Label
        /// </summary>
        /// <value>The label</value>
        public string Label { get; set; }

        /// <summary>
        /// Transform Additional root property into string report
        /// </summary>
        /// <returns>The string report of AdditionalRootProperty</returns>
        public override string ToString()
        {
            // Dimensions is reported under the "Length" label; a null member is formatted as an
            // empty string, so the report never fails on unset properties.
            return string.Format("Name: {0}, Type: {1}, Length: {2}, Label: {3}", this.Name, this.WFOType, this.Dimensions, this.Label); 
        }
    }
}
