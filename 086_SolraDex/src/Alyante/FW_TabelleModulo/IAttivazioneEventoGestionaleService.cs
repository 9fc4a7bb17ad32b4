using System;
using System.Collections.Generic;
namespace SolraDex.Alyante.FW_TabelleModulo
{
	/// <summary>
	/// Service which gives a user ability to manage the Activation of the Management Event.
	/// </summary>
	public interface IAttivazioneEventoGestionaleService : SolraDex.AlyCE.Biz.IServiceActivation, System.IDisposable
	{
		/// <summary>
		/// Initializes this instance.
		/// </summary>
		void Initialize();

		/// <summary>
		/// Evaluate Condition
		/// </summary>
		/// <param name="condition">The condition.</param>
		/// <param name="args">Set of parameters passed as arguments.</param>
		/// <param name="error">Error message, if Evaluation condition fails.</param>
		bool EvaluateCondition(string condition, IDictionary<string, object> args, out string error);
	}
}
