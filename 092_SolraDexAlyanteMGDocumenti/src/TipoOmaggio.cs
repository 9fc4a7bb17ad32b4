/*
 * Integer constants act as an enumeration of gift kinds, with static methods giving the
 * enumeration's name and its default value.
 */
namespace SolraDex.Alyante.MG_Documenti {
	using System;
	using System.ComponentModel.DataAnnotations;
	using SolraDex.AlyCE.Dal;
	using SolraDex.AlyCE.Shared;
	
	
	/// <summary>
	/// Enum : $!TipoOmaggio!$<br/>
	/// </summary>
	public class TipoOmaggio {
		
		public const int No = 0;
		
		public const int OmaggioConRivalsa = 1;
		
		public const int OmaggioSenzaRivalsa = 2;
		
		public const int OmaggioConScontoInMerce = 3;
		
		public static string GetName() {
			return "TipoOmaggio";
		}
		
		/// <summary>
		/// The default is No, so this always returns 0 and never null despite the nullable return
		/// type.
		/// </summary>
		public static System.Nullable<int> GetDefault() {
			return No;
		}
	}
}
