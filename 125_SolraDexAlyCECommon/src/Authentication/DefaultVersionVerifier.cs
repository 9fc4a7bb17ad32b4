using System;
using System.Configuration;

using SolraDex.AlyCE.Shared.Diagnostics;
using SolraDex.AlyCE.Common.Diagnostics;

namespace SolraDex.AlyCE.Common.Authentication
{
	/// <summary>
	/// Checks client versions against a minimum version read from the application settings.
	/// </summary>
	public class DefaultVersionVerifier : IVersionVerifier
	{
		/// <summary>
		/// Logger.
		/// </summary>
		private static ILogManager Logger = CommonLogManager.FrameworkInstance;

		#region METODI

		/// <summary>
		/// Method: Verifica se la versione proposta è valida.
		/// </summary>
		/// <param name="versionInfo">Versione client.</param>
		/// <returns>Indica se la versione è valida.</returns>
		public bool IsValidVersion(IVersionInfo versionInfo)
		{
			//Controllo argomenti.
			if (null == versionInfo)
				throw new ArgumentNullException("versionInfo");

			//Recupero della versione al di sotto della quale non si può andare.
			IVersionInfo requiredVersionInfo = GetRequiredVersionInfo();

			// The configured setting is read and parsed on every call; a missing or malformed
			// value throws rather than returning false.
			return Validate(versionInfo, requiredVersionInfo);
		}

		/// <summary>
		/// Method: Verifica della validità della versione specificata.
		/// </summary>
		/// <param name="actual">Versione da verificare.</param>
		/// <param name="required">Versione richiesta.</param>
		/// <returns>Indica se la versione è valida.</returns>
		public bool Validate(IVersionInfo actual, IVersionInfo required)
		{
			//Controllo argomenti.
			if (null == actual)
				throw new ArgumentNullException("actual");

			//Controllo argomenti.
			if (null == required)
				throw new ArgumentNullException("required");

			//Verifica.
			return required.CompareTo(actual) <= 0;
		}

		/// <summary>
		/// Method: Recupera l'informazione sulla versione richiesta del programma.
		/// </summary>
		/// <returns>Versione informazione.</returns>
		private static IVersionInfo GetRequiredVersionInfo()
		{
			//Chiave del web.config utilizzata per la versione.
			const string requiredVersionKey = "Alyante_VersioneMinimaRichiesta";

			//Parsing della versione.
			string requiredVersion = ConfigurationManager.AppSettings[requiredVersionKey];
			if (string.IsNullOrEmpty(requiredVersion))
			{
				string message = string.Format("Required parameter '{0}' not found in AppSettings", requiredVersionKey);
				if (Logger.IsErrorEnabled())
					Logger.Error(message);
				throw new InvalidVersionCheckException(message);
			}
			string[] splits = requiredVersion.Split(new char[] { '.' }, StringSplitOptions.RemoveEmptyEntries);
			if (splits.Length != 4)
			{
				string message = string.Format("Invalid '{0}' value '{1}'", requiredVersionKey, requiredVersion);
				if (Logger.IsErrorEnabled())
					Logger.Error(message);
				throw new ArgumentException(message);
			}

			//Costruzione della versione.
			long[] longSplits = new long[splits.Length];
			for (int i = 0; i < splits.Length; i++)
			{
				string split = splits[i];
				long longSplit;
				if (!long.TryParse(split, out longSplit))
				{
					string message = string.Format("Invalid long value '{0}'", split);
					if (Logger.IsErrorEnabled())
						Logger.Error(message);
					throw new ArgumentException(message);
				}
				longSplits[i] = longSplit;
			}

			// Parts map in order to Major, Minor, Patch and Build.
			return new VersionInfo { Major = longSplits[0], Minor = longSplits[1], Patch = longSplits[2], Build = longSplits[3] };
		}

		#endregion METODI
	}
}
