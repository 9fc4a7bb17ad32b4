/*
 * Business-layer contract for AnagraficaDistintaBasePD: the standard typed operations come from
 * ITypedBiz, keyed by the entity's nested key type and returning AnagraficaDistintaBasePDSet, plus
 * one extra stored-procedure call.
 */
using System;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.DomainModel;
using System.Collections.Generic;
using CI = SolraDex.Alyante.CI_TabelleModulo;

namespace SolraDex.Alyante.PD_TabelleModulo
{
	/// <summary>
	/// Interfaccia del biz delle Anagrafiche Distinte Base
	/// </summary>
	public interface IAnagraficaDistintaBasePDBiz : ITypedBiz<AnagraficaDistintaBasePD, AnagraficaDistintaBasePD.AnagraficaDistintaBasePDKey, AnagraficaDistintaBasePDSet>
	{ 
		#region << Stored Procedures >>
		
		/// <summary>
		/// The result is untyped: each list item is a string-keyed dictionary of object values, so
		/// callers must cast every value themselves.
		/// </summary>
		List<Dictionary<string, object>> CaricaDistintaBase(Int32 ditta, String codiceArticolo, String varianteArticolo, Int64 tipoDB, String codiceDB);
				
		#endregion
	}
}
