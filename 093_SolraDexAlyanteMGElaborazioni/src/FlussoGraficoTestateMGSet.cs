using System.Collections.Generic;


using SolraDex.AlyCE.DomainModel;

namespace SolraDex.Alyante.MG_Elaborazioni
{
    /// <summary>
    /// Entita che espone le  principali operazioni su set di entità FlussoGraficoTestateMG.
    /// <para>Classe Definita contestualmente allo sviluppo dell'entita BusinessEntity [SolraDex.Alyante.MG_Elaborazioni.FlussoGraficoTestateMG] in data 19/04/2021 17:00:50.</para>
	/// 	<para> Questo file viene memorizzanto in [Alyante/SolraDex.Alyante.MG_Elaborazioni/Entities/FlussoGraficoTestateMG.cs].</para>
    /// </summary>
    [System.Runtime.Serialization.DataContractAttribute()]
    public class FlussoGraficoTestateMGSet : EntityCollection<FlussoGraficoTestateMG>
    {

        #region Contructors

        /// <summary>
        /// Inizializza una nuova istanza della classe <see cref="FlussoGraficoTestateMGSet">EntitySet</see>.
        /// </summary>
        public FlussoGraficoTestateMGSet() : base() {}

        /// <summary>
        /// Inizializza una nuova istanza della classe <see cref="FlussoGraficoTestateMGSet">EntitySet</see> inizializzandola con i dati contenuti nella lista.
        /// </summary>
        /// <param name="list">Collezione contentente gli oggetti .</param>
        public FlussoGraficoTestateMGSet(List<FlussoGraficoTestateMG> list) : base(list) {}
        
        /// <summary>
        /// Inizializza una nuova istanza della classe <see cref="FlussoGraficoTestateMGSet">EntitySet</see> che rappresenta l'unica entità.
        /// </summary>
        /// <param name="entity">Entità da aggiungere.</param>
        public FlussoGraficoTestateMGSet(BaseEntity entity) : base(entity) { }

        #endregion
            
    }
}
