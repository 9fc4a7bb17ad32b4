/*
 * Describes an analytic account group: its level count, chart type and per-level code
 * configurations.
 */
using System.Collections.Generic;

namespace SolraDex.AlyCE.Shared.Contracts.DomainModel
{
	public interface IGruppoContoAnaliticoContract
	{
        decimal NumLivelli { get; }
        TipoContoCoin TipoPDC { get; }
		IEnumerable<IConfigContoAnaliticoContract> Configurazioni { get; }

    }
	/// <summary>
	/// Values run implicitly from ContabilitaGenerale = 0 to BilancioConsolidato = 4, so reordering
	/// members changes the stored numbers.
	/// </summary>
	public enum TipoContoCoin
    {
        ContabilitaGenerale              ,
        ContabilitaAnalitica             ,
        VociDiSpesaVociDiRicavo         ,
        RiclassificazioneDiBilancio     ,
        BilancioConsolidato              
    }
}
