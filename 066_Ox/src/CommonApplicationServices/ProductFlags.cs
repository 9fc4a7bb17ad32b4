using System;
using Ox.Framework.Sys;

namespace Ox.CommonApplicationServices
{
	/// <summary>
	/// Specific character
	/// </summary>
    [Flags]
	public enum ProductFlags
    {
        /// <summary>
        /// None.
        /// </summary>
        None = 0,
            

        /// <summary>
        /// Show in stock note.
        /// </summary>
        ShowInStockNote = 1 << 4,
        
        /// <summary>
        /// Show Stock Level.
        /// </summary>
        ShowStockLevel = 1 << 5,

        /// <summary>
        /// Indicates if the product is towage out of stock only.
        /// </summary>
        Show4OutOfStockonly = 1,

        /// <summary>
        /// Indicates if the product out of stock
        /// </summary>
        SaleIfOutOfStock = 1 << 1,

        /// <summary>
        /// Display days to ship
        /// </summary>
        ShowDaysToship = 1 << 2,
	}

    /// <summary>
    /// Display causes if product out of stock
    /// </summary>
    public enum SaleIfOutOfStockScenarioFlags
    {
        /// <summary>
        /// Plain values, not flags: Cause3 is 3 and must not be read as Cause1 combined with
        /// Cause2.
        /// </summary>
        None = 0,

        Cause1 = 1,

        Cause2 = 2,

        Cause3 = 3,

    }
}
