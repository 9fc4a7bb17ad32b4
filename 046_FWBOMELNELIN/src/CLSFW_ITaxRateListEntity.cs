/*
 * Keeps tax rate entities in an in-memory list that Add fills and GetValue reads by position. COM
 * reaches it only through IITaxRateListEntity, because ClassInterfaceType.None generates no class
 * interface.
 */
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;

namespace FWBO_MELNELIN
{
    [ClassInterface(ClassInterfaceType.None)]
    [Guid(CLSFW_ITaxRateListEntity.ClassId)]
    public class CLSFW_ITaxRateListEntity : IITaxRateListEntity
    {
        private List<CLSFW_ITaxRateEntity> ListTaxRate;
        public const string ClassId = "33851dc4-2e82-47ae-b54b-01b52afd7e09";
        /// <summary>
        /// IITaxRateListEntity takes its Guid from this constant, so the class and its interface
        /// stay linked through one value.
        /// </summary>
        public const string InterfaceId = "92733a7e-a9e9-4920-83a7-07f469d117ae";

        public CLSFW_ITaxRateListEntity()
        {

            ListTaxRate = new List<CLSFW_ITaxRateEntity>();
        }

        public void Add(CLSFW_ITaxRateEntity value)
        {
            ListTaxRate.Add(value);
        }

        public int countRows()
        {
            return ListTaxRate.Count;
        }

        public CLSFW_ITaxRateEntity GetValue(int index)
        {
            // The index must be 0 to countRows()-1, or the list throws
            // ArgumentOutOfRangeException.
            return ListTaxRate[index];


        }
    }
}
