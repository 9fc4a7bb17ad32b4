/*
 * Keeps the process-wide settings in the static Config field and moves them between memory and an
 * .ini file under the root directory, or a JSON string. Save writes encrypted JSON to the main
 * file, or plain JSON to a ".test" sibling in test mode. Load reads the main file, falls back to
 * the sibling, and decrypts only when the text doesn't start with '{'. ProductionMode reads an app
 * setting once and caches it. Loads and saves report failure by logging and returning false, and a
 * failed load leaves Config as it was.
 */
using System;
using System.Configuration;
using System.IO;
using Newtonsoft.Json;
using SolraDex.AlyCE.Shared;

// ReSharper disable once CheckNamespace
namespace WebApi.Shared
{
	/// <summary>
	/// Classe di lettura configurazione
	/// </summary>
	public static class CServerConfig
	{
		/// <summary>
		/// Chiave AppSetting ProductionMode
		/// </summary>
		private const string ProductionModeKey = "Alyante_ProductionMode";

		/// <summary>
		/// Null until the first read. After that, reads and OverrideProductionMode share this
		/// cache, so changes to the app setting made after the first read are not seen.
		/// </summary>
		private static bool? _productionMode;

		/// <summary>
		/// Ritorna true se sono in modalità ProductionMode
		/// </summary>
		public static bool ProductionMode
		{
			get
			{
				if (_productionMode.HasValue)
				{
					return _productionMode.Value;
				}

				var setting = bool.TrueString;
				var val = ConfigurationManager.AppSettings.Get(ProductionModeKey);

				// A missing or empty setting and an unparsable one both fall back to true. Only a
				// value that bool.TryParse accepts, such as "false", can turn production mode off.
				if (string.IsNullOrEmpty(val))
				{
					if (HostLog.IsDebugEnabled())
					{
						HostLog.Debug(string.Format("'AppSetting'.'{0}' NOT FOUND: default value '{1}' used", ProductionModeKey, setting));
					}

					_productionMode = true;
				}
				else
				{
					bool value;
					if (!bool.TryParse(val, out value))
					{
						if (HostLog.IsWarnEnabled())
						{
							HostLog.Warn(string.Format("'AppSetting'.'{0}' ERROR: unparsable value '{1}' found, default value '{2}' used", ProductionModeKey, val, setting));
						}

						_productionMode = true;
					}
					else
					{
						if (HostLog.IsInfoEnabled())
						{
							HostLog.Info(string.Format("'AppSetting'.'{0}' FOUND: explicit value '{1}' used", ProductionModeKey, val));
						}

						_productionMode = value;
					}
				}

				if (HostLog.IsDebugEnabled())
				{
					HostLog.Debug(string.Format("'AppSetting'.'{0}' SET: current value '{1}' ", ProductionModeKey, _productionMode));
				}

				return _productionMode.Value;
			}
		}

		internal static void OverrideProductionMode(bool value)
		{
			_productionMode = value;
		}

		private static readonly string _fileName = Path.Combine(PathHelper.RootDir, "SolnoVio.ini");

		/// <summary>
		/// Configurazione in chiaro
		/// </summary>
		public static ApplicationSettings Config = new ApplicationSettings();

		/// <summary>
		/// Salva la configurazione nel file ini
		/// </summary>
		/// <returns></returns>
		public static bool Save()
		{
			// A bare Save() call binds to this parameterless method rather than to the overload
			// with the optional argument.
			return Save(false);
		}

		/// <summary>
		/// Salva la configurazione nel file ini
		/// </summary>
		/// <returns></returns>
		public static bool Save(bool test = false)
		{
			var file = _fileName;
			try
			{
                string btext = JsonConvert.SerializeObject(Config, Formatting.None);
               
                // Test output goes to a separate file and stays plain JSON; only the main file is
                // encrypted.
                if (test)
				{
					file += ".test";
				}
				else
				{
					btext = CryptonEncDec.Encrypt(btext);
				}

				using (var sw = new StreamWriter(file))
				{
					sw.Write(btext);
				}

				return true;
			}
			catch (Exception ex)
			{
				if (HostLog.IsErrorEnabled())
				{
					HostLog.Error("WebApi save configuration error", ex);
				}
			}

			return false;
		}

		/// <summary>
		/// Carica la configurazione da string Json
		/// </summary>
		/// <param name="config"></param>
		/// <returns></returns>
		public static bool Load(string config)
		{
			try
			{
				if (string.IsNullOrEmpty(config))
				{
					throw new ArgumentNullException("config");
				}

				Config = JsonConvert.DeserializeObject<ApplicationSettings>(config);
				return true;
			}
			catch (Exception ex)
			{
				if (HostLog.IsErrorEnabled())
				{
					HostLog.Error("WebApi load configuration error from config", ex);
				}
			}

			return false;
		}

		/// <summary>
		/// Carica la configurazione dal file ini
		/// </summary>
		/// <returns></returns>
		public static bool Load()
		{
			var file = _fileName;
			try
			{
				// When the main file is absent the test file is tried instead, so a test save is
				// picked up if no main file exists.
				if (!File.Exists(file))
				{
					file += ".test";
				}

				if (File.Exists(file))
				{
					try
					{
						string btext;
						using (var sr = new StreamReader(file))
						{
							btext = sr.ReadToEnd();
						}

						// A leading '{' marks plain JSON, and anything else is treated as
						// encrypted. An empty file throws here, the exception is caught below, and
						// the method returns false.
						if (btext[0] != '{')
						{
							btext = CryptonEncDec.Decrypt(btext);
						}

						Config = JsonConvert.DeserializeObject<ApplicationSettings>(btext);
						return true;
					}
					catch (Exception ex)
					{
						if (HostLog.IsErrorEnabled())
						{
							HostLog.Error("WebApi load configuration error", ex);
						}
					}
				}
				else if (HostLog.IsInfoEnabled())
				{
					HostLog.Info(string.Format("WebApi load configuration file '{0}' not found: using default values", file));
				}
			}
			catch (Exception ex)
			{
				if (HostLog.IsErrorEnabled())
				{
					HostLog.Error("WebApi load configuration error", ex);
				}
			}

			return false;
		}

		public static bool FileIniExist()
		{
			if (File.Exists(_fileName))
			{
				return true;
			}

			return File.Exists(_fileName + ".test");
		}
	}
}
