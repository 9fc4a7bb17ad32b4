/*
 * One tax rate with a non-nullable integer code, a name, an optional value and a country ISO code
 * and name. It extends IEntity rather than IValnetiaEntity.
 */
using System;
using Ox.Sys.JalsaLio.Entity;
using System.Xml.Serialization;

namespace Ox.CommonApplicationServices.Contracts
{
    public interface ITaxRateEntity : IEntity
    {     
        int Code { get; set; }
        string Name { get; set; }
        Nullable<double> Value { get; set; }
        string CountryISOCode { get; set; }
        string CountryName { get; set; }
    }
}
