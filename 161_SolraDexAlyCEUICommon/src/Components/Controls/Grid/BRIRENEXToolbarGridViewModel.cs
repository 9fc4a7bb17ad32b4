/*
 * Implements the toolbar's insert, delete, restore and validate commands over the entity
 * collection behind the grid. Setting GridData extracts the IEntityCollection from the DataQuery's
 * descriptor. Setting GridRowFocused extracts the row's BaseEntity into EntitySel and listens to
 * its changes. Each command checks its Can method first, then changes the collection or the entity
 * inside a MessageContext scope. It then raises "GridData" or "GridRowFocused", which the owning
 * toolbar uses to push fresh values back. BRIRENEXGridViewVisible is a separate value type for a
 * visible row range.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.ComponentModel.DataAnnotations;
using System.ComponentModel;

using SolraDex.AlyCE.Query.Services;
using SolraDex.AlyCE.UI.Common.Binders;
using SolraDex.AlyCE.UI.Common.Binders.Configs;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Columns;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Data;
using SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Row;
using SolraDex.AlyCE.UI.Common.Components.Controls.EditorBox;
using SolraDex.AlyCE.UI.Common.Helpers;
using SolraDex.AlyCE.UI.Common.Services;
using SolraDex.AlyCE.UI.Common.ViewModels;
using SolraDex.AlyCE.Shared;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.Protocol;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Biz;

namespace SolraDex.AlyCE.UI.Common.Components.Controls.Grid {
	internal class BRIRENEXToolbarGridViewModel : BaseComplexControlViewModel {
		#region CONST/FIELDS
		private IRow _gridRowFocused;
		private IData _gridDataChanged;
		#endregion

		#region CREAZIONE
		public BRIRENEXToolbarGridViewModel(IComplexControlService service) : base(service) {
		}
		/// <summary>
		/// Set only from the GridData setter; null disables CreateEntity.
		/// </summary>
		private IEntityCollection EntityCollection { get; set; }
		private BaseEntity EntitySel { get; set; }
		#endregion

		#region MODIFY COMMAND
		/// <summary>
		/// Does nothing unless a selected entity is in a state other than Unchanged. It logs a
		/// warning only when Validate returns false.
		/// </summary>
		public void UpdateEntity() {
			if (!this.CanUpdateEntity()) {
				return;
			}
			ICollection<ValidationResult> validateResult = new List<ValidationResult>();
			if (this.EntitySel.Validate(validateResult)) {
				return;
			}
			if (Logger.IsWarnEnabled()) {
				Logger.Warn("BRIRENEXToolbarGridViewModel.UpdateEntity: 'EntitySel.Validate' => 'False'");
			}
		}

		public bool CanUpdateEntity() {
			return this.EntitySel != null && EntitySel.State != State.Unchanged;
		}
		/// <summary>
		/// Undo depends on state: an Added entity is removed outright, while a Modified entity has
		/// its values reverted.
		/// </summary>
		public void RestoreEntity() {
			if(!CanRestoreEntity()) {
				return;
			}
			if (this.EntitySel == null) {
				return;
			}
			// Removes the new entity, raises "GridData" so the toolbar republishes the data, then
			// focuses the first row of DatiTotali, or null if it is empty.
			if (this.EntitySel.State == State.Added) {
				((IList)this.EntityCollection).Remove(this.EntitySel);
				this.EntitySel = null;
				using (this.MessageContext()) {
					this.NotifyPropertyChanged("GridData");
					this.GridRowFocused = ((DataQuery)this.GridData).DatiTotali.FirstOrDefault();
				}
			} else if (this.EntitySel.State == State.Modified) {
				// Entities that track original values undo in place. Others are reloaded by key
				// through a Biz object built for the entity's root name, and any failure there is
				// rethrown as ApplicationException.
				var iltemp = this.EntitySel as IOriginalValueTrackingEntity;
				
				if (iltemp != null) {
					iltemp.Undo();
				} else {
					try {
						var biz = new BizFactory().CreateBizFromEntityRoot(this.EntitySel.CurrentEntityDescriptor.EntityName);
						var key = (BaseKey)((IEntityWithKey) this.EntitySel).CurrentKey;
						this.EntitySel = biz.Read(key);

					} catch (Exception ex) {
						throw new ApplicationException("Non è possibile eseguire l'undo per questa entità, in attesa del PBI ", ex);
					}

				}
				// The focused row object is unchanged, so the notification is raised directly to
				// make the toolbar re-read it.
				using (this.MessageContext()) {
					this.NotifyPropertyChanged("GridRowFocused");
				}
			}
		}

		/// <summary>
		/// Only entities embedded as a collection, and only in the Added or Modified state, can be
		/// restored; a Deleted or Unchanged entity returns false.
		/// </summary>
		public bool CanRestoreEntity() {
			if (EntitySel == null) {
				return false;
			}
			if (EntitySel.CurrentEntityDescriptor.EmbeddedEntityType != EmbeddedEntityTypeEnum.Collection) {
				return false;
			}
			return EntitySel.State == State.Added
				   || EntitySel.State == State.Modified;
		}
		#endregion

		#region DELETE COMMAND
		/// <summary>
		/// The removal, clearing of EntitySel and "GridData" notification share one MessageContext
		/// scope.
		/// </summary>
		public void DeleteEntity() {
			if (!CanDeleteEntity()) {
				return;
			}
			using (MessageContext()) {
				((IList)EntityCollection).Remove(EntitySel);
				EntitySel = null;
				NotifyPropertyChanged("GridData");
			}
		}

		/// <summary>
		/// Checks the focused row rather than EntitySel, so it stays true even after a restore has
		/// set EntitySel to null.
		/// </summary>
		public bool CanDeleteEntity() {
			return this.GridRowFocused != null;
		}
		#endregion

		#region NEW COMMAND
		/// <summary>
		/// The collection creates the new entity, which is then appended. The row chosen for focus
		/// is the one whose id equals the row count; with 4 rows, that is id 4.
		/// </summary>
		public void CreateEntity() {
			if (!CanCreateEntity()) {
				return;
			}
			using (MessageContext()) {
				var newEntity = EntityCollection.CreateNewEntity();
				((IList)EntityCollection).Add(newEntity);
				NotifyPropertyChanged("GridData");
				var row = GridData.GetRowById(GridData.Count());
				GridRowFocused = row;
			}

		}

		public bool CanCreateEntity() {
			if (EntityCollection == null) {
				return false;
			}

			return true;
		}
		#endregion

		#region GRID PROPERTIES

		/// <summary>
		/// Accepts only RowQuery rows whose content is a QueryResultDataRow wrapping a BaseEntity.
		/// Null clears EntitySel, and other row types throw ArgumentException.
		/// </summary>
		public IRow GridRowFocused {
			get { return this._gridRowFocused; }
			set {
				// The equality check ends the round trip through the toolbar's RowFocusedToolBar
				// coerce callback, which assigns the same row again.
				if (Equals(value, this._gridRowFocused)) {
					return;
				}
				using (MessageContext()) {
					if(value == null) {
						this.EntitySel = null;
					} else {
                        

						var row = value as RowQuery;
						if (row == null) {
							throw new ArgumentException("la griglia deve essere creata con un DataQuery");
						}
						var resultRow = (QueryResultDataRow)row.GetContent();
						if (resultRow == null) {
							throw new ArgumentException("il contenuto della riga deve essere valido");
						}
						var entity = (BaseEntity)resultRow.ExternalObject;
						if (entity == null) {
							throw new ArgumentException("il contenuto della riga deve essere un'entità");
						}
						// Removing the handler before adding it keeps exactly one subscription
						// when the same entity is focused repeatedly.
						entity.PropertyChanged -= InternalPropertyChanged;
						this.EntitySel = entity;
						entity.PropertyChanged += InternalPropertyChanged;
					}
					this._gridRowFocused = value;
					this.NotifyPropertyChanged("GridRowFocused");
				}

			}
		}

		/// <summary>
		/// Every property change on the focused entity is re-raised as "State", whatever property
		/// changed.
		/// </summary>
		private void InternalPropertyChanged(object sender, PropertyChangedEventArgs e) {
			
			using(MessageContext()){
				NotifyPropertyChanged("State");
			}

		}

		/// <summary>
		/// Raises no notification. The toolbar assigns it from its coerce callback, and a
		/// notification here would loop back into DataToolBar.
		/// </summary>
		public IData GridData {
			get { return this._gridDataChanged; }
			set {
				using (MessageContext()) {
					if(value != null) {
						var data = value as DataQuery;
						// The collection that CreateEntity, DeleteEntity and RestoreEntity modify
						// is the object behind the query descriptor's Data.
						EntityCollection = (IEntityCollection)data.QueryDesc.Data;
					} else {
						EntityCollection = null;
					}
					this._gridDataChanged = value; 
				}
			}
		}
		#endregion
	}

	/// <summary>
	/// rappresenta la porzione di griglia visualizzata 
	/// </summary>
	public class BRIRENEXGridViewVisible {

		/// <summary>
		/// crea una nuova visible
		/// </summary>
		public BRIRENEXGridViewVisible(long topRowId, long lastRowId) {
			// Ids are stored as given; CountVisibleRow is last minus top plus one, clamped at
			// zero, so 10 and 14 give 5, and 14 and 10 give 0.
			this.TopVisibleRow = topRowId;
			this.LastVisibleRow = lastRowId;
		}

		/// <summary>
		/// id della riga prima visibilie
		/// </summary>
		public long TopVisibleRow {get; private set;}
		/// <summary>
		/// id della riga finale visibile
		/// </summary>
		public long LastVisibleRow { get; private set; }

		/// <summary>
		/// numero di righe visibili
		/// </summary>
		public int CountVisibleRow { get { int c = (int)(LastVisibleRow - TopVisibleRow) + 1; return (c < 0) ? 0 : c; } }

	}


}
