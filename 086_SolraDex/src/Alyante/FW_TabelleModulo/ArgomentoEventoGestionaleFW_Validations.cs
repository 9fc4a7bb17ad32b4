#region Using Directives
using SolraDex.AlyCE.DomainModel;
#endregion

namespace SolraDex.Alyante.FW_TabelleModulo
{
	#region class ArgomentoEventoGestionaleFW_Validations
	/// <summary>
	/// Validations class for <see cref="ArgomentoEventoGestionaleFW" />.
	/// </summary>
	public class ArgomentoEventoGestionaleFW_Validations {
	}
	#endregion
}
