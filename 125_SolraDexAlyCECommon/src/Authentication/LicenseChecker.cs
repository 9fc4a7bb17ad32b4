using System;
using System.Data;

using SolraDex.AlyCE.Shared.Diagnostics;
using SolraDex.AlyCE.Common.Diagnostics;

namespace SolraDex.AlyCE.Common.Authentication
{
	/// <summary>
	/// LicenseChecker.
	/// </summary>
	public static class LicenseChecker
	{
		/// <summary>
		/// Logger.
		/// </summary>
		private static ILogManager Logger = CommonLogManager.FrameworkInstance;

		/// <summary>
		/// Enterprise code whose start fallback is the fixed start code 5068 instead of the code
		/// minus 500.
		/// </summary>
		public const long AlyanteEnterpriseCodeLicense = 5070;
		private const long AlyanteStartCodeLicense = 5068;

		public const long APProvoEnterpriseCodeLicense = 4331;


		#region METODI

		/// <summary>
		/// Metodo di verifica della presenza della licenza (per i Framework di alto livello).
		/// </summary>
		/// <param name="licenseCode">Codice licenza.</param>
		/// <returns>L'oggetto licenza.</returns>		
		public static ILicenseInfo CheckLicense(long licenseCode)
		{

			//Verifica e recupero dell'informazioni sulla licenza.
			ILicenseVerifier licenseVerifier = new DefaultLicenseVerifier();
			// The first lookup uses the code as given; the start code is tried only when no
			// well-formed licence row was found, not when one was found but is invalid.
			ILicenseInfo license = CheckLicenseInternal(licenseCode, licenseVerifier);

			// ************************************************************************
			// Alyante enterprise 5070: licenza di test della start (5068+500)
			// Alyante nuovi codici licenze enterprise     5450 - 5499: required 5448            Num licenze: 50
			// ************************************************************************
			if (license == null)
				{
				// Si è caricata una licenza di versione enterprise!
				long startCode = GetSprintLicenseCodeFromEnterpriseCode(licenseCode);
				if (Logger.IsDebugEnabled())
					Logger.Debug("LicenseChecker.CheckLicense: license {0} not found, trying fallback on start license {1}", licenseCode, startCode);
				// A start code of 0 means the enterprise code has no start fallback, so no second
				// lookup is made.
				if(startCode != 0) // 0 si riferisce a "non valido"
					license = CheckLicenseInternal(startCode, licenseVerifier);
				}

			// ************************************************************************
			return license;
		}

		/// <summary>
		/// Restituisce il codice licenza start corrispondente al codice licenza enterprise (0 se non valido).
		/// </summary>
		/// <param name="enterpriseLicenseCode">Codice licenza enterprise.</param>
		/// <returns>Codice licenza start.</returns>
		private static long GetSprintLicenseCodeFromEnterpriseCode(long enterpriseLicenseCode)
		{
			// ************************************************************************
			// Alyante enterprise 5070: licenza di test della start (5068+500)
			// ************************************************************************
			if (enterpriseLicenseCode == AlyanteEnterpriseCodeLicense)
				return AlyanteStartCodeLicense;
			else
				{
				// Alyante nuovi codici licenze enterprise 5450 - 5499: required 5448            Num licenze: 50
				if (enterpriseLicenseCode >= 5450 && enterpriseLicenseCode <= 5499)
					return 0;
				// ************************************************************************
				else  // Per tutte le altre, controllo la start a -500
					return enterpriseLicenseCode - 500;
				}
		}

		/// <summary>
		/// Metodo di verifica della presenza della licenza, a partire dal codice e dalla raccolta delle licenze.
		/// </summary>
		/// <param name="licenseCode">Codice licenza.</param>
		/// <param name="licenseVerifier">Licenze valide da utilizzare nei controlli.</param>
		/// <returns>L'oggetto licenza.</returns>
		private static ILicenseInfo CheckLicenseInternal(long licenseCode, ILicenseVerifier licenseVerifier)
		{
			//Recupero dell'informazioni sulla licenza.
			ILicenseInfo license = GetDbLicenseInfoInternal(licenseCode);
			
			//Verifica della presenza dell'informazione di licenza.
			if (null == license)
				return null;

			//Verifica della validità della licenza.
			license = licenseVerifier.ValidateLicense(license);
			// An invalid licence is still returned rather than null, so callers must check IsValid
			// themselves; null means only "not found or not well formed".
			if (!license.IsValid)
			{
				string message = string.Format("license '{0}' not valid", license);
				if (Logger.IsErrorEnabled())
					Logger.Error("LicenseChecker.CheckLicense: {0}", message);
				return license;
			}

			// Reached only for a valid licence; the same object is returned on both paths.
			if (Logger.IsDebugEnabled())
				Logger.Debug("LicenseChecker.CheckLicense: {0} is valid", license.CodLicenza);

			return license;
		}

