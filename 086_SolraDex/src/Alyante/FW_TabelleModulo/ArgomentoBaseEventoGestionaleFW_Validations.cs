#region Using Directives
using SolraDex.AlyCE.DomainModel;
#endregion

namespace SolraDex.Alyante.FW_TabelleModulo
{
	#region class ArgomentoBaseEventoGestionaleFW_Validations
	/// <summary>
	/// Validations class for <see cref="ArgomentoBaseEventoGestionaleFW" />.
	/// </summary>
	public class ArgomentoBaseEventoGestionaleFW_Validations {
	}
	#endregion
}
