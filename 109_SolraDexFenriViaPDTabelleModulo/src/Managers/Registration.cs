/*
 * An empty BaseRegistration subclass, so all registration behaviour comes from the base.
 */
namespace SolraDex.FenriVia.PD_TabelleModulo.Managers {
    public class Registration : AlyCE.Services.Managers.IoC.BaseRegistration {
    }
}
