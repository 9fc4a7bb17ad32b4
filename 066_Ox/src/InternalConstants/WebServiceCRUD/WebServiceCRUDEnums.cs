/*
 * Serializable enums for category kinds and depth limits, discount computation modes and grid
 * types, and order events and flags, some declared with an explicit underlying type.
 */
using System;

namespace Ox.InternalConstants.WebServiceCRUD
{
    [Serializable]
    public enum CategoryMaxLevel
    {
        Product = 10,
        Image = 5,
        User = 1,
    }

    [Serializable]
    public enum CategoryType
    {
        Product = 6,
        ProductFamily = 600,
        Image = 1000,
        User = 1002,
    }

    /// <summary>
    /// Backed by byte, so this enum cannot hold values above 255; GridDiscountType below is backed
    /// by short.
    /// </summary>
    [Serializable]
    public enum DiscountRuleComputeMode : byte
    {
        Product = 0,
        ProductFamily = 1,
        Customer = 2,
        Cumulative = 3,
        Successive = 4,
    }

    [Serializable]
    public enum GridDiscountType : short
    {
        None = 0,
        Quantity = 1,
        Amount = 2,
        NewPrice = 3,
    }

    [Serializable]
    public enum OrderEventType
    {
        None = 0,
        Shipped = 1,
    }

    /// <summary>
    /// LoyaltyProgram (32) and CustomerReviews (128) are single bits; because the enum has no
    /// [Flags] attribute, ToString on their sum gives "160".
    /// </summary>
    [Serializable]
    public enum OrderProcessFlags
    {
        None = 0,
        LoyaltyProgram = 32,
        CustomerReviews = 128,
    }
}
