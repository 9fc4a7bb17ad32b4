namespace SolraDex.Alyante.MG_TabelleModulo {
    /// <summary>
    /// Rappresenta una collezione di entità di tipo 'ClassificazioneArticoloFittizioMG'.
    /// </summary>
    [
        global::System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Maintainability", "CA1506:AvoidExcessiveClassCoupling",
        Justification = "Generated DomainEntity")
    ]
    [global::System.Runtime.Serialization.DataContractAttribute]
    public class ClassificazioneArticoloFittizioMGSet : global::SolraDex.AlyCE.DomainModel.EntityCollection<SolraDex.Alyante.MG_TabelleModulo.ClassificazioneArticoloFittizioMG> {
        /// <summary>
        ///  Inizializza una nuova istanza della classe 'ClassificazioneArticoloFittizioMGSet'.
        /// </summary>
        public ClassificazioneArticoloFittizioMGSet() {
            // Empty
        }

        /// <summary>
        /// Inizializza una nuova istanza della classe 'ClassificazioneArticoloFittizioMGSet' con parametro 'list'. 
        /// </summary>
        /// <param name="list">Lista nella quale inizializzare la collezione di entità.</param>
        public ClassificazioneArticoloFittizioMGSet(global::System.Collections.Generic.List<SolraDex.Alyante.MG_TabelleModulo.ClassificazioneArticoloFittizioMG> list) : base(list) {
            // Empty
        }
                
        /// <summary>
        /// Inizializza una nuova istanza della classe 'ClassificazioneArticoloFittizioMGSet' impostando il parametro 'Parent' con la entità corrente.
        /// </summary>
        /// <param name="entity">Entità padre della collezione corrente.</param>
        public ClassificazioneArticoloFittizioMGSet(global::SolraDex.AlyCE.DomainModel.BaseEntity entity) : base(entity) {
            // Empty
        }
                
    }
}
