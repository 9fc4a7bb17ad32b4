#region Using Directives
using SolraDex.AlyCE.DomainModel;
#endregion

namespace SolraDex.Alyante.FW_TabelleModulo
{
	#region class AttivazioneEventoGestionaleFW_Validations
	/// <summary>
	/// Validations class for <see cref="AttivazioneEventoGestionaleFW" />.
	/// </summary>
	public class AttivazioneEventoGestionaleFW_Validations {
	}
	#endregion
}
