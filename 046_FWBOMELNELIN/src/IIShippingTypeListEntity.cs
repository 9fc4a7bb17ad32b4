/*
 * Declares the COM contract for a shipping type list indexed by position. It uses the same
 * dispatch ids as the tax rate list.
 */
using System;
using System.Runtime.InteropServices;

namespace FWBO_MELNELIN
{
    [Guid("dd7b5aad-465c-4822-a742-47fbca208eb2")]
    public interface IIShippingTypeListEntity
    {
        [DispId(1)]
        CLSFW_IShippingTypeEntity GetValue(int index);
        [DispId(2)]
        int countRows();
        [DispId(3)]
        void Add(CLSFW_IShippingTypeEntity value);
    }
}
