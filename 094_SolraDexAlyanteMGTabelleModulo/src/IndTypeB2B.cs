/*
 * Groups integer codes for IndTypeB2B; GetName returns the type's own name and GetDefault returns
 * FEPrivati, 6.
 */
using SolraDex.AlyCE.MetaData.Attributes;

namespace SolraDex.Alyante.MG_TabelleModulo {

	public class IndTypeB2B {
		public const int FEPrivati = 6;
		public const int FEPubblicaAmministrazione = 1;
		public const int NonAttivo = 99;
		public static string GetName(){
			return "IndTypeB2B";
		}

		public static int? GetDefault(){
			return FEPrivati;
		}
	}
}
