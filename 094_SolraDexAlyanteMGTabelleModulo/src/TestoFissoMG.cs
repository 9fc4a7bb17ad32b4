/*
 * Entity for TestoFissoMG records that applies defaults on construction, writes its ShowInfo text
 * into summary targets and allows both save and delete unconditionally.
 */
using System;
using System.ComponentModel.DataAnnotations;
using SolraDex.AlyCE.MetaData;
using SolraDex.AlyCE.Dal;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.Shared.Contracts;
using SolraDex.AlyCE.DomainModel;
using SolraDex.Alyante.MG_TabelleModulo;
using SolraDex.Alyante.MG_TabelleModulo.Contracts;


namespace SolraDex.Alyante.MG_TabelleModulo
{
	#region TestoFissoMG

	public partial class TestoFissoMG : TestoFissoMGContract
	{
		#region Constructors

		public TestoFissoMG() 
		: base()
		{
			// Runs after base construction, so the defaults are set on an already initialized
			// base.
			SetDefaultValue();
		}

		#endregion

		#region Query

		#endregion

		#region Fill, Move & Clone

		public override void FillSinteticaInfo(object value)
		{
			#region Fill
			#endregion
			// The two checks are independent: a target implementing both interfaces gets the text
			// and the change flag, while a null target matches neither.
			if (value is ISinteticaInfo)
				(value as ISinteticaInfo).Say(ShowInfo());
			if (value is IDBBaseEntity)
				((IDBBaseEntity)value).ModifiedFields.HasChanges = true;
		}

		protected override void MoveTo(object destination)
		{
			#region Non clonabili
			#endregion
			#region Editor143
			if (destination is TestoFissoMG)
			{
				#region Nullable

				#endregion
			}
			#endregion
		}

		protected override void CloneDerivedFields(object cloned)
		{
			#region Editor143
			#endregion
		}


		#endregion

		#region Context

		/// <summary>
		/// No condition is checked, so saving, like deleting below, is always permitted.
		/// </summary>
		public override bool PossoSalvare()
		{
			return true;
		}

		public override bool PossoCancellare()
		{
			return true;
		}

		#endregion
	}

	#endregion
}
