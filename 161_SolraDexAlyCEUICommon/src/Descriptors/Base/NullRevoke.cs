namespace SolraDex.AlyCE.UI.Common.Descriptors.Base {
	using MetaData.Descriptors;
	using MetaData.DescriptorsProvider;

	/// <summary>
	/// 
	/// </summary>
	public class NullRevoke : ICheckRevoke {
		/// <summary>
		/// 
		/// </summary>
		/// <param name="item"></param>
		/// <returns></returns>
		public bool CheckRevoke(IWithRevoke item) {
			// Never revokes anything; use it when no revocation check applies.
			return false;
		}
	}
}
