/*
 * Specializes BaseManager for ClassificazioneArticoloFittizioMGDTO and only overrides
 * RootEntityName to return a fixed string.
 */
namespace SolraDex.FenriVia.MG_TabelleModulo.Managers
{
    using SolraDex.FenriVia.MG_TabelleModulo.DTO;
    using SolraDex.AlyCE.Services.Managers;

    public class ClassificazioneArticoloFittizioMGManager : BaseManager<ClassificazioneArticoloFittizioMGDTO>
    {
        /// <summary>
        /// Matches the name of the entity type mapped in
        /// ClassificazioneArticoloFittizioMGDTOProfile. Being internal, it can be read within the
        /// assembly without an instance.
        /// </summary>
        internal const string ManagerRootEntityName = "ClassificazioneArticoloFittizioMG";
        public override string RootEntityName
        {
            get { return ClassificazioneArticoloFittizioMGManager.ManagerRootEntityName; }
        }
    }
}
