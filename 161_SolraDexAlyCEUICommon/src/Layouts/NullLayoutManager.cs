using SolraDex.AlyCE.UI.Common.Components.Controls;

namespace SolraDex.AlyCE.UI.Common.Layouts
{
	/// <summary>
	/// Classe per l'implementazioni dei posizionamenti dei controlli
	/// mediate <see cref="NullLayoutInfo"/>
	/// </summary>
	public class NullLayoutManager : BaseLayoutManager
	{
		/// <summary>
		/// Posizionamento dei controlli contenuti in <paramref name="container"/>
		/// </summary>
		/// <param name="container"></param>
		protected override void InternalDoLayout(IContainerControl container)
		{
		}
	}
}
