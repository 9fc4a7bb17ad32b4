/*
 * Declares three collection types, each a DataContract-marked EntityCollection of one entity type,
 * with an empty validation class beside each. Every collection has the same three constructors,
 * and each passes its argument unchanged to the EntityCollection base, so building from a list or
 * from a BaseEntity follows that base's rules.
 */
namespace SolraDex.Alyante.FW_TabelleModulo {
	using System.Collections.Generic;
	using System.ComponentModel.DataAnnotations;
	using SolraDex.AlyCE.DomainModel;
	using SolraDex.AlyCE.Shared.DataTypes;
	using System.Runtime.Serialization;
	
	// Classe: AttivazioneEventoWFOFWSet
	[DataContract]
	public class AttivazioneEventoWFOFWSet : EntityCollection<AttivazioneEventoWFOFW> {
		public AttivazioneEventoWFOFWSet() {
		}
		
		/// <summary>
		/// Hands the list straight to the base constructor; nothing in this class copies, filters
		/// or null-checks it.
		/// </summary>
		public AttivazioneEventoWFOFWSet(List<AttivazioneEventoWFOFW> list) : 
				base(list) {
		}
		
		/// <summary>
		/// Accepts any BaseEntity, not only this set's entity type, and leaves its handling to the
		/// base constructor.
		/// </summary>
		public AttivazioneEventoWFOFWSet(BaseEntity entity) : 
				base(entity) {
		}
	}
	
	// Validazioni sull'entità: AttivazioneEventoWFOFW
	public class AttivazioneEventoWFOFW_Validations {
		/// <summary>
		/// Has no members, so it adds no validation rules.
		/// </summary>
		public AttivazioneEventoWFOFW_Validations() {
		}
	}
	
	// Classe: AttivazioneNotificaAppMobileFWSet
	[DataContract]
	public class AttivazioneNotificaAppMobileFWSet : EntityCollection<AttivazioneNotificaAppMobileFW> {
		public AttivazioneNotificaAppMobileFWSet() {
		}
		
		public AttivazioneNotificaAppMobileFWSet(List<AttivazioneNotificaAppMobileFW> list) : 
				base(list) {
		}
		
		public AttivazioneNotificaAppMobileFWSet(BaseEntity entity) : 
				base(entity) {
		}
	}
	
	// Validazioni sull'entità: AttivazioneNotificaAppMobileFW
	public class AttivazioneNotificaAppMobileFW_Validations {
		public AttivazioneNotificaAppMobileFW_Validations() {
		}
	}
	
	// Classe: AzioneEventoGestionaleFWSet
	[DataContract]
	public class AzioneEventoGestionaleFWSet : EntityCollection<AzioneEventoGestionaleFW> {
		public AzioneEventoGestionaleFWSet() {
		}
		
		public AzioneEventoGestionaleFWSet(List<AzioneEventoGestionaleFW> list) : 
				base(list) {
		}
		
		public AzioneEventoGestionaleFWSet(BaseEntity entity) : 
				base(entity) {
		}
	}
	
	// Validazioni sull'entità: AzioneEventoGestionaleFW
	public class AzioneEventoGestionaleFW_Validations {
		/// <summary>
		/// Empty like the other two validation classes.
		/// </summary>
		public AzioneEventoGestionaleFW_Validations() {
		}
	}
}
