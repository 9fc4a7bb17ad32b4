using System.ComponentModel.DataAnnotations;
namespace SolraDex.Alyante.MG_Elaborazioni
{
    /// <summary>
    /// Classe di validazione di FlussoGraficoTestateMG.
    /// <para>Classe Definita contestualmente allo sviluppo dell'entita BusinessEntity [SolraDex.Alyante.MG_Elaborazioni.FlussoGraficoTestateMG] in data 19/04/2021 17:00:50.</para>
	/// 	<para> Questo file viene memorizzanto in [Alyante/SolraDex.Alyante.MG_Elaborazioni/Entities/FlussoGraficoTestateMG.cs].</para>
    /// </summary>
    public class FlussoGraficoTestateMG_Validations
    {
    }
}
