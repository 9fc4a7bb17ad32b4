/*
 * Describes one configured level of an analytic account group: position, length and whether it is
 * numeric.
 */
namespace SolraDex.AlyCE.Shared.Contracts.DomainModel
{
	public interface IConfigContoAnaliticoContract
	{
		decimal CodiceGruppo { get; }
		decimal Progressivo { get; }
		int Size { get; }
		bool IsNumeric { get; }
	}
}
