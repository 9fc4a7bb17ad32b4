using Ox.Sys.JalsaLio.Entity;

namespace Ox.CommonApplicationServices.Contracts
{
    /// <summary>
    /// IMobilePropertiesEntity
    /// 
    /// This contract defines IMobilePropertiesEntity members.
    /// 
    /// **Description** : This Mobile properties entity contains the properties attached to a Mobile properties.
    /// 
    /// **Use to** : - Validate a Mobile properties value regarding given schema.
    /// 
    /// 
    /// </summary>
    public interface IMobilePropertiesEntity : IEntity
    {
        /// <summary>
        /// Gets or sets the image logo Url.
        /// </summary>
        string LogoUrl { get; set; }
    }
}
