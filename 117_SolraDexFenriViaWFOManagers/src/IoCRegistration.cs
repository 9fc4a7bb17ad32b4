/*
 * Registers each manager in the IoC container as an implementation of Common.IManager under a
 * string name. Code that resolves IManager by that name gets the matching manager. For the
 * managers whose code appears here, each name equals the class's ManagerEntityName, the same value
 * BaseManager uses to look up its query. The registrations are independent of one another, so
 * adding a manager means adding one line with its class and name.
 */
using System;
using SolraDex.AlyCE.Shared.IoC;

namespace SolraDex.FenriVia.WFO.Managers
{
    public class IoCRegistration : IIoCRegistration
    {
        public void Register(IIoCContainer container)
        {
            // A null container fails at once with ArgumentNullException, before any manager is
            // registered.
            if (container == null) { throw new ArgumentNullException("container"); }

            // This is the only lowercase name that follows neither the Elenco nor the WFO pattern
            // of the other names. It is bound to NoEntityServiceManager.
            container.Register<Common.IManager, NoEntityServiceManager>(new RegistrationOptions("noentity"));
            // Each name is a string literal, not the class constant. If a manager's
            // ManagerEntityName changes, this literal must change too: for example,
            // CodIvaElencoManager uses "CodIvaElenco" both here and in its constant.
            container.Register<Common.IManager, Managers.BancaAziendaleElencoManager>(new RegistrationOptions("BancaAziendaleElenco"));
            container.Register<Common.IManager, Managers.CodIvaElencoManager>(new RegistrationOptions("CodIvaElenco"));
            container.Register<Common.IManager, Managers.CondizionePagamentoElencoManager>(new RegistrationOptions("CondizionePagamentoElenco"));
            container.Register<Common.IManager, Managers.DepositoElencoManager>(new RegistrationOptions("DepositoElenco"));
            container.Register<Common.IManager, Managers.EsclusioneSpesaElencoManager>(new RegistrationOptions("EsclusioneSpesaElenco"));
            // Registered under the same IManager contract as the list managers, although
            // DocumentoRDAManager derives from BaseDocumentoManager. The name again matches its
            // public ManagerEntityName.
            container.Register<Common.IManager, Managers.DocumentoRDAManager>(new RegistrationOptions("DocumentoRDA"));
            container.Register<Common.IManager, Managers.SedeElencoManager>(new RegistrationOptions("SedeElenco"));
            container.Register<Common.IManager, Managers.SpesaVariaElencoManager>(new RegistrationOptions("SpesaVariaElenco"));
            container.Register<Common.IManager, Managers.TestoFissoElencoManager>(new RegistrationOptions("TestoFissoElenco"));
            container.Register<Common.IManager, Managers.ValutaElencoManager>(new RegistrationOptions("ValutaElenco"));
            container.Register<Common.IManager, Managers.ArticoloElencoManager>(new RegistrationOptions("ArticoloElenco"));

            // From here on, names ending in WFO sit next to the Elenco ones in the same container.
            // Resolution by name therefore does not depend on which base class a manager uses.
            container.Register<Common.IManager, Managers.ArticoloWFOManager>(new RegistrationOptions("ArticoloWFO"));
            container.Register<Common.IManager, Managers.FamigliaElencoManager>(new RegistrationOptions("FamigliaElenco"));
            container.Register<Common.IManager, Managers.SottoFamigliaElencoManager>(new RegistrationOptions("SottoFamigliaElenco"));
            container.Register<Common.IManager, Managers.GruppoArticoliElencoManager>(new RegistrationOptions("GruppoArticoliElenco"));
            container.Register<Common.IManager, Managers.SottoGruppoArticoliElencoManager>(new RegistrationOptions("SottoGruppoArticoliElenco"));
            container.Register<Common.IManager, Managers.GruppoStatistico1ElencoManager>(new RegistrationOptions("GruppoStatistico1Elenco"));
            container.Register<Common.IManager, Managers.GruppoStatistico2ElencoManager>(new RegistrationOptions("GruppoStatistico2Elenco"));
            container.Register<Common.IManager, Managers.GruppoStatistico3ElencoManager>(new RegistrationOptions("GruppoStatistico3Elenco"));
            container.Register<Common.IManager, Managers.GruppoStatistico4ElencoManager>(new RegistrationOptions("GruppoStatistico4Elenco"));
            container.Register<Common.IManager, Managers.MarcaElencoManager>(new RegistrationOptions("MarcaElenco"));

            // Same pattern for the customer-side managers. The name must match whatever name
            // callers use to resolve the manager.
            container.Register<Common.IManager, Managers.ClienteWFOManager >(new RegistrationOptions("ClienteWFO"));
            container.Register<Common.IManager, Managers.AgenteElencoManager>(new RegistrationOptions("AgenteElenco"));
            container.Register<Common.IManager, Managers.ContoPDCElencoManager>(new RegistrationOptions("ContoPDCElenco"));
            container.Register<Common.IManager, Managers.MacroareaElencoManager>(new RegistrationOptions("MacroareaElenco"));
            container.Register<Common.IManager, Managers.AreaElencoManager>(new RegistrationOptions("AreaElenco"));
            container.Register<Common.IManager, Managers.ZonaElencoManager>(new RegistrationOptions("ZonaElenco"));
            container.Register<Common.IManager, Managers.MacrocategoriaElencoManager>(new RegistrationOptions("MacrocategoriaElenco"));
            container.Register<Common.IManager, Managers.CategoriaElencoManager>(new RegistrationOptions("CategoriaElenco"));
            container.Register<Common.IManager, Managers.SottocategoriaElencoManager>(new RegistrationOptions("SottocategoriaElenco"));
            container.Register<Common.IManager, Managers.Raggruppamento1ElencoManager>(new RegistrationOptions("Raggruppamento1Elenco"));
            container.Register<Common.IManager, Managers.Raggruppamento2ElencoManager>(new RegistrationOptions("Raggruppamento2Elenco"));
            container.Register<Common.IManager, Managers.Raggruppamento3ElencoManager>(new RegistrationOptions("Raggruppamento3Elenco"));
            container.Register<Common.IManager, Managers.LivelloBloccoElencoManager>(new RegistrationOptions("LivelloBloccoElenco"));
            container.Register<Common.IManager, Managers.StatoEsteroElencoManager>(new RegistrationOptions("StatoEsteroElenco"));
            container.Register<Common.IManager, Managers.ComuneElencoManager>(new RegistrationOptions("ComuneElenco"));


            // Registered on its own line with the same IManager contract and a name equal to its
            // class name without the Manager suffix.
            container.Register<Common.IManager, Managers.AnagraficaGeneraleWFOManager>(new RegistrationOptions("AnagraficaGeneraleWFO"));

            container.Register<Common.IManager, Managers.DocumentoOFManager>(new RegistrationOptions("DocumentoOF"));

            // FornitoreElenco and FornitoreWFO are two separate names bound to two separate
            // classes, so each resolves to its own manager.
            container.Register<Common.IManager, Managers.FornitoreElencoManager>(new RegistrationOptions("FornitoreElenco"));

            container.Register<Common.IManager, Managers.FornitoreWFOManager>(new RegistrationOptions("FornitoreWFO"));
        }
    }
}
