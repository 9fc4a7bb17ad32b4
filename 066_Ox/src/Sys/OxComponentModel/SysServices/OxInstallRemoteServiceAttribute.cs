/*
 * Serializable attribute that records a service type, with no AttributeUsage, so the default usage
 * applies. The constructor throws OxArgumentNullException for null and OxArgumentException for
 * interfaces, value types or any type that is not a class. TypeOfService exposes the stored type
 * read-only.
 */
using System;
using Ox.Sys.OxComponentModel.SysServices;
using Ox.Sys.Ressources;
using Ox.Sys.ModelException;

namespace Ox.Sys.OxComponentModel.SysServices
{
    [Serializable]
    public sealed class OxInstallRemoteServiceAttribute : OxBaseAttribute 
    {
        #region  public System.Type TypeOfService {get;}

        private readonly Type typeOfService;

        public Type TypeOfService
        {
            get { return typeOfService; }
        }
        #endregion

        public OxInstallRemoteServiceAttribute ( Type typeOfService )
        {
            if ( typeOfService == null )
            {
                throw new OxArgumentNullException ( "typeOfService" );
            }
            else if ( ! typeOfService.IsClass )
            {
                throw new OxArgumentException ( typeOfService.FullName +" not class" );
            }

            this.typeOfService = typeOfService;
        }
    }


}
