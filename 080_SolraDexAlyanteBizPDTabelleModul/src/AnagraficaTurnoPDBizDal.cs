/*
 * Data-access class for AnagraficaTurnoPD that adds nothing to BaseDal except its metadata name.
 */
namespace SolraDex.Alyante.Biz.PD_TabelleModulo
{
	using System.Diagnostics.CodeAnalysis;
	using SolraDex.Alyante.PD_TabelleModulo;
	using SolraDex.AlyCE.Common;
	using SolraDex.AlyCE.Dal;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.DomainModel.BusinessObjects;

	/// <summary>
	/// Acesso ai Dati di AnagraficaTurnoPDBiz.
	/// </summary>
	public class AnagraficaTurnoPDBizDal : BaseDal<AnagraficaTurnoPD, AnagraficaTurnoPD.AnagraficaTurnoPDKey, AnagraficaTurnoPDSet>
	{

		/// <summary>
		/// Gets the Biz.
		/// </summary>
		[SuppressMessage("Microsoft.Naming", "CA1720:IdentifiersShouldNotContainTypeNames", MessageId = "bool", Justification = "Reviewed. Suppression is OK here.")]
		protected override string MetaDataBizName
		{
			get
			{
				// Uses the business class's constant, so both report the same name and renaming it
				// changes both.
				return AnagraficaTurnoPDBiz.Informations.BizName;
			}
		}
	}
}
