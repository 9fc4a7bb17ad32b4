/*
 * This is the COM contract that CLSFW_ITaxRateListEntity implements. Its Guid comes from that
 * class's InterfaceId constant.
 */
using System;
using System.Runtime.InteropServices;

namespace FWBO_MELNELIN
{
    [Guid(CLSFW_ITaxRateListEntity.InterfaceId)]
    public interface IITaxRateListEntity
    {
        [DispId(1)]
        CLSFW_ITaxRateEntity GetValue(int index);
        [DispId(2)]
        int countRows();
        [DispId(3)]
        void Add(CLSFW_ITaxRateEntity value);
    }
}
