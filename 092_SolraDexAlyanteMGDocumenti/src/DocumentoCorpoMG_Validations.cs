#pragma warning disable 1591

namespace SolraDex.Alyante.MG_Documenti {
	using System.ComponentModel.DataAnnotations;
	using System.Runtime.Serialization;
	using SolraDex.AlyCE.Shared;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.DomainModel.Validations;


	///	<summary>
	///	Partial Class per la validazione dei dati della Entity DocumentoCorpoMG
	///	Righe dei documenti
	///	</summary>
	[DataContract(IsReference = true)]
	public sealed partial class DocumentoCorpoMG_Validations {
	}
}
#pragma warning restore 1591
