using System;
using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;
using System.Linq;
using SolraDex.Alyante.CO_Extendibility;
using SolraDex.Alyante.PD_TabelleModulo;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Shared.Contracts.DomainModel;
using Xunit;

namespace ModulePD.Tests
{
    /// <summary>
    /// The rules that the PD entities carry themselves: the details that take their keys from
    /// their project, the relations that fill their codes, the descriptions in the company's
    /// language, the publication GUID and the validations of the metadata classes.
    /// </summary>
    [Collection("Session")]
    public class DomainTests : IDisposable
    {
        private readonly PdSession _session = new PdSession().Open();

        public void Dispose()
        {
            _session.Dispose();
        }

        [Fact]
        public void ProjectDetails_TakeCompanyAndCodeFromTheirProject()
        {
            var progetto = new ProgettoPD { DittaCg18 = 1, CodProg = "P01" };
            var nodo = new NodoPD { CodNodo = "N1" };
            var attivita = new AttivitaProgettoPD { CodAttivita = "A1" };

            progetto.Nodi.Add(nodo);
            progetto.Attivita.Add(attivita);

            Assert.Same(progetto, nodo.Parent);
            Assert.Equal("P01", nodo.GetPropertyValue("CodProgPd68"));
            Assert.Equal(1m, nodo.CurrentKey.DittaCg18);
            Assert.Equal("P01", nodo.CurrentKey.CodProgPd68);
            Assert.Equal("P01", attivita.CurrentKey.CodProgPd68);
            // An attached node reads the code of its project, not its own.
            progetto.CodProg = "P02";
            Assert.Equal("P02", nodo.GetPropertyValue("CodProgPd68"));
        }

        [Fact]
        public void TurnoLavoro_EmployeeAndQualificationExcludeEachOther()
        {
            var turno = new TurnoLavoroDipendentePD();
            turno.AnagraficaTurnoPD = new AnagraficaTurnoPD { Turno = 2 };
            turno.DipendentePD = new DipendentePD { CodDip = "D07" };

            turno.QualificaPD = new QualificaPD { CodQual = "SALD" };

            Assert.Equal(2m, turno.GetPropertyValue("TurnoPd09"));
            Assert.Null(turno.DipendentePD);
            Assert.Null(turno.GetPropertyValue("CodDipPd06"));
            Assert.Equal("SALD", turno.GetPropertyValue("CodQualPd04"));
            turno.DipendentePD = new DipendentePD { CodDip = "D08" };
            Assert.Null(turno.QualificaPD);
            Assert.Equal("D08", turno.GetPropertyValue("CodDipPd06"));
        }

        [Fact]
        public void RepartoDescr_IsKeptAsTheDescriptionInTheCompanyLanguage()
        {
            var reparto = new RepartoPD { CodRep = "MONT" };

            reparto.Descr = "MONTAGGIO";
            reparto.Descr = "MONTAGGIO FINALE";

            // The session's company speaks "IT " (CG18_ANADITTABASE): one description, updated.
            var descrizione = reparto.DescrizioniLingua.Single();
            Assert.Equal("IT ", descrizione.LinguaCO.CodLingua);
            Assert.Equal("MONTAGGIO FINALE", descrizione.Descrizione);
            Assert.Equal(3000m, descrizione.ProvidFw4a);
        }

        [Fact]
        public void AttachedPublication_GivesTheJobOrderItsGuid()
        {
            var commessa = new CommessaPD { DittaCg18 = 1, CodCommessa = "C-100" };
            var pubblicazione = commessa.CreateNewEntityPubblicazioneAttualeCO();
            pubblicazione.Guid = Guid.NewGuid();
            PubblicazioneAttualeCO announced = null;
            commessa.OnPubblicazioneAttualePropertyChanged += (s, e) => announced = (PubblicazioneAttualeCO)e.Pubblicazione;

            typeof(CommessaPD).GetProperty("PubblicazioneAttualeCO").SetValue(commessa, pubblicazione, null);

            Assert.Equal(pubblicazione.Guid, ((IWithPubblicazioneAttuale)commessa).Guid);
            Assert.Equal(10, ((IWithPubblicazioneAttuale)commessa).EntityCode);
            Assert.Same(pubblicazione, announced);
            Assert.Same(commessa, ((IEntity)pubblicazione).ParentEntity);
        }

        [Fact]
        public void CostiRiferimento_IsValidatedByTheRulesOfItsProperties()
        {
            var costo = new CostiRiferimentoPD { Idcosto = 1, CliforCg44 = 123456789m };
            var results = new List<ValidationResult>();

            Assert.False(costo.Validate(results));

            // CodCost is mandatory and the customer code has eight digits at most.
            Assert.Contains(results, r => r.MemberNames.Contains("CodCost"));
            Assert.Contains(results, r => r.MemberNames.Contains("CliforCg44"));
        }
    }
}
