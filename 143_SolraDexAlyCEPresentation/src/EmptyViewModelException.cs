using System;

namespace SolraDex.AlyCE.Presentation
{
	/// <summary>
	/// Thrown if the current ViewModel wraps an empty entity
	/// </summary>
    public class EmptyViewModelException : Exception
    {
        /// <summary>
        /// Returns a fixed text and ignores any message passed to the base class.
        /// </summary>
        public override string Message
        {
            get { return "The current ViewModel does not wrap any Entity"; }
        }
    }
}
