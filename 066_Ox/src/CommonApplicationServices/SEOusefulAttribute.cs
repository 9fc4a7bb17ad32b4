using System;
using Ox.Sys;

namespace Ox.CommonApplicationServices
{
    /// <summary>
    /// Attribute on properties, which allow to define if the property information is useful for natural referencing
    /// </summary>
    [AttributeUsage(AttributeTargets.Property)]
    public class SEOusefulAttribute : OxBaseAttribute
    {
        #region  FIELDS
        /// <summary>
        /// Set in the constructor, so a plain [SEOuseful] has position 100 and BestPractice false.
        /// </summary>
        int bestPosition;
        bool bestPractice;
        #endregion

        #region  PROPERTIES
        /// <summary>
        /// Gets or sets the best position.
        /// </summary>
        /// <value>The best position.</value>
        public int BestPosition
        {
            get { return bestPosition; }
            set { bestPosition = value; }
        }

        /// <summary>
        /// Gets or sets a value indicating whether [best practice].
        /// </summary>
        /// <value><c>true</c> if [best practice]; otherwise, <c>false</c>.</value>
        public bool BestPractice
        {
            get { return bestPractice; }
            set { bestPractice = value; }
        }
        #endregion
        #region  CONSTRUCTOR

        /// <summary>
        /// Initializes a new instance of the <see cref="SEOusefulAttribute"/> class.
        /// </summary>
        public SEOusefulAttribute()
        {
            // Unless the attribute names another BestPosition, every tagged property has 100 and
            // so none ranks before another.
            bestPosition = 100;
            bestPractice = false;
        }
        #endregion

    }
}
