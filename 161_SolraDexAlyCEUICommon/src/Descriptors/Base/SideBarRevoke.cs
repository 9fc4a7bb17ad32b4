/*
 * Treats an item as revoked only when it is a side-bar item with an id missing from the side-bar
 * list fetched once, at construction, for the current user and idVoceTs.
 */
namespace SolraDex.AlyCE.UI.Common.Descriptors.Base {
	using System.Collections.Generic;
	using System.Linq;
	using MetaData.Descriptors;
	using MetaData.DescriptorsProvider;

	/// <summary>
	/// 
	/// </summary>
	public class SideBarRevoke : ICheckRevoke {
		/// <summary>
		/// 
		/// </summary>
		/// <param name="idVoceTs"></param>
		public SideBarRevoke(long idVoceTs) {
			var descProvider = MetaData.Descriptors.LightDescriptorProvider.Instance;
			this.SideBarItems = descProvider.GetSideBarForCurrentUser(idVoceTs, 0);
		}

		private IEnumerable<ISideBarItemDescriptor> SideBarItems { get; set; }

		bool ICheckRevoke.CheckRevoke(IWithRevoke item) {
			if (this.SideBarItems == null) {
				return false;
			}
			// Items without an id are never revoked.
			if (!item.ItemId.HasValue) {
				return false;
			}
			var itemId = item.ItemId.Value;
			if (item.Type != RevokeType.SideBarItem) {
				return false;
			}
			// An empty fetched list revokes every such item.
			return this.SideBarItems.All(s => s.ItemId != itemId);
		}
	}
}
