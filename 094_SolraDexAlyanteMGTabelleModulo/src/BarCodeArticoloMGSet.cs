namespace SolraDex.Alyante.MG_TabelleModulo {
    /// <summary>
    /// Rappresenta una collezione di entità di tipo 'BarCodeArticoloMG'.
    /// </summary>
    [
        global::System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Maintainability", "CA1506:AvoidExcessiveClassCoupling",
        Justification = "Generated DomainEntity")
    ]
    [global::System.Runtime.Serialization.DataContractAttribute]
    public class BarCodeArticoloMGSet : global::SolraDex.AlyCE.DomainModel.EntityCollection<SolraDex.Alyante.MG_TabelleModulo.BarCodeArticoloMG> {
        /// <summary>
        ///  Inizializza una nuova istanza della classe 'BarCodeArticoloMGSet'.
        /// </summary>
        public BarCodeArticoloMGSet() {
            // Empty
        }

        /// <summary>
        /// Inizializza una nuova istanza della classe 'BarCodeArticoloMGSet' con parametro 'list'. 
        /// </summary>
        /// <param name="list">Lista nella quale inizializzare la collezione di entità.</param>
        public BarCodeArticoloMGSet(global::System.Collections.Generic.List<SolraDex.Alyante.MG_TabelleModulo.BarCodeArticoloMG> list) : base(list) {
            // Empty
        }
                
        /// <summary>
        /// Inizializza una nuova istanza della classe 'BarCodeArticoloMGSet' impostando il parametro 'Parent' con la entità corrente.
        /// </summary>
        /// <param name="entity">Entità padre della collezione corrente.</param>
        public BarCodeArticoloMGSet(SolraDex.Alyante.MG_TabelleModulo.ArticoloMG entity) : base(entity) {
            // Empty
        }
                
        /// <summary>
        /// Inizializza una nuova istanza della classe 'BarCodeArticoloMGSet' impostando il parametro 'Parent' con la entità corrente.
        /// </summary>
        /// <param name="entity">Entità padre della collezione corrente.</param>
        public BarCodeArticoloMGSet(global::SolraDex.AlyCE.DomainModel.BaseEntity entity) : base(entity) {
            // Empty
        }
                
        /// <summary>
        /// Aggancia l'entità corrente alla 'Entità Padre'.
        /// </summary>
        /// <param name="item">Entità da agganciare.</param>
        protected sealed override void AttachEntity(SolraDex.Alyante.MG_TabelleModulo.BarCodeArticoloMG item) {
            // ParentEntity can be null or a plain BaseEntity when the set was built without a
            // parent or through the BaseEntity constructor; the safe cast then yields null.
            global::SolraDex.Alyante.MG_TabelleModulo.ArticoloMG parent = ((global::SolraDex.AlyCE.DomainModel.IEntityCollection)this).ParentEntity as global::SolraDex.Alyante.MG_TabelleModulo.ArticoloMG;
            // With no ArticoloMG parent the item is added unchanged and keeps whatever Parent it
            // already had, so adding to a detached set never clears an existing link.
            if (parent != null) {
                // Every barcode added to a set owned by an article points back to that article,
                // which keeps the child-to-parent link consistent without callers setting it.
                item.Parent = parent;
            }
        }

    }
}
