/*
 * Groups read-only access to a service dictionary, an access controller and default access rights.
 */
namespace Ox.Sys.JalsaLio.Contracts
{
    /// <summary>
    /// Securité
    /// </summary>
    public interface IMelneLinSecurityEnvironment
    {
        IMelneLinDictonary WSDictionnay { get; }
        IOxServiceAccessController ServiceAccessController
        {
            get;
        }
        
        IOxAccessRights Default { get; }
    }

}