		/// <summary>
		/// Metodo di verifica della presenza della licenza.
		/// </summary>
		/// <param name="licenseCode">Codice licenza.</param>
		/// <returns>L'oggetto licenza.</returns>
		/// <remarks>Usato in AlyCE</remarks>
		public static ILicenseInfo LicenseExists(long licenseCode)
		{
			//Recupero dell'informazioni sulla licenza.
			ILicenseInfo license = GetDbLicenseInfoInternal(licenseCode);
			// Unlike CheckLicense, the fallback lookup here runs even when the derived start code
			// is 0, and the result is not passed through the verifier.
			if (license == null)
				// ************************************************************************
				// Alyante enterprise 5070: licenza di test della start (5068+500)

				license = GetDbLicenseInfoInternal(GetSprintLicenseCodeFromEnterpriseCode(licenseCode));
				// ************************************************************************

			return license;
		}

		/// <summary>
		/// Metodo di verifica della presenza della licenza (dell'utilizzatore o del rivenditore), a partire dal codice.
		/// </summary>
		/// <param name="licenseCode">Codice licenza.</param>
		/// <returns>L'oggetto licenza.</returns>
		private static ILicenseInfo GetDbLicenseInfoInternal(long licenseCode)
		{
			// The connection comes from the current server session, so this lookup needs a current
			// ServerSession to exist.
			using (IWrappedConnectionProvider cp = ((ISession)ServerSession.Current).ConnectionProvider.Wrap())
			{
				// The query returns up to three rows ordered by R0: 0 is the licence row, 1 the
				// reseller VAT number, 2 the customer tax code. Rows 1 and 2 are read regardless
				// of the licence code.
				using (IDbCommand cmd = ((IDbConnection)cp.Connection).CreateCommand())
				{
					//Impostazione di query necessarie alla lettura delle informazioni della licenza.
					cmd.CommandText =
@"
SELECT TOP 1
  0 AS R0
 ,FW63_NUMLICENZA AS R1
 ,FW63_KEYATTIVAZIONE AS R2
 ,FW63_DATARILASCIO AS R3
FROM FW63_LICENZE
WHERE FW63_CODLICENZA = @pCodLicenza
UNION
SELECT TOP 1
  1 AS R0
 ,FW61_PIVA AS r1
 ,NULL as R2
, NULL as R3
FROM FW61_RIVENDITORI
UNION
SELECT TOP 1
  2 AS R0
 ,FW62_PIVACODFISC AS R1
 ,NULL as R2
 ,NULL as R3
FROM FW62_CLIENTI
ORDER BY R0
;";
					// The parameter name has no "@" prefix while the query uses @pCodLicenza; the
					// provider in use must accept this form.
					IDbDataParameter parameter = cmd.CreateParameter();
					parameter.ParameterName = "pCodLicenza";
					parameter.Value = licenseCode;
					cmd.Parameters.Add(parameter);

					using (IDataReader dr = cmd.ExecuteReader())
					{
						// Stays null unless the licence row (R0 = 0) is present, and that row
						// sorts first, so rows 1 and 2 are applied only after it has been created.
						LicenseInfo licenseInfo = null;
						//Assegnazione delle informazioni della query alle informazioni di licenza.
						while (dr.Read())
						{
							// R0 comes from the integer literals 0, 1 and 2 in the query, so
							// GetInt32 matches its type.
							int param0 = dr.GetInt32(0);
							//Parametri appartenenti alla S.F.
							if (param0 == 0)
							{
								licenseInfo = new LicenseInfo(licenseCode);

								if (!(dr.IsDBNull(1)))
								{
									string s = dr.GetString(1);
									// Trailing spaces are trimmed, as fixed-length character
									// columns are padded.
									licenseInfo.NumLicenza = s.TrimEnd();
								}

								if (!(dr.IsDBNull(2)))
								{
									string s = dr.GetString(2);
									licenseInfo.KeyAttivazione = s.TrimEnd();
								}

								if (!(dr.IsDBNull(3)))
								{
									licenseInfo.DataRilascio = dr.GetDateTime(3);
								}

							}
							//Partita IVA Rivenditore
							if (param0 == 1 && licenseInfo != null && !(dr.IsDBNull(1)))
							{
								string s = dr.GetString(1);
								licenseInfo.PartitaIvaRivenditore = s.TrimEnd();
							}
							//Partita IVA Cliente
							if (param0 == 2 && licenseInfo != null && !(dr.IsDBNull(1)))
							{
								string s = dr.GetString(1);
								licenseInfo.PartitaIvaCliente = s.TrimEnd();
							}
						}

						//Informazioni non trovate.
						if (null == licenseInfo)
						{
							string message = string.Format("License information not found for code = '{0}' ", licenseCode);
							if (Logger.IsErrorEnabled())
								Logger.Error(message);
							return null;
						}

						//Informazioni non ben formate.
						if (!licenseInfo.IsWellFormed)
						{
							// A found but incomplete row is treated the same as a missing one: the
							// caller gets null.
							string message = string.Format("License information not well formed for code = '{0}': license info = '{1}'", licenseCode, licenseInfo);
							if (Logger.IsErrorEnabled())
								Logger.Error(message);
							return null;
						}

						return licenseInfo;
					}
				}
			}
		}

		#endregion METODI
	}
}
