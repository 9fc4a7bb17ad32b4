/*
 * Contract for accepting a new password as a plain string.
 */
namespace FenriVia.Configurator.ViewModels.Base
{
    public interface ICanUpdatePassword
    {
        void SetPassword(string password);
    }
}
