#region Namespace Import
using System;
using System.Data.SqlTypes;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Linq.Expressions;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;

using SolraDex.AlyCE.Shared.Contracts;
using SolraDex.AlyCE.Shared.Contracts.Configurations;
using SolraDex.AlyCE.Shared.Contracts.DomainModel;
using SolraDex.AlyCE.Shared.Contracts.Services;
using SolraDex.AlyCE.Shared.Diagnostics;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.Dal;
using SolraDex.AlyCE.Protocol;
using SolraDex.AlyCE.Services;
using SolraDex.Alyante.CO_Extendibility;
using SolraDex.Alyante.CO_TabelleModulo;

using System.Runtime.Serialization;
#endregion

namespace SolraDex.Alyante.MG_TabelleModulo
{
	/// <summary>
	/// ArticoloMG
	/// </summary>
	[DataContract(IsReference = true)]
	[MetadataType(typeof(ArticoloMG_Validations))]
	public class ArticoloMG : BaseEntity, IArticoloContract, ICanExtendEntityEquals<ArticoloMG>, IEntityWithTypedKey<ArticoloMG.ArticoloMGKey>, IWithStatoAttuale, IWithExtensionRoot, IWithPubblicazioneAttuale
	{
		/// <summary>
		/// Informazioni sulla Entity ArticoloMG.
		/// </summary>
		[DataContract(IsReference = true)]
		public class ArticoloMGKey : BaseKey
		{
			private string _codiceArticoloMG;

			/// <summary>
			/// Opzione primaria di variante
			/// </summary>
			[DataMember]
			public string OpzioneMg5e
			{
				// A key bound to an entity reads from the entity and writes to both its own field
				// and the entity, so key and entity stay in step. An unbound key keeps only its
				// own values.
				get { return (EntityOwner != null) ? ((ArticoloMG)EntityOwner).OpzioneMg5e : _opzioneMg5e; }
				set
				{
					// The key's own copy turns null into an empty string, but the entity receives
					// the value unchanged. An unbound key therefore reports "" where a bound one
					// can report null.
					_opzioneMg5e = value ?? String.Empty;

					if (EntityOwner != null)
					{
						((ArticoloMG)EntityOwner).OpzioneMg5e = value;
					}
				}
			}
			private string _opzioneMg5e = String.Empty;

			/// <summary>
			/// Empty Contructor
			/// </summary>
			public ArticoloMGKey() { }

			/// <summary>
			/// Key Contructor
			/// </summary>
			public ArticoloMGKey(ArticoloMG currentEntity)
				: base(currentEntity)
			{ }

			/// <summary>
			/// Codice univoco di identificazione e visualizzazione dell'oggetto. Articolo
			/// </summary>
			[DataMember]
			public string CodiceArticoloMG
			{
				get { return (EntityOwner != null) ? ((ArticoloMG)EntityOwner).CodiceArticoloMG : _codiceArticoloMG; }
				set
				{
					// No normalisation here: a null code is stored and passed to the entity as
					// null.
					_codiceArticoloMG = value;

					if (EntityOwner != null)
					{
						((ArticoloMG)EntityOwner).CodiceArticoloMG = value;
					}
				}
			}

			/// <summary>
			/// Dalla versione 2.0 l’oggetto gestione ditta è una tabella di contesto dell’oggetto articoli.  
			/// Al fine di effettuare la migrazione corretta dei dati è stata creata una nuova relazione tra l’oggetto Gestione 
			/// ditta e l’oggetto Articoli.  
			/// Dal punto di vista della nuova tipologia di relazione l’integrità referenziale può essere assunta dalla base dati oppure dalla logica applicativa.  
			/// Il tipo di gestione delle relazioni dipenderà da settaggi a parte. La relazione risulterà abilitata alla cancellazione in cascata qualora venga effettuata la cancellazione 
			/// dal livello gerarchico superiore. Nel caso in cui l’integrità referenziale venga gestita dalla base dati le tabelle di contesto di una specifica tabella sono considerate esplicitamente 
			/// istanziate all’interno del contesto di ogni tabella. Le relazioni con le tabelle di contesto risultano pertanto essere delle relazioni di tipo “interno”.
			/// </summary>
			[DataMember]
			public decimal Ditta
			{
				get { return (EntityOwner != null) ? ((ArticoloMG)EntityOwner).Ditta : _ditta; }
				set
				{
					// Same write-through rule as the other key members. The entity's Ditta setter
					// is internal, so only this assembly can change it through the key.
					_ditta = value;

					if (EntityOwner != null)
					{
						((ArticoloMG)EntityOwner).Ditta = value;
					}
				}
			}
			private decimal _ditta;
		}

		#region ConstructorSection
		private IParametroMagazzinoContract _parMag;
		private IEnumerable<IConfigArticoloContract> _configArticoloMG;
		private IEnumerable<IConfigVarianteContract> _configVariante;
		private IBizFactory _factory;

		static ArticoloMG()
		{
			// Registers ArticoloMG_Validations as the metadata source for TypeDescriptor.
			// Attributes declared there then apply to ArticoloMG wherever validation goes through
			// TypeDescriptor, which does not read MetadataTypeAttribute by itself.
			TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(ArticoloMG), typeof(ArticoloMG_Validations)), typeof(ArticoloMG));
		}

		/// <summary>
		/// ArticoloMG
		/// </summary>
		public ArticoloMG()
		{
			// 1753-01-01 is the earliest value the SQL Server datetime type accepts, so the
			// mandatory dates are storable before real values are set. The value has Kind
			// Unspecified, so it reads 1753-01-01 00:00 whatever the server time zone.
			_dtcreaz = new DateTime(1753, 1, 1);
			_dtultagganag = new DateTime(1753, 1, 1);
			// The child sets are created eagerly here. Each getter would also create and register
			// a set on first use.
			DatoBarCode = new BarCodeArticoloMGSet(this);
			DatoConfezioneMG = new ConfezioneArticoloMGSet(this);
			DatoScorteMG = new DatoScorteMGSet(this);
			DatoDescrizione = new DescrizioneArticoloMGSet(this);
			DatoFlagArtVar = new FlagArticoloVarianteMGSet(this);
			// Runs after the child sets exist, and reads session and configuration for this
			// instance.
			PartialConstructor();
		}

		/// <summary>
		/// ArticoloMG
		/// </summary>
		private void PartialConstructor()
		{
			// Creating an article outside a client session throws. DataContractSerializer does not
			// run constructors, so instances it creates never get the fields this method sets.
			var session = FrameworkServices.Session;
			if (session == null) throw new InvalidOperationException("Expected NOT NULL Session");

			// The cast throws InvalidCastException if the configuration entry has another type. A
			// null entry passes the cast and is rejected on the next line.
			var cfg = (IParametriMagazzinoAppConfigInfoContract)((IClientSession)session).ApplicationConfiguration.GetConfiguration("ParametriMagazzinoAppConfigInfo");
			if (cfg == null) throw new InvalidOperationException("Expected NOT NULL IParametriMagazzinoAppConfigInfoContract");

			// Warehouse parameters and segment configurations are captured once per instance.
			// Changes made after construction are not seen by this article.
			_parMag = cfg.ParametriMagazzino;
			_configArticoloMG = cfg.ConfigurazioniArticolo;
			_configVariante = cfg.ConfigurazioniVariante;

			_factory = new BizFactory();

			// -1 is the initial customer or supplier type for a new article.
			TipoClifor = -1;
			// Every new instance starts with its own guid. Attaching an extension, publication or
			// state child replaces it.
			Mg66Guid = Guid.NewGuid();
		}
		#endregion

		#region Validation Section
		/// <summary>
		///  Validates the entity object to ensure that any holistic data component satisfies the associated validation rules
		/// </summary>
		/// <param name="validationContext">Informazioni sul contesto in cui è attivata la convalida</param>
		/// <param name="validationResults">Raccolta da popolare con le informazioni relative alle convalide non riuscite</param>
		/// <returns>true if the object is valid; otherwise false.(for inherit classes)</returns>
		protected override bool ValidateImplementation(ValidationContext validationContext, ICollection<ValidationResult> validationResults)
		{
			// Whole-entity validation adds only the description rule to the base rules. The code
			// and variant segment checks are not run here.
			var isValid = base.ValidateImplementation(validationContext, validationResults);
			// An article with no description rows fails, adding one result and returning false
			// even when the base validation passed.
			if (!DatoDescrizione.Any())
			{
				validationResults.Add(new ArticoloMGValidationResult(ArticoloMGValidationResultMessages.ArticoloMGDatoDescrizioneMissing)); //"ArticoloMG has no Dato Descrizione"
				return false;
			}
			return isValid;
		}
		/// <summary>
		/// Checks CodiceArticoloMG against the article code segments. Each configuration in
		/// _configArticoloMG describes one fixed-width slice of the code, and the slices are taken
		/// left to right in the order the configurations enumerate. Only
		/// ValidatePropertyImplementation calls this, for "CodiceArticoloMG"; whole-entity
		/// validation does not. It reports at most one result, because the first failing segment
		/// ends the check.
		/// </summary>
		private void InternalValidateArticoloMG(ICollection<ValidationResult> validationResults)
		{
			// A null or empty configuration list becomes a validation result instead of "nothing
			// to check". Without segment settings the code cannot pass this check.
			if (_configArticoloMG == null || !_configArticoloMG.Any())
			{
				validationResults.Add(new ArticoloMGValidationResult(ArticoloMGValidationResultMessages.ArticoloMGConfigurationsMissing)); //"Cannot validate ArticoloMG because articolo configurations list is void."
				return;
			}

			// An absent code produces no result here and skips the service lookup. Presence of the
			// code is covered by the MandatoryAttribute on the property.
			if (String.IsNullOrEmpty(CodiceArticoloMG)) return;
			var artSvc = _factory.CreateService<IArticoloService>();
			if (artSvc == null) throw new InvalidOperationException("Expected NOT NULL IArticoloService");

			string subcode;
			short size;
			int idx = 0;
			int maxIdx;
			bool valid;

			foreach (var conf in _configArticoloMG)
			{
				// Convert.ToInt16 throws if the configured size does not fit in a short. The size
				// drives both Substring and the position of every later segment.
				size = Convert.ToInt16(conf.Size);
				subcode = string.Empty;

				// Worked example with segment sizes 3, 4 and 2. Code "AB12345" (length 7) gives
				// "AB1" for positions 0..3. It then gives "2345" for 3..7, because maxIdx 7 equals
				// the length and the slice is taken whole. The third segment starts at 7, which is
				// not below the length, so its subcode stays the empty string. Code "AB123"
				// (length 5) gives "AB1", then "23" padded to "23  " by the branch below, then an
				// empty third segment.
				maxIdx = idx + size;
				if (maxIdx <= CodiceArticoloMG.Length)
				{
					subcode = CodiceArticoloMG.Substring(idx, size);
				}
				else if (idx < CodiceArticoloMG.Length)
				{
					subcode = CodiceArticoloMG.Substring(idx);
					// Pads a partial trailing slice with spaces up to the configured width, so
					// ValidateArticoloPart always sees the full segment length when the code ends
					// inside the segment.
					subcode += string.Join(string.Empty, Enumerable.Repeat(" ", size - subcode.Length));
				}

				// idx advances by the configured size whether or not any characters were taken.
				// Later segments stay at their fixed positions, and segments that lie wholly past
				// the end of the code still get checked with an empty subcode.
				idx += size;

				// Every configured segment goes to ValidateArticoloPart, including empty ones past
				// the end of the code. Whether an empty or padded segment is accepted is decided
				// there, not here.
				valid = artSvc.ValidateArticoloPart(subcode, conf);
				if (!valid)
				{
					// The message receives the segment text as sliced, including any padding
					// spaces, and the description of the configuration it failed.
					var result = new ArticoloMGValidationResult(ArticoloMGValidationResultMessages.ArticoloMGInvalidSubCode, subcode, conf.Descrizione); //"ArticoloMG sub-code ({0}) not valid for configuration {1}."
					validationResults.Add(result);
					return;
				}
			}
		}
		/// <summary>
		/// Checks OpzioneMg5e against the variant segments, slicing it the same way as the article
		/// code. A null, empty or whitespace-only option produces no result at all. The
		/// configuration list is therefore only required once the option has some text.
		/// </summary>
		private void InternalValidateVariante(ICollection<ValidationResult> validationResults)
		{
			//validation
			if (string.IsNullOrWhiteSpace(OpzioneMg5e)) return;
			if (_configVariante == null || !_configVariante.Any())
			{
				var result = new ArticoloMGValidationResult(ArticoloMGValidationResultMessages.VarianteConfigurationsMissing);//"Cannot validate ArticoloMG because variante configurations list is void."
				validationResults.Add(result);
				return;
			}

			var artSvc = _factory.CreateService<IArticoloService>();
			if (artSvc == null) throw new InvalidOperationException("Expected NOT NULL IArticoloService");
			// Runs before the loop, which then reads Enabled, IsMandatory, TypeIndex and the digit
			// limits from the same configuration objects. It receives the variant type and the
			// article code along with the configurations.
			artSvc.ConfiguraAbilitazioni(_configVariante, this.TipoVariante, CodiceArticoloMG, null);

			string subcode;
			short size;
			int idx = 0;
			int maxIdx;
			bool valid;
			ArticoloMGValidationResult vResult;

			foreach (var conf in _configVariante)
			{
				// Convert.ToInt16 throws if the configured size does not fit in a short.
				size = Convert.ToInt16(conf.Size);
				subcode = string.Empty;

				// Same slicing as the article code. With sizes 2, 3 and option "AB1", the segments
				// are "AB", then "1  " (padded), then an empty string for the segment past the
				// end.
				maxIdx = idx + size;
				if (maxIdx <= OpzioneMg5e.Length)
				{
					subcode = OpzioneMg5e.Substring(idx, size);
				}
				else if (idx < OpzioneMg5e.Length)
				{
					subcode = OpzioneMg5e.Substring(idx);
					subcode += string.Join(string.Empty, Enumerable.Repeat(" ", size - subcode.Length));
				}

				// Advances by the full configured width even when the option ended early, keeping
				// each segment at its fixed offset.
				idx += size;

				vResult = null;

				// A segment that is whitespace only counts as missing. That includes one made of
				// padding alone, and one past the end of the option. A missing segment is skipped
				// when optional and reported when mandatory, below.
				if (!string.IsNullOrWhiteSpace(subcode))
				{
					// A segment with content under a disabled configuration fails at once,
					// whatever its value, and ends the check.
					if (!conf.Enabled)
					{
						//"Opzione code ({0}) not allowed for variante configuration {1} because disabled."
						vResult = new ArticoloMGValidationResult(ArticoloMGValidationResultMessages.VarianteSubCodeWithEnabled, subcode, conf.Descrizione);
						validationResults.Add(vResult);
						return;
					}

					// The digit-length check applies only to configurations with TypeIndex 1 and a
					// positive Numint. Numint 0 turns it off. Lengths are measured after Trim, so
					// padding spaces never count as digits.
					if (conf.TypeIndex == 1 && conf.Numint > 0)
					{
						// Only a comma is taken as the decimal separator, and the first comma
						// splits the segment. With Numint 3 and Numdec 2: "12,5 " gives integer
						// part "12" and decimal part "5 ", trimmed lengths 2 and 1, which passes.
						// "12,345" fails on 3 decimal digits. "1234" has no comma and fails on 4
						// integer digits.
						int pos = subcode.IndexOf(',');
						if (pos >= 0)
						{
							string intgr = subcode.Substring(0, pos);
							// A comma in last position leaves dec empty. Empty parts are not
							// length-checked, so "12," passes when Numint is at least 2.
							string dec = pos == subcode.Length ? null : subcode.Substring(pos + 1);
							if ((!String.IsNullOrEmpty(intgr) && intgr.Trim().Length > conf.Numint)
								|| (!String.IsNullOrEmpty(dec) && dec.Trim().Length > conf.Numdec))
							{
								validationResults.Add(new ArticoloMGValidationResult(ArticoloMGValidationResultMessages.VarianteInvalidDigits));//"Type correctly integer/decimal digit."
								return;
							}
						}
						else
						{
							// Without a comma the whole trimmed segment counts as integer digits
							// and Numdec is not applied.
							if (subcode.Trim().Length > conf.Numint)
							{
								validationResults.Add(new ArticoloMGValidationResult(ArticoloMGValidationResultMessages.VarianteInvalidDigits));//"Type correctly integer/decimal digit."
								return;
							}
						}
					}
					// The service receives the full article code and the full option as well as
					// the single segment and its configuration.
					valid = artSvc.ValidateVariantePart(CodiceArticoloMG, OpzioneMg5e, subcode, conf);
					if (!valid)
					{
						//"Opzione code ({0}) not valid for configuration {1}."
						vResult = new ArticoloMGValidationResult(ArticoloMGValidationResultMessages.VarianteInvalidSubcode, subcode, conf.Descrizione);
						validationResults.Add(vResult);
						return;
					}
					// A valid segment moves on to the next configuration. The mandatory check
					// below is reached only by blank segments.
					continue;
				}

				//if subcode is empty
				if (!conf.IsMandatory) continue;

				//"Mandatory value missing for the configuration {0}."
				vResult = new ArticoloMGValidationResult(ArticoloMGValidationResultMessages.VarianteMandatoryMissing, conf.Descrizione);
				validationResults.Add(vResult);
				// The first failure of any kind ends the check, so at most one variant result is
				// added per call.
				return;
			}
		} 

		/// <summary>
		/// Validates the specified property value on the entity object to ensure it satisfies all the associated validation rules
		/// </summary>
		/// <param name="propertyName">Nome della proprietà da convalidare</param>
		/// <param name="validationContext">Informazioni sul contesto in cui è attivata la convalida</param>
		/// <param name="validationResults">Raccolta da popolare con le informazioni relative alle convalide non riuscite</param>
		/// <returns>true if the property value is valid; otherwise false.(for inherit classes)</returns>
		protected override bool ValidatePropertyImplementation(string propertyName, ValidationContext validationContext, ICollection<ValidationResult> validationResults)
		{
			// The base check runs first and writes into the same collection the segment checks
			// use.
			var isValid = base.ValidatePropertyImplementation(propertyName, validationContext, validationResults);

			// Property names are compared with ordinal, case-sensitive Equals. They must match the
			// Informations constants for the two properties, or the segment checks never run.
			if (propertyName.Equals("CodiceArticoloMG"))
			{
				InternalValidateArticoloMG(validationResults);
			}
			else if (propertyName.Equals("OpzioneMg5e"))
			{
				InternalValidateVariante(validationResults);
			}

			// The result is false if the collection holds any entry. That includes entries added
			// by the base check and entries already present when the caller passed it in. A caller
			// that reuses a non-empty collection always gets false.
			return isValid && !validationResults.Any();
		}

		#region Validation Result Message
		private class ArticoloMGValidationResult : ValidationResult, IArticoloValidationResultContract
		{
			#region IArticoloValidationResultContract Members
			private string _defaultErrorMessage = null;
			/// <summary>
			/// String.Format runs in the base constructor. The number of members must cover every
			/// placeholder in the template, or FormatException is thrown while the result is built.
			/// </summary>
			public ArticoloMGValidationResult(string defaultErrorMessage, params object[] members)
				: base(String.Format(defaultErrorMessage, members))
			{
				// Keeps the unformatted template, so callers can tell the kind of failure apart
				// without parsing the formatted text.
				_defaultErrorMessage = defaultErrorMessage;
			}
			public string DefaultErrorMessage { get { return _defaultErrorMessage; } }
			#endregion
		} 
		#endregion
		#endregion

		#region Eden Generated Section

		//Span of a gerarchy
		#region Gerarchia
		private void PreSet_SottoFamigliaMG(ref SottoFamigliaMG value)
		{
			// With GestioneCodiceParlante 0, setting SottoFamigliaMG must change only SfamMg54.
			// This saves FamMg53, the setter then overwrites it from the related object, and
			// PostSet puts it back. For any other parameter value, the family code follows the
			// related subfamily.
			if (_parMag.GestioneCodiceParlante == 0)
				_oldFam = FamMg53;
		}
		private void PostSet_SottoFamigliaMG(SottoFamigliaMG value)
		{
			// Restores the family code saved by PreSet. This also happens when the subfamily was
			// set to null, so FamMg53 survives while SfamMg54 becomes null.
			if (_parMag.GestioneCodiceParlante == 0)
				FamMg53 = _oldFam;
		}
		private void PreSet_GruppoArticoliMG(ref GruppoArticoliMG value)
		{
			// With parameter 0, a group assignment must keep the current family and subfamily. For
			// example, if FamMg53 "F1" and SfamMg54 "S1" were set, assigning a group whose codes
			// are F2, S2 and G2 leaves F1 and S1 and sets GruppoMg55 to G2.
			if (_parMag.GestioneCodiceParlante == 0)
			{
				_oldFam = FamMg53;
				_oldSottoFam = SfamMg54;
			}
		}
		private void PostSet_GruppoArticoliMG(GruppoArticoliMG value)
		{
			if (_parMag.GestioneCodiceParlante == 0)
			{
				FamMg53 = _oldFam;
				SfamMg54 = _oldSottoFam;
			}
		}
		private void PreSet_SottoGruppoArticoliMG(ref SottoGruppoArticoliMG value)
		{
			// With parameter 0, a subgroup assignment keeps family, subfamily and group, and only
			// SgruppoMg56 follows the related object.
			if (_parMag.GestioneCodiceParlante == 0)
			{
				_oldFam = FamMg53;
				_oldSottoFam = SfamMg54;
				_oldGruppo = GruppoMg55;
			}
		}
		private void PostSet_SottoGruppoArticoliMG(SottoGruppoArticoliMG value)
		{
			if (_parMag.GestioneCodiceParlante == 0)
			{
				FamMg53 = _oldFam;
				SfamMg54 = _oldSottoFam;
				GruppoMg55 = _oldGruppo;
			}
		}

		/// <summary>
		/// These fields are shared by the three setters that use PreSet and PostSet. They are
		/// meaningful only between the PreSet and PostSet of the same setter call.
		/// </summary>
		private string _oldFam;
		private string _oldSottoFam;
		private string _oldGruppo;
		#endregion

		#region IArticoloContract Members
		/// <summary>
		/// Exposes the live flag set, not a copy, so callers through the interface see later
		/// additions.
		/// </summary>
		IEnumerable<IFlagArticoloVarianteContract> IArticoloContract.FlagsArtVar { get { return DatoFlagArtVar; } }
		#endregion
		/// <summary>
		/// Restituisce l'attuale descrizione
		/// </summary>
		public string Descrizione
		{
			get
			{
				// Returns an empty string, never null, when there are no description rows or none
				// for the language chosen by GetDescrizioneFromISOLanguage.
				if (!DatoDescrizione.Any()) return string.Empty;

				var descr = DatoDescrizione.GetDescrizioneFromISOLanguage();
				if (descr == null) return string.Empty;

				return descr.Descart;
			}
		}

		private TipoVariante _tipoVariante;
		/// <summary>
		/// Restituisce la tipologia di variante
		/// </summary>
		public TipoVariante TipoVariante { get { return _tipoVariante; } set { _tipoVariante = value; } }

		/// <summary>
		/// Tipo del cliente o del fornitore
		/// </summary>
		public int TipoClifor { get; set; }

		private int _codiceCliFor;
		/// <summary>
		/// Codice del cliente o del fornitore
		/// </summary>
		public int CodiceCliFor { get { return _codiceCliFor; } set { _codiceCliFor = value; } }


		private void PreGet_EntityCode(ref int entityCode)
		{
			entityCode = 5;
		}

		bool ICanExtendEntityEquals<ArticoloMG>.ExtendEquals(ArticoloMG otherObj)
		{
			// A null option and an empty option count as the same option. Otherwise the comparison
			// is ordinal string equality.
			if (String.IsNullOrEmpty(OpzioneMg5e) && String.IsNullOrEmpty(otherObj.OpzioneMg5e)) return true;
			return Object.Equals(OpzioneMg5e, otherObj.OpzioneMg5e);
		}

		public int ExtendGetHashCode()
		{
			// A null or empty option contributes 0 to the article hash.
			return String.IsNullOrEmpty(OpzioneMg5e) ? 0 : OpzioneMg5e.GetHashCode();
		}

		#region Descrizione
		private void PreGet_CurrentDescription(ref string value)
		{
			// The Italian culture reads the row whose LinguaMg52 is the empty string. Any other
			// culture reads the row whose LinguaCO.Iso639 equals the two-letter culture name. Rows
			// without a LinguaCO never match a non-Italian culture.
			var lang = ((Session)ServerSession.Current).UserConfiguration.Culture.CultureInfo.TwoLetterISOLanguageName;

			DescrizioneArticoloMG descr;

			if (!"it".Equals(lang))
			{
				descr = DatoDescrizione.FirstOrDefault(d =>
				{
					var li = d.LinguaCO;
					return li != null && lang.Equals(li.Iso639);
				});
			}
			else descr = DatoDescrizione.FirstOrDefault(d => d.LinguaMg52.Equals(string.Empty));

			// Yields null when no row matches the current culture. The caller's backing field is
			// overwritten either way.
			value = descr != null ? descr.Descart : null;
		}
		/// <summary>
		/// Writes the text into the row for the current culture, creating the row when none exists.
		/// The lookup rules are the same as on read.
		/// </summary>
		private void PostSet_CurrentDescription(string value)
		{
			DescrizioneArticoloMG descr;
			var lang = ((Session)ServerSession.Current).UserConfiguration.Culture.CultureInfo.TwoLetterISOLanguageName;
			if (!"it".Equals(lang))
			{
				descr = DatoDescrizione.FirstOrDefault(d =>
				{
					var li = d.LinguaCO;
					return li != null && lang.Equals(li.Iso639);
				});
			}
			else
				descr = DatoDescrizione.FirstOrDefault(d => d.LinguaMg52.Equals(string.Empty));

			if (descr == null)
			{
				// The new row is added to DatoDescrizione before its text and language are set.
				var d = DatoDescrizione.AddNewEntity();
				d.Descart = value;
				//associa la lingua
				if (!"it".Equals(lang))
				{
					// For a non-Italian culture, the language is looked up by Iso639. If no
					// LinguaCO matches, the new row keeps no language, and a later read in that
					// culture does not find it.
					var linguaBiz = _factory.CreateBiz<ILinguaCOBiz>();
					var req = new SimpleSearchRequestInfo("LinguaCOSet");
					req.AddSearch("Iso639", SearchComparer.Equal, lang);
					var l = linguaBiz.Search(req).FirstOrDefault();
					if (l != null)
						d.LinguaCO = (LinguaCO)l;
				}
			}
			else descr.Descart = value;
		}
		#endregion

		#region UniqueKeys
		#endregion

		#region Managed Enum
		#endregion

		#region Queries
		/// <summary>
		/// The logger is read once, when the type is first used.
		/// </summary>
		private static readonly ILogManager Logger = FrameworkServices.Logger;
		#endregion

		#region IWithStatoAttuale Members
		public event EventHandler<StatoAttualeEventArgs> OnStatoAttualePropertyChanged;

		/// <summary>
		/// Status and publication both expose Mg66Guid, so they see a new guid whenever a child
		/// relation replaces it.
		/// </summary>
		IStatoAttualeInfo IWithStatoAttuale.Stato { get { return this.StatoAttualeCO; } }
		Guid IWithStatoAttuale.Guid { get { return this.Mg66Guid; } }
		#endregion

		#region IWithExtensionRoot Members
		public event EventHandler<PubblicazioneEventArgs> OnPubblicazioneAttualePropertyChanged;

		/// <summary>
		/// Informazioni di estensione dell'oggetto.
		/// </summary>
		public IExtension ExtensionInfo { get { return AttributiEstesi; } }
		
		/// <summary>
		/// Id del tipo dell'oggetto in CO_EXTENSIBILITY.
		/// </summary>
		public short IdTipoAttributi {get {return 5;} }
		
		/// <summary>
		/// Id del tipo dell'oggetto in CO_EXTENSIBILITY.
		/// </summary>
		public int IdSottoTipoAttributi {get {return 6;} }
		
		/// <summary>
		/// Indica se possibile creare informazioni di estensione con il metodo CreateExtensionInfo.
		/// </summary>
		public bool CanCreateExtensionInfo
		{
			get
			{
				// First throws InvalidOperationException when the descriptor has no free-extension
				// internal relation. The result is true only when that relation has a dependent
				// descriptor with at least one property.
				var idescrs = CurrentEntityDescriptor.InternalRelations;
				var idescr = idescrs.First(ir => ir.IsFreeExtension);
				var edescr = idescr.DependentEntityDescriptor;

				return edescr != null && edescr.Properties.Count > 0;
			}
		}
		#endregion

		#region IWithPubblicazioneAttuale Members
		string IWithPubblicazioneAttuale.EntityName { get { return "ArticoloMG"; } }
		IPubblicazioneAttualeContract IWithPubblicazioneAttuale.PubblicazioneAttuale { get { return PubblicazioneAttualeCO; } }
		Guid IWithPubblicazioneAttuale.Guid { get { return this.Mg66Guid; } }
		/// <summary>
		/// The entity code reported for publication comes from PreGet_EntityCode and is the same
		/// for every article.
		/// </summary>
		int IWithPubblicazioneAttuale.EntityCode { get { var entityCode = 0; PreGet_EntityCode(ref entityCode); return entityCode; } }
		/// <summary>
		/// Always null: no additional publication parameters are passed for articles.
		/// </summary>
		object[] IWithPubblicazioneAttuale.AdditionalParams { get { object[] parameters = null; return parameters; } }
		#endregion
		#endregion

		#region EntityCreation
		public ArticoloDatoProduzioneMG CreateNewEntityArticoloDatoProduzioneMG()
		{
			// The new child is initialised with defaults but not attached. The caller must assign
			// it to the relation for it to get a parent and take part in saving.
			var entity = new ArticoloDatoProduzioneMG();

			entity.InitializeWithDefaults();

			return entity;
		}

		public AttributiEstesiValoriCO CreateNewEntityAttributiEstesiValoriCO()
		{
			var entity = new AttributiEstesiValoriCO();

			entity.InitializeWithDefaults();

			return entity;
		}

		public PubblicazioneAttualeCO CreateNewEntityPubblicazioneAttualeCO()
		{
			var entity = new PubblicazioneAttualeCO();

			entity.InitializeWithDefaults();

			return entity;
		}

		public StatoAttualeCO CreateNewEntityStatoAttualeCO()
		{
			var entity = new StatoAttualeCO();

			entity.InitializeWithDefaults();

			return entity;
		}
		#endregion

		#region Copy/From Section
		#endregion

		#region Set Section
		public void SetExternal_IndicatoreFittizio_FromKey(ClassificazioneArticoloFittizioMG.ClassificazioneArticoloFittizioMGKey externalKey)
		{
			// LoadExternal identifies the relation by name. Each string here must equal the
			// property name and its Informations constant, or the lookup targets another relation.
			LoadExternal("IndicatoreFittizio", externalKey);
		}

		public void SetExternal_CodIvaCO_FromKey(CodIvaCO.CodIvaCOKey externalKey)
		{
			LoadExternal("CodIvaCO", externalKey);
		}

		public void SetExternal_CodIvaCOCompensativa_FromKey(CodIvaCO.CodIvaCOKey externalKey)
		{
			LoadExternal("CodIvaCOCompensativa", externalKey);
		}

		public void SetExternal_CodIvaCORidotta_FromKey(CodIvaCO.CodIvaCOKey externalKey)
		{
			LoadExternal("CodIvaCORidotta", externalKey);
		}

		public void SetExternal_FamigliaMG_FromKey(FamigliaMG.FamigliaMGKey externalKey)
		{
			LoadExternal("FamigliaMG", externalKey);
		}

		public void SetExternal_GruppoArticoliMG_FromKey(GruppoArticoliMG.GruppoArticoliMGKey externalKey)
		{
			LoadExternal("GruppoArticoliMG", externalKey);
		}

		public void SetExternal_GruppoStatistico1MG_FromKey(GruppoStatistico1MG.GruppoStatistico1MGKey externalKey)
		{
			LoadExternal("GruppoStatistico1MG", externalKey);
		}

		public void SetExternal_GruppoStatistico2MG_FromKey(GruppoStatistico2MG.GruppoStatistico2MGKey externalKey)
		{
			LoadExternal("GruppoStatistico2MG", externalKey);
		}

		public void SetExternal_GruppoStatistico3MG_FromKey(GruppoStatistico3MG.GruppoStatistico3MGKey externalKey)
		{
			LoadExternal("GruppoStatistico3MG", externalKey);
		}

		public void SetExternal_GruppoStatistico4MG_FromKey(GruppoStatistico4MG.GruppoStatistico4MGKey externalKey)
		{
			LoadExternal("GruppoStatistico4MG", externalKey);
		}

		public void SetExternal_MarcaMG_FromKey(MarcaMG.MarcaMGKey externalKey)
		{
			LoadExternal("MarcaMG", externalKey);
		}

		public void SetExternal_SottoFamigliaMG_FromKey(SottoFamigliaMG.SottoFamigliaMGKey externalKey)
		{
			LoadExternal("SottoFamigliaMG", externalKey);
		}

		public void SetExternal_SottoGruppoArticoliMG_FromKey(SottoGruppoArticoliMG.SottoGruppoArticoliMGKey externalKey)
		{
			LoadExternal("SottoGruppoArticoliMG", externalKey);
		}

		public void SetExternal_StatoArticoloMG_FromKey(StatoArticoloMG.StatoArticoloMGKey externalKey)
		{
			LoadExternal("StatoArticoloMG", externalKey);
		}
		#endregion

		#region Initializers
		/// <summary>
		///Inizializza le informazioni di stato attuali basandosi su RangeValueItem
		/// </summary>
		/// <param name="item">Info di stato proveniente dall'oggetto di dominio che può essere eseguito.</param>
		/// <remarks>E' necessario che le informazioni di stato non siano già inizializzate.</remarks>
		public bool InitializeStatoAttuale(RangeValueItem item)
		{
			// A null item returns false and leaves the state untouched.
			if (item == null) return false;
			var manager = new StatoManager();
			return manager.InitializeStatoAttuale(this, item);
		}

		/// <summary>
		/// Inizializza il record stato attuale con uno stato e un flusso passati a parametro
		/// </summary>
		/// <param name="statoCode">Codice dello stato da inizializzare</param>
		/// <param name="idFlusso">Id del flusso</param>
		public bool InitializeStatoAttuale(short statoCode = 0, short idFlusso = 0)
		{
			// An existing state blocks re-initialisation here and returns false. The
			// RangeValueItem overload has no such check in this class.
			if (StatoAttualeCO != null) return false;
			var manager = new StatoManager();
			// Both a state code and a flow id must be non-zero to use them. If either is 0, the
			// default initialisation runs instead.
			if (statoCode == 0 || idFlusso == 0)
				return manager.InitializeStatoAttuale(this);
			return manager.InitializeStatoAttuale(this, statoCode, idFlusso);
		}

		/// <summary>
		/// Crea nuove informazioni di estensione per questa entity.
		/// </summary>
		public void CreateExtensionInfo()
		{
			// Does nothing, with no error, when the descriptor offers no extension properties.
			if (!CanCreateExtensionInfo) return;

			// AttributiEstesi's setter overwrites Mg66Guid with the Co5lGuid of the new child. The
			// article's own guid is saved here, restored after the assignment, and then copied
			// into the child, so article and extension share the article's guid.
			var currGuid = Mg66Guid;
			AttributiEstesi = CreateNewEntityAttributiEstesiValoriCO();
			Mg66Guid = currGuid;

			AttributiEstesi.Co5lGuid = Mg66Guid;
			// The type and subtype keys are built from IdTipoAttributi and IdSottoTipoAttributi,
			// so those two properties and this method must stay in step.
			AttributiEstesi.SetExternal_Tipo_FromKey(new AttributiEstesiTipiCO.AttributiEstesiTipiCOKey { Idtipo = IdTipoAttributi});
			AttributiEstesi.SetExternal_SottoTipo_FromKey(new AttributiEstesiSottotipiCO.AttributiEstesiSottotipiCOKey { Idstipo = IdSottoTipoAttributi});
		}
		#endregion

		#region GetRemovableEntities
		protected override IEnumerable<IEntity> GetRemovableEntities()
		{
			// Yields exactly four items, one per single child relation. Each is null when nothing
			// was removed for that relation.
			yield return RemovedArticoloDatoProduzioneMG;
			yield return RemovedAttributiEstesi;
			yield return RemovedPubblicazioneAttualeCO;
			yield return RemovedStatoAttualeCO;
		}
		#endregion

		#region IEntityWithTypedKey<ArticoloMGKey> Members

		public ArticoloMGKey CurrentKey
		{
			// The base key is cast to ArticoloMGKey. This holds because both CreateKey overloads
			// build that type.
			get { return (ArticoloMGKey)((IEntityWithKey)this).CurrentKey; }
		}

		#endregion

		#region Equals/==/!=/GetHashCode Members
		/// <summary>
		/// Determina se se due oggetti sono uguali.
		/// </summary>
		/// <param name="obj">Ogetto da confrontare con l'oggetto corrente.</param>
		public override bool Equals(object obj)
		{
			// The cast below relies on base.Equals having returned false for objects that are not
			// ArticoloMG.
			if (!base.Equals(obj)) return false;

			var other = (ArticoloMG)obj;

			// The article's identity is the code plus Ditta, the same pair the key carries. It is
			// compared before the added-items check and the option comparison.
			if (!Object.Equals(CodiceArticoloMG, other.CodiceArticoloMG) || !Object.Equals(Ditta, other.Ditta)) return false;

			if (!base.CustomEqualityEvaluationForAddedItems(other)) return false;

			// ArticoloMG implements the interface itself, so this cast never yields null and the
			// variant option always takes part in equality.
			var extendEquals = this as ICanExtendEntityEquals<ArticoloMG>;
			if (extendEquals == null) return true;

			return extendEquals.ExtendEquals(other);
		}

		/// <summary>
		/// Gets the hash code of the object.
		/// </summary>
		/// <returns>Hash code</returns>
		public override int GetHashCode()
		{
			// The hash is built from the code, Ditta and, below, the variant option. Changing any
			// of them alters the hash, so they must not change while the instance sits in a
			// hash-based collection.
			var hashCode = (CodiceArticoloMG != null ? CodiceArticoloMG.GetHashCode() : 0) ^ Ditta.GetHashCode();

			var extendEquals = this as ICanExtendEntityEquals<ArticoloMG>;
			if (extendEquals == null) return hashCode;

			return hashCode ^ extendEquals.ExtendGetHashCode();
		}

		public static bool operator ==(ArticoloMG obj, ArticoloMG other)
		{
			// Two nulls are equal. A null and an instance are unequal without calling Equals.
			return ReferenceEquals(obj, null) ? ReferenceEquals(other, null) : obj.Equals(other);
		}

		public static bool operator !=(ArticoloMG obj, ArticoloMG other)
		{
			return !(obj == other);
		}
		#endregion

		#region Key
		/// <summary>
		/// Crea una nuova istanza della chiave primaria di ArticoloMG.
		/// </summary>
		public override IEntityKey CreateKey()
		{
			return new ArticoloMGKey();
		}

		/// <summary>
		/// Crea una nuova istanza partendo da un entity.
		/// </summary>
		/// <param name="currentEntity">Entity di riferimento.</param>
		public override IEntityKey CreateKey(IEntity currentEntity)
		{
			// The entity passed in must be an ArticoloMG, or the cast throws InvalidCastException.
			return new ArticoloMGKey((ArticoloMG)currentEntity);
		}
		#endregion

		/// <summary>
		/// Codice univoco di identificazione e visualizzazione dell'oggetto. Articolo
		/// </summary>
		[DataMember][MandatoryAttribute][MaxTextLengthAttribute(25)]
		public string CodiceArticoloMG
		{
			get { return _codiceArticoloMG; }
			set
				{
					if (!Object.Equals(value, _codiceArticoloMG))
					{
						OnPropertyChanging("CodiceArticoloMG");
						
						_codiceArticoloMG = value;

						OnPropertyChanged("CodiceArticoloMG");
					}
				}
		}
		private string _codiceArticoloMG;

		/// <summary>
		/// Segnalazione di avvenuta importazione tramite BDE o GE&amp;GO.
		/// </summary>
		[DataMember]
		public byte? IdLp09
		{
			get { return _idLp09; }
			set
				{
					if (!Object.Equals(value, _idLp09))
					{
						OnPropertyChanging("IdLp09");
						
						_idLp09 = value;

						OnPropertyChanged("IdLp09");
					}
				}
		}
		private byte? _idLp09;

		#region Child Collections

		#region ArticoloDatoProduzioneMG

		/// <summary>
		/// Dati di Produzione dell'Articolo.
		/// </summary>
		[DataMember]
		[InternalSingleRelationAttribute]
		public ArticoloDatoProduzioneMG ArticoloDatoProduzioneMG
		{
			get { return _articoloDatoProduzioneMG; }
			internal set
				{
					if (!Object.Equals(value, _articoloDatoProduzioneMG))
					{
						// Runs before any change notification or assignment, so if it throws the
						// entity is left untouched.
						ValidateInternalRelationCondition<ArticoloDatoProduzioneMG>("ArticoloDatoProduzioneMG", "RemovedArticoloDatoProduzioneMG", value);

						OnPropertyChanging("ArticoloDatoProduzioneMG");
											
						 if (value == null)
						 {
						 	// Only assigning null records the previous child in the Removed
						 	// property, and GetRemovableEntities reports it from there. Replacing
						 	// one child with another non-null child does not record the old one.
						 	RemovedArticoloDatoProduzioneMG = _articoloDatoProduzioneMG;
						 }
						 else
						 {
						 	// The new child's parent is set before it is stored and before
						 	// OnPropertyChanged.
						 	value.ParentEntity = this;
						 }
						
						_articoloDatoProduzioneMG = value;
					
						OnPropertyChanged("ArticoloDatoProduzioneMG");
					}
				}
		}
		private ArticoloDatoProduzioneMG _articoloDatoProduzioneMG;
		[DataMember]
		internal ArticoloDatoProduzioneMG RemovedArticoloDatoProduzioneMG { get; set; }

		#endregion

		#region AttributiEstesi

		/// <summary>
		/// Attributi Estesi dell'articolo.
		/// </summary>
		[DataMember]
		[InternalSingleRelationAttribute]
		public AttributiEstesiValoriCO AttributiEstesi
		{
			get { return _attributiEstesi; }
			set
				{
					if (!Object.Equals(value, _attributiEstesi))
					{
						ValidateInternalRelationCondition<AttributiEstesiValoriCO>("AttributiEstesi", "RemovedAttributiEstesi", value);

						OnPropertyChanging("AttributiEstesi");
											
						 if (value == null)
						 {
						 	RemovedAttributiEstesi = _attributiEstesi;
						 }
						 else
						 {
						 	value.ParentEntity = this;
						 }
						
						_attributiEstesi = value;

						// Attaching an extension replaces Mg66Guid with the child's Co5lGuid. The
						// unboxing cast throws if that value is null.
						if (value != null) Mg66Guid = (System.Guid)AttributiEstesi.GetPropertyValue("Co5lGuid");
					
						OnPropertyChanged("AttributiEstesi");
					}
				}
		}
		private AttributiEstesiValoriCO _attributiEstesi;
		[DataMember]
		internal AttributiEstesiValoriCO RemovedAttributiEstesi { get; set; }

		#endregion

		#region DatoBarCode

		/// <summary>
		/// Barcode dell'articolo
		/// </summary>
		[DataMember]
		[InternalMultipleRelationAttribute]
		public BarCodeArticoloMGSet DatoBarCode
		{
			get 
			{
				// The set is created and registered on first read. After a null assignment, the
				// next read creates and registers a fresh one.
				if (_datoBarCode == null)
				{
					_datoBarCode = new BarCodeArticoloMGSet(this);
					AddChildrenCollection(_datoBarCode);
				}
				return _datoBarCode;
			}
			internal set
				{
					if (!Object.Equals(value, _datoBarCode))
					{
						OnPropertyChanging("DatoBarCode");

						// The old set is unregistered before the new one is registered, so at most
						// one set per relation is registered at a time.
						if (_datoBarCode != null)
						{
							RemoveChildrenCollection(_datoBarCode);
						}

						_datoBarCode = value;
						
						AddChildrenCollection(_datoBarCode);
						
						OnPropertyChanged("DatoBarCode");
					}
				}
		}

		private BarCodeArticoloMGSet _datoBarCode;

		#endregion

		#region DatoConfezioneMG

		/// <summary>
		/// Informazioni sull'imballo e peso.
		/// </summary>
		[DataMember]
		[InternalMultipleRelationAttribute]
		public ConfezioneArticoloMGSet DatoConfezioneMG
		{
			get 
			{
				if (_datoConfezioneMG == null)
				{
					_datoConfezioneMG = new ConfezioneArticoloMGSet(this);
					AddChildrenCollection(_datoConfezioneMG);
				}
				return _datoConfezioneMG;
			}
			internal set
				{
					if (!Object.Equals(value, _datoConfezioneMG))
					{
						OnPropertyChanging("DatoConfezioneMG");

						if (_datoConfezioneMG != null)
						{
							RemoveChildrenCollection(_datoConfezioneMG);
						}

						_datoConfezioneMG = value;
						
						AddChildrenCollection(_datoConfezioneMG);
						
						OnPropertyChanged("DatoConfezioneMG");
					}
				}
		}

		private ConfezioneArticoloMGSet _datoConfezioneMG;

		#endregion

		#region DatoScorteMG

		/// <summary>
		/// Informazioni sulle scorte e stagionalità.
		/// </summary>
		[DataMember]
		[InternalMultipleRelationAttribute]
		public DatoScorteMGSet DatoScorteMG
		{
			get 
			{
				if (_datoScorteMG == null)
				{
					_datoScorteMG = new DatoScorteMGSet(this);
					AddChildrenCollection(_datoScorteMG);
				}
				return _datoScorteMG;
			}
			internal set
				{
					if (!Object.Equals(value, _datoScorteMG))
					{
						OnPropertyChanging("DatoScorteMG");

						if (_datoScorteMG != null)
						{
							RemoveChildrenCollection(_datoScorteMG);
						}

						_datoScorteMG = value;
						
						AddChildrenCollection(_datoScorteMG);
						
						OnPropertyChanged("DatoScorteMG");
					}
				}
		}

		private DatoScorteMGSet _datoScorteMG;

		#endregion

		#region DatoDescrizione

		/// <summary>
		/// Descrizioni articolo.
		/// </summary>
		[DataMember]
		[InternalMultipleRelationAttribute]
		public DescrizioneArticoloMGSet DatoDescrizione
		{
			get 
			{
				// On first read, the description set is created and registered, like the other
				// child sets.
				if (_datoDescrizione == null)
				{
					_datoDescrizione = new DescrizioneArticoloMGSet(this);
					AddChildrenCollection(_datoDescrizione);
				}
				return _datoDescrizione;
			}
			internal set
				{
					if (!Object.Equals(value, _datoDescrizione))
					{
						OnPropertyChanging("DatoDescrizione");

						if (_datoDescrizione != null)
						{
							RemoveChildrenCollection(_datoDescrizione);
						}

						_datoDescrizione = value;
						
						AddChildrenCollection(_datoDescrizione);
						
						OnPropertyChanged("DatoDescrizione");
					}
				}
		}

		private DescrizioneArticoloMGSet _datoDescrizione;

		#endregion

		#region DatoFlagArtVar

		/// <summary>
		/// Flag associati agli articoli.
		/// </summary>
		[DataMember]
		[InternalMultipleRelationAttribute]
		public FlagArticoloVarianteMGSet DatoFlagArtVar
		{
			get 
			{
				if (_datoFlagArtVar == null)
				{
					_datoFlagArtVar = new FlagArticoloVarianteMGSet(this);
					AddChildrenCollection(_datoFlagArtVar);
				}
				return _datoFlagArtVar;
			}
			internal set
				{
					if (!Object.Equals(value, _datoFlagArtVar))
					{
						OnPropertyChanging("DatoFlagArtVar");

						if (_datoFlagArtVar != null)
						{
							RemoveChildrenCollection(_datoFlagArtVar);
						}

						_datoFlagArtVar = value;
						
						AddChildrenCollection(_datoFlagArtVar);
						
						OnPropertyChanged("DatoFlagArtVar");
					}
				}
		}

		private FlagArticoloVarianteMGSet _datoFlagArtVar;

		#endregion

		#region PubblicazioneAttualeCO

		/// <summary>
		/// Informazioni della pubblicazione attuale sull'articolo.
		/// </summary>
		[DataMember]
		[InternalSingleRelationAttribute]
		public PubblicazioneAttualeCO PubblicazioneAttualeCO
		{
			get { return _pubblicazioneAttualeCO; }
			internal set
				{
					if (!Object.Equals(value, _pubblicazioneAttualeCO))
					{
						ValidateInternalRelationCondition<PubblicazioneAttualeCO>("PubblicazioneAttualeCO", "RemovedPubblicazioneAttualeCO", value);

						OnPropertyChanging("PubblicazioneAttualeCO");
											
						 if (value == null)
						 {
						 	RemovedPubblicazioneAttualeCO = _pubblicazioneAttualeCO;
						 }
						 else
						 {
						 	value.ParentEntity = this;
						 }
						
						_pubblicazioneAttualeCO = value;

						// Attaching a publication also replaces Mg66Guid, with the child's "Guid".
						// Of the extension, publication and state children, the one attached last
						// decides the article guid.
						if (value != null) Mg66Guid = (System.Guid)PubblicazioneAttualeCO.GetPropertyValue("Guid");
					
						// The handler is copied to a local before the null check, so an
						// unsubscribe between check and call cannot leave it null. The
						// relation-specific event fires before OnPropertyChanged.
						var handler = OnPubblicazioneAttualePropertyChanged;
						if (handler != null) handler(this, new PubblicazioneEventArgs(value));
						OnPropertyChanged("PubblicazioneAttualeCO");
					}
				}
		}
		private PubblicazioneAttualeCO _pubblicazioneAttualeCO;
		[DataMember]
		internal PubblicazioneAttualeCO RemovedPubblicazioneAttualeCO { get; set; }

		#endregion

		#region StatoAttualeCO

		/// <summary>
		/// Stato Attuale e ordinato della pubblicazione.
		/// </summary>
		[DataMember]
		[InternalSingleRelationAttribute]
		public StatoAttualeCO StatoAttualeCO
		{
			get { return _statoAttualeCO; }
			internal set
				{
					if (!Object.Equals(value, _statoAttualeCO))
					{
						ValidateInternalRelationCondition<StatoAttualeCO>("StatoAttualeCO", "RemovedStatoAttualeCO", value);

						OnPropertyChanging("StatoAttualeCO");
											
						 if (value == null)
						 {
						 	RemovedStatoAttualeCO = _statoAttualeCO;
						 }
						 else
						 {
						 	value.ParentEntity = this;
						 }
						
						_statoAttualeCO = value;

						// Attaching a state replaces Mg66Guid as well, under the same
						// last-attached-wins rule as the other single children.
						if (value != null) Mg66Guid = (System.Guid)StatoAttualeCO.GetPropertyValue("Guid");
					
						// Same local-copy pattern. The state event fires before OnPropertyChanged.
						var handler = OnStatoAttualePropertyChanged;
						if (handler != null) handler(this, new StatoAttualeEventArgs(value));
						OnPropertyChanged("StatoAttualeCO");
					}
				}
		}
		private StatoAttualeCO _statoAttualeCO;
		[DataMember]
		internal StatoAttualeCO RemovedStatoAttualeCO { get; set; }

		#endregion

		#endregion

		#region External

		#region IndicatoreFittizio

		/// <summary>
		/// Classificazioni Articoli Fittizi
		/// </summary>
		[DataMember][MandatoryAttribute]
		[ExternalRelationAttribute]
		public ClassificazioneArticoloFittizioMG IndicatoreFittizio
		{
			get { return _indicatoreFittizio; }
			set
				{
					if (!Object.Equals(value, _indicatoreFittizio))
					{
						OnPropertyChanging("IndicatoreFittizio");
						
						_indicatoreFittizio = value;

						if (value != null)
						{
							// The fictitious-article indicator always mirrors the related
							// classification and falls back to 0 when the relation is cleared. Its
							// setter is private, so only this relation changes it.
							Indfittizio = (byte)IndicatoreFittizio.GetPropertyValue("IndFittizio");
						}
						else
						{
							Indfittizio = (byte)0;
						}
						
						OnPropertyChanged("IndicatoreFittizio");
					}
				}
		}
		private ClassificazioneArticoloFittizioMG _indicatoreFittizio;

		#endregion

		#region CodIvaCO

		/// <summary>
		/// Codice fiscale dell'articolo.
		/// </summary>
		[DataMember][MandatoryAttribute]
		[ExternalRelationAttribute]
		public CodIvaCO CodIvaCO
		{
			get { return _codIvaCO; }
			set
				{
					if (!Object.Equals(value, _codIvaCO))
					{
						OnPropertyChanging("CodIvaCO");
						
						_codIvaCO = value;

						if (value != null)
						{
							// The VAT code column mirrors CodIvaCO and becomes null when the
							// relation is cleared, even though both are mandatory. Only this
							// setter writes it.
							AlivaCg28 = (string)CodIvaCO.GetPropertyValue("CodiceIva");
						}
						else
						{
							AlivaCg28 = null;
						}
						
						OnPropertyChanged("CodIvaCO");
					}
				}
		}
		private CodIvaCO _codIvaCO;

		#endregion

		#region CodIvaCOCompensativa

		/// <summary>
		/// Aliquota IVA Compensativa.
		/// </summary>
		[DataMember]
		[ExternalRelationAttribute]
		public CodIvaCO CodIvaCOCompensativa
		{
			get { return _codIvaCOCompensativa; }
			set
				{
					if (!Object.Equals(value, _codIvaCOCompensativa))
					{
						OnPropertyChanging("CodIvaCOCompensativa");
						
						_codIvaCOCompensativa = value;

						if (value != null)
						{
							// The compensating VAT code column mirrors CodIvaCOCompensativa and is
							// cleared to null with it.
							AlivacompCg28 = (string)CodIvaCOCompensativa.GetPropertyValue("CodiceIva");
						}
						else
						{
							AlivacompCg28 = null;
						}
						
						OnPropertyChanged("CodIvaCOCompensativa");
					}
				}
		}
		private CodIvaCO _codIvaCOCompensativa;

		#endregion

		#region CodIvaCORidotta

		/// <summary>
		/// Aliquota IVA Ridotta.
		/// </summary>
		[DataMember]
		[ExternalRelationAttribute]
		public CodIvaCO CodIvaCORidotta
		{
			get { return _codIvaCORidotta; }
			set
				{
					if (!Object.Equals(value, _codIvaCORidotta))
					{
						OnPropertyChanging("CodIvaCORidotta");
						
						_codIvaCORidotta = value;

						if (value != null)
						{
							// The reduced VAT code column mirrors CodIvaCORidotta and is cleared
							// to null with it.
							AlivaridCg28 = (string)CodIvaCORidotta.GetPropertyValue("CodiceIva");
						}
						else
						{
							AlivaridCg28 = null;
						}
						
						OnPropertyChanged("CodIvaCORidotta");
					}
				}
		}
		private CodIvaCO _codIvaCORidotta;

		#endregion

		#region FamigliaMG

		/// <summary>
		/// Famiglia merceologica.
		/// </summary>
		[DataMember]
		[ExternalRelationAttribute]
		public FamigliaMG FamigliaMG
		{
			get { return _famigliaMG; }
			set
				{
					if (!Object.Equals(value, _famigliaMG))
					{
						OnPropertyChanging("FamigliaMG");
						
						_famigliaMG = value;

						if (value != null)
						{
							// FamMg53 is written by four setters: FamigliaMG, GruppoArticoliMG,
							// SottoFamigliaMG and SottoGruppoArticoliMG. The last assignment wins,
							// except where a PostSet restores it. This setter has no restore step,
							// so it always writes the family code.
							FamMg53 = (string)FamigliaMG.GetPropertyValue("CodFam");
						}
						else
						{
							FamMg53 = null;
						}
						
						OnPropertyChanged("FamigliaMG");
					}
				}
		}
		private FamigliaMG _famigliaMG;

		#endregion

		#region GruppoArticoliMG

		/// <summary>
		/// Gruppo merceologico dell'articolo.
		/// </summary>
		[DataMember]
		[ExternalRelationAttribute]
		public GruppoArticoliMG GruppoArticoliMG
		{
			get { return _gruppoArticoliMG; }
			set
				{
					if (!Object.Equals(value, _gruppoArticoliMG))
					{
						OnPropertyChanging("GruppoArticoliMG");
						// PreSet must run before the codes are overwritten and PostSet after.
						// Moving either one would save or restore values that were already
						// replaced.
						PreSet_GruppoArticoliMG(ref value);
						
						_gruppoArticoliMG = value;

						if (value != null)
						{
							FamMg53 = (string)GruppoArticoliMG.GetPropertyValue("CodFamMg53");
							GruppoMg55 = (string)GruppoArticoliMG.GetPropertyValue("CodGruppo");
							SfamMg54 = (string)GruppoArticoliMG.GetPropertyValue("CodSfamMg54");
						}
						else
						{
							FamMg53 = null;
							GruppoMg55 = null;
							SfamMg54 = null;
						}
						
						PostSet_GruppoArticoliMG(value);
						OnPropertyChanged("GruppoArticoliMG");
					}
				}
		}
		private GruppoArticoliMG _gruppoArticoliMG;

		#endregion

		#region GruppoStatistico1MG

		/// <summary>
		/// Gruppo statistico 1 per articolo.
		/// </summary>
		[DataMember]
		[ExternalRelationAttribute]
		public GruppoStatistico1MG GruppoStatistico1MG
		{
			get { return _gruppoStatistico1MG; }
			set
				{
					if (!Object.Equals(value, _gruppoStatistico1MG))
					{
						OnPropertyChanging("GruppoStatistico1MG");
						
						_gruppoStatistico1MG = value;

						if (value != null)
						{
							Grustat1Mg74 = (string)GruppoStatistico1MG.GetPropertyValue("CodGrustat1");
						}
						else
						{
							Grustat1Mg74 = null;
						}
						
						OnPropertyChanged("GruppoStatistico1MG");
					}
				}
		}
		private GruppoStatistico1MG _gruppoStatistico1MG;

		#endregion

		#region GruppoStatistico2MG

		/// <summary>
		/// Gruppo statistico 2 per articolo.
		/// </summary>
		[DataMember]
		[ExternalRelationAttribute]
		public GruppoStatistico2MG GruppoStatistico2MG
		{
			get { return _gruppoStatistico2MG; }
			set
				{
					if (!Object.Equals(value, _gruppoStatistico2MG))
					{
						OnPropertyChanging("GruppoStatistico2MG");
						
						_gruppoStatistico2MG = value;

						if (value != null)
						{
							Grustat2Mg75 = (string)GruppoStatistico2MG.GetPropertyValue("CodGrustat2");
						}
						else
						{
							Grustat2Mg75 = null;
						}
						
						OnPropertyChanged("GruppoStatistico2MG");
					}
				}
		}
		private GruppoStatistico2MG _gruppoStatistico2MG;

		#endregion

		#region GruppoStatistico3MG

		/// <summary>
		/// Gruppo statistico 3 per articolo.
		/// </summary>
		[DataMember]
		[ExternalRelationAttribute]
		public GruppoStatistico3MG GruppoStatistico3MG
		{
			get { return _gruppoStatistico3MG; }
			set
				{
					if (!Object.Equals(value, _gruppoStatistico3MG))
					{
						OnPropertyChanging("GruppoStatistico3MG");
						
						_gruppoStatistico3MG = value;

						if (value != null)
						{
							Grustat3Mg76 = (string)GruppoStatistico3MG.GetPropertyValue("CodGrustat3");
						}
						else
						{
							Grustat3Mg76 = null;
						}
						
						OnPropertyChanged("GruppoStatistico3MG");
					}
				}
		}
		private GruppoStatistico3MG _gruppoStatistico3MG;

		#endregion

		#region GruppoStatistico4MG

		/// <summary>
		/// Gruppo statistico 4 per articolo.
		/// </summary>
		[DataMember]
		[ExternalRelationAttribute]
		public GruppoStatistico4MG GruppoStatistico4MG
		{
			get { return _gruppoStatistico4MG; }
			set
				{
					if (!Object.Equals(value, _gruppoStatistico4MG))
					{
						OnPropertyChanging("GruppoStatistico4MG");
						
						_gruppoStatistico4MG = value;

						if (value != null)
						{
							Grustat4Mg77 = (string)GruppoStatistico4MG.GetPropertyValue("CodGrustat4");
						}
						else
						{
							Grustat4Mg77 = null;
						}
						
						OnPropertyChanged("GruppoStatistico4MG");
					}
				}
		}
		private GruppoStatistico4MG _gruppoStatistico4MG;

		#endregion

		#region MarcaMG

		/// <summary>
		/// Marca dell'articolo.
		/// </summary>
		[DataMember]
		[ExternalRelationAttribute]
		public MarcaMG MarcaMG
		{
			get { return _marcaMG; }
			set
				{
					if (!Object.Equals(value, _marcaMG))
					{
						OnPropertyChanging("MarcaMG");
						
						_marcaMG = value;

						if (value != null)
						{
							MarcaMg64 = (string)MarcaMG.GetPropertyValue("CodMarca");
						}
						else
						{
							MarcaMg64 = null;
						}
						
						OnPropertyChanged("MarcaMG");
					}
				}
		}
		private MarcaMG _marcaMG;

		#endregion

		#region SottoFamigliaMG

		/// <summary>
		/// Sottofamiglia merceologica.
		/// </summary>
		[DataMember]
		[ExternalRelationAttribute]
		public SottoFamigliaMG SottoFamigliaMG
		{
			get { return _sottoFamigliaMG; }
			set
				{
					if (!Object.Equals(value, _sottoFamigliaMG))
					{
						OnPropertyChanging("SottoFamigliaMG");
						PreSet_SottoFamigliaMG(ref value);
						
						_sottoFamigliaMG = value;

						if (value != null)
						{
							FamMg53 = (string)SottoFamigliaMG.GetPropertyValue("CodFamMg53");
							SfamMg54 = (string)SottoFamigliaMG.GetPropertyValue("CodSfam");
						}
						else
						{
							FamMg53 = null;
							SfamMg54 = null;
						}
						
						PostSet_SottoFamigliaMG(value);
						OnPropertyChanged("SottoFamigliaMG");
					}
				}
		}
		private SottoFamigliaMG _sottoFamigliaMG;

		#endregion

		#region SottoGruppoArticoliMG

		/// <summary>
		/// Sottogruppo merceologico dell'articolo.
		/// </summary>
		[DataMember]
		[ExternalRelationAttribute]
		public SottoGruppoArticoliMG SottoGruppoArticoliMG
		{
			get { return _sottoGruppoArticoliMG; }
			set
				{
					if (!Object.Equals(value, _sottoGruppoArticoliMG))
					{
						OnPropertyChanging("SottoGruppoArticoliMG");
						// Same order rule as for the group: save first, copy the codes, restore
						// last.
						PreSet_SottoGruppoArticoliMG(ref value);
						
						_sottoGruppoArticoliMG = value;

						if (value != null)
						{
							FamMg53 = (string)SottoGruppoArticoliMG.GetPropertyValue("CodFamMg53");
							GruppoMg55 = (string)SottoGruppoArticoliMG.GetPropertyValue("CodGruppoMg55");
							SfamMg54 = (string)SottoGruppoArticoliMG.GetPropertyValue("CodSfamMg54");
							SgruppoMg56 = (string)SottoGruppoArticoliMG.GetPropertyValue("CodSgruppo");
						}
						else
						{
							FamMg53 = null;
							GruppoMg55 = null;
							SfamMg54 = null;
							SgruppoMg56 = null;
						}
						
						PostSet_SottoGruppoArticoliMG(value);
						OnPropertyChanged("SottoGruppoArticoliMG");
					}
				}
		}
		private SottoGruppoArticoliMG _sottoGruppoArticoliMG;

		#endregion

		#region StatoArticoloMG

		/// <summary>
		/// Stati Articoli
		/// </summary>
		[DataMember][MandatoryAttribute]
		[ExternalRelationAttribute]
		public StatoArticoloMG StatoArticoloMG
		{
			get { return _statoArticoloMG; }
			set
				{
					if (!Object.Equals(value, _statoArticoloMG))
					{
						OnPropertyChanging("StatoArticoloMG");
						
						_statoArticoloMG = value;

						if (value != null)
						{
							// The status column mirrors StatoArticoloMG's IndStato as a decimal
							// and falls back to 0 when the relation is cleared.
							IndstatoMg6w = (decimal)StatoArticoloMG.GetPropertyValue("IndStato");
						}
						else
						{
							IndstatoMg6w = (decimal)0;
						}
						
						OnPropertyChanged("StatoArticoloMG");
					}
				}
		}
		private StatoArticoloMG _statoArticoloMG;

		#endregion

		#endregion

		#region Normal

		#region Mg66Guid

		/// <summary>
		/// Guid di AttributiEstesi
		/// </summary>
		[DataMember][MandatoryAttribute]
		public Guid Mg66Guid
		{
			get { return _mg66Guid; }
			set
				{
					if (!Object.Equals(value, _mg66Guid))
					{
						OnPropertyChanging("Mg66Guid");
						
						_mg66Guid = value;

						OnPropertyChanged("Mg66Guid");
					}
				}
		}
		private Guid _mg66Guid;

		#endregion

		#region AlivaCg28

		/// <summary>
		/// Codice fiscale dell'articolo.
		/// </summary>
		[DataMember]
		[MaxTextLengthAttribute(4)]
		[MandatoryAttribute]
		[UpperCase]
		internal string AlivaCg28
		{
			get { return _alivaCg28; }
			private set
				{
					if (!Object.Equals(value, _alivaCg28))
					{
						OnPropertyChanging("AlivaCg28");
						
						_alivaCg28 = value;

						OnPropertyChanged("AlivaCg28");
					}
				}
		}
		private string _alivaCg28;

		#endregion

		#region AlivacompCg28

		/// <summary>
		/// Aliquota IVA Compensativa.
		/// </summary>
		[DataMember]
		[MaxTextLengthAttribute(4)]
		[UpperCase]
		internal string AlivacompCg28
		{
			get { return _alivacompCg28; }
			private set
				{
					if (!Object.Equals(value, _alivacompCg28))
					{
						OnPropertyChanging("AlivacompCg28");
						
						_alivacompCg28 = value;

						OnPropertyChanged("AlivacompCg28");
					}
				}
		}
		private string _alivacompCg28;

		#endregion

		#region AlivaridCg28

		/// <summary>
		/// Aliquota IVA Ridotta.
		/// </summary>
		[DataMember]
		[MaxTextLengthAttribute(4)]
		internal string AlivaridCg28
		{
			get { return _alivaridCg28; }
			private set
				{
					if (!Object.Equals(value, _alivaridCg28))
					{
						OnPropertyChanging("AlivaridCg28");
						
						_alivaridCg28 = value;

						OnPropertyChanged("AlivaridCg28");
					}
				}
		}
		private string _alivaridCg28;

		#endregion

		#region BaseMg0c

		/// <summary>
		/// Codice di raggruppamento DM 3.
		/// </summary>
		[DataMember]
		[MaxTextLengthAttribute(12)]
		[UpperCase]
		public string BaseMg0c
		{
			get { return _baseMg0c; }
			set
				{
					if (!Object.Equals(value, _baseMg0c))
					{
						OnPropertyChanging("BaseMg0c");
						
						_baseMg0c = value;

						OnPropertyChanged("BaseMg0c");
					}
				}
		}
		private string _baseMg0c;

		#endregion

		#region ClascMg63

		/// <summary>
		/// Classe ABC.
		/// </summary>
		[DataMember]
		[MaxTextLengthAttribute(3)]
		[UpperCase]
		public string ClascMg63
		{
			get { return _clascMg63; }
			set
				{
					if (!Object.Equals(value, _clascMg63))
					{
						OnPropertyChanging("ClascMg63");
						
						_clascMg63 = value;

						OnPropertyChanged("ClascMg63");
					}
				}
		}
		private string _clascMg63;

		#endregion

		#region CmeacqesCg24

		/// <summary>
		/// Conto corrispondente in acquisti
		/// </summary>
		[DataMember]
		[MaxTextLengthAttribute(10)]
		public string CmeacqesCg24
		{
			get { return _cmeacqesCg24; }
			set
				{
					if (!Object.Equals(value, _cmeacqesCg24))
					{
						OnPropertyChanging("CmeacqesCg24");
						
						_cmeacqesCg24 = value;

						OnPropertyChanged("CmeacqesCg24");
					}
				}
		}
		private string _cmeacqesCg24;

		#endregion

		#region CmeacqitCg24

		/// <summary>
		/// Conto corrispondente in acquisti.
		/// </summary>
		[DataMember]
		[MaxTextLengthAttribute(10)]
		public string CmeacqitCg24
		{
			get { return _cmeacqitCg24; }
			set
				{
					if (!Object.Equals(value, _cmeacqitCg24))
					{
						OnPropertyChanging("CmeacqitCg24");
						
						_cmeacqitCg24 = value;

						OnPropertyChanged("CmeacqitCg24");
					}
				}
		}
		private string _cmeacqitCg24;

		#endregion

		#region CmevenesCg24

		/// <summary>
		/// Conto corrispondente in vendite
		/// </summary>
		[DataMember]
		[MaxTextLengthAttribute(10)]
		public string CmevenesCg24
		{
			get { return _cmevenesCg24; }
			set
				{
					if (!Object.Equals(value, _cmevenesCg24))
					{
						OnPropertyChanging("CmevenesCg24");
						
						_cmevenesCg24 = value;

						OnPropertyChanged("CmevenesCg24");
					}
				}
		}
		private string _cmevenesCg24;

		#endregion

		#region CmevenitCg24

		/// <summary>
		/// Conto corrispondente in vendite.
		/// </summary>
		[DataMember]
		[MaxTextLengthAttribute(10)]
		public string CmevenitCg24
		{
			get { return _cmevenitCg24; }
			set
				{
					if (!Object.Equals(value, _cmevenitCg24))
					{
						OnPropertyChanging("CmevenitCg24");
						
						_cmevenitCg24 = value;

						OnPropertyChanged("CmevenitCg24");
					}
				}
		}
		private string _cmevenitCg24;

		#endregion

		#region Codabcacq

		/// <summary>
		/// Classe ABC acquisi.
		/// </summary>
		[DataMember]
		[MaxTextLengthAttribute(1)]
		public string Codabcacq
		{
			get { return _codabcacq; }
			set
				{
					if (!Object.Equals(value, _codabcacq))
					{
						OnPropertyChanging("Codabcacq");
						
						_codabcacq = value;

						OnPropertyChanged("Codabcacq");
					}
				}
		}
		private string _codabcacq;

		#endregion

		#region Codabcprod

		/// <summary>
		/// Classe ABC produzione.
		/// </summary>
		[DataMember]
		[MaxTextLengthAttribute(1)]
		public string Codabcprod
		{
			get { return _codabcprod; }
			set
				{
					if (!Object.Equals(value, _codabcprod))
					{
						OnPropertyChanging("Codabcprod");
						
						_codabcprod = value;

						OnPropertyChanged("Codabcprod");
					}
				}
		}
		private string _codabcprod;

		#endregion

		#region Codabcriman

		/// <summary>
		/// Classe ABC riordino automatico.
		/// </summary>
		[DataMember]
		[MaxTextLengthAttribute(1)]
		public string Codabcriman
		{
			get { return _codabcriman; }
			set
				{
					if (!Object.Equals(value, _codabcriman))
					{
						OnPropertyChanging("Codabcriman");
						
						_codabcriman = value;

						OnPropertyChanged("Codabcriman");
					}
				}
		}
		private string _codabcriman;

		#endregion

		#region Codabcvend

		/// <summary>
		/// Classe ABC vendite.
		/// </summary>
		[DataMember]
		[MaxTextLengthAttribute(1)]
		public string Codabcvend
		{
			get { return _codabcvend; }
			set
				{
					if (!Object.Equals(value, _codabcvend))
					{
						OnPropertyChanging("Codabcvend");
						
						_codabcvend = value;

						OnPropertyChanged("Codabcvend");
					}
				}
		}
		private string _codabcvend;

		#endregion

		#region Codcat1Mga2

		/// <summary>
		/// Codici categoria uno per codice crescente.
		/// </summary>
		[DataMember]
		[MaxTextLengthAttribute(4)]
		[UpperCase]
		public string Codcat1Mga2
		{
			get { return _codcat1Mga2; }
			set
				{
					if (!Object.Equals(value, _codcat1Mga2))
					{
						OnPropertyChanging("Codcat1Mga2");
						
						_codcat1Mga2 = value;

						OnPropertyChanged("Codcat1Mga2");
					}
				}
		}
		private string _codcat1Mga2;

		#endregion

		#region Codcat2Mga2

		/// <summary>
		/// Codici categoria uno per gruppo misto.
		/// </summary>
		[DataMember]
		[MaxTextLengthAttribute(4)]
		[UpperCase]
		public string Codcat2Mga2
		{
			get { return _codcat2Mga2; }
			set
				{
					if (!Object.Equals(value, _codcat2Mga2))
					{
						OnPropertyChanging("Codcat2Mga2");
						
						_codcat2Mga2 = value;

						OnPropertyChanged("Codcat2Mga2");
					}
				}
		}
		private string _codcat2Mga2;

		#endregion

		#region Codcheckgiac

		/// <summary>
		/// Codice check giacenza
		/// </summary>
		[DataMember]
		[MaxTextLengthAttribute(3)]
		public string Codcheckgiac
		{
			get { return _codcheckgiac; }
			set
				{
					if (!Object.Equals(value, _codcheckgiac))
					{
						OnPropertyChanging("Codcheckgiac");
						
						_codcheckgiac = value;

						OnPropertyChanged("Codcheckgiac");
					}
				}
		}
		private string _codcheckgiac;

		#endregion

		#region Codinterno

		/// <summary>
		/// Codice articolo del cliente effettivo.
		/// </summary>
		[DataMember]
		[MaxTextLengthAttribute(25)]
		[UpperCase]
		public string Codinterno
		{
			get { return _codinterno; }
			set
				{
					if (!Object.Equals(value, _codinterno))
					{
						OnPropertyChanging("Codinterno");
						
						_codinterno = value;

						OnPropertyChanged("Codinterno");
					}
				}
		}
		private string _codinterno;

		#endregion

		#region CodprovmultPa15

		/// <summary>
		/// Codice provenienza multipla.
		/// </summary>
		[DataMember]
		[MaxTextLengthAttribute(14)]
		[UpperCase]
		public string CodprovmultPa15
		{
			get { return _codprovmultPa15; }
			set
				{
					if (!Object.Equals(value, _codprovmultPa15))
					{
						OnPropertyChanging("CodprovmultPa15");
						
						_codprovmultPa15 = value;

						OnPropertyChanged("CodprovmultPa15");
					}
				}
		}
		private string _codprovmultPa15;

		#endregion

		#region Codregola

		/// <summary>
		/// Codice regole calcolo variante fittizio.
		/// </summary>
		[DataMember]
		[MaxTextLengthAttribute(10)]
		public string Codregola
		{
			get { return _codregola; }
			set
				{
					if (!Object.Equals(value, _codregola))
					{
						OnPropertyChanging("Codregola");
						
						_codregola = value;

						OnPropertyChanged("Codregola");
					}
				}
		}
		private string _codregola;

		#endregion

		#region Codspacq

		/// <summary>
		/// Codice spedizione di acquisto.
		/// </summary>
		[DataMember]
		[MaxTextLengthAttribute(3)]
		[UpperCase]
		public string Codspacq
		{
			get { return _codspacq; }
			set
				{
					if (!Object.Equals(value, _codspacq))
					{
						OnPropertyChanging("Codspacq");
						
						_codspacq = value;

						OnPropertyChanged("Codspacq");
					}
				}
		}
		private string _codspacq;

		#endregion

		#region Codspven

		/// <summary>
		/// Codice spedizione di vendita.
		/// </summary>
		[DataMember]
		[MaxTextLengthAttribute(3)]
		[UpperCase]
		public string Codspven
		{
			get { return _codspven; }
			set
				{
					if (!Object.Equals(value, _codspven))
					{
						OnPropertyChanging("Codspven");
						
						_codspven = value;

						OnPropertyChanged("Codspven");
					}
				}
		}
		private string _codspven;

		#endregion

		#region Codtabprov

		/// <summary>
		/// Codice provvigione.
		/// </summary>
		[DataMember]
		[WellFormedNumberAttribute(2, 0)]
		public decimal? Codtabprov
		{
			get { return _codtabprov; }
			set
				{
					if (!Object.Equals(value, _codtabprov))
					{
						OnPropertyChanging("Codtabprov");
						
						_codtabprov = value;

						OnPropertyChanged("Codtabprov");
					}
				}
		}
		private decimal? _codtabprov;

		#endregion

		#region CreacqesCg24

		/// <summary>
		/// Contropartita acquisti collegata.
		/// </summary>
		[DataMember]
		[MaxTextLengthAttribute(10)]
		public string CreacqesCg24
		{
			get { return _creacqesCg24; }
			set
				{
					if (!Object.Equals(value, _creacqesCg24))
					{
						OnPropertyChanging("CreacqesCg24");
						
						_creacqesCg24 = value;

						OnPropertyChanged("CreacqesCg24");
					}
				}
		}
		private string _creacqesCg24;

		#endregion

		#region CreacqitCg24

		/// <summary>
		/// Contropartita acquisti collegata.
		/// </summary>
		[DataMember]
		[MaxTextLengthAttribute(10)]
		public string CreacqitCg24
		{
			get { return _creacqitCg24; }
			set
				{
					if (!Object.Equals(value, _creacqitCg24))
					{
						OnPropertyChanging("CreacqitCg24");
						
						_creacqitCg24 = value;

						OnPropertyChanged("CreacqitCg24");
					}
				}
		}
		private string _creacqitCg24;

		#endregion

		#region CrevenesCg24

		/// <summary>
		/// Contropartita vendite collegata.
		/// </summary>
		[DataMember]
		[MaxTextLengthAttribute(10)]
		public string CrevenesCg24
		{
			get { return _crevenesCg24; }
			set
				{
					if (!Object.Equals(value, _crevenesCg24))
					{
						OnPropertyChanging("CrevenesCg24");
						
						_crevenesCg24 = value;

						OnPropertyChanged("CrevenesCg24");
					}
				}
		}
		private string _crevenesCg24;

		#endregion

		#region CrevenitCg24

		/// <summary>
		/// Contropartita vendite collegata.
		/// </summary>
		[DataMember]
		[MaxTextLengthAttribute(10)]
		public string CrevenitCg24
		{
			get { return _crevenitCg24; }
			set
				{
					if (!Object.Equals(value, _crevenitCg24))
					{
						OnPropertyChanging("CrevenitCg24");
						
						_crevenitCg24 = value;

						OnPropertyChanged("CrevenitCg24");
					}
				}
		}
		private string _crevenitCg24;

		#endregion

		#region CurrentDescription

		/// <summary>
		/// Descrizione.
		/// </summary>
		[DataMember]
		[MaxTextLengthAttribute(72)]
		public string CurrentDescription
		{
			get
			{
				// Each read replaces the backing field with the text of the row for the current
				// culture. The getter therefore returns that row's text, not the last value
				// assigned.
				PreGet_CurrentDescription(ref _currentDescription);
				
				return _currentDescription;
			}
				internal set
				{
					if (!Object.Equals(value, _currentDescription))
					{
						OnPropertyChanging("CurrentDescription");
						
						// The backing field is set before PostSet. The setter's equality check
						// compares against whatever the last read or write left there.
						_currentDescription = value;

						PostSet_CurrentDescription(value);
						OnPropertyChanged("CurrentDescription");
					}
				}
		}
		private string _currentDescription;

		#endregion

		#region Ditta

		/// <summary>
		/// Ditta di appartenenza dell'articolo.
		/// </summary>
		[DataMember]
		[MandatoryAttribute]
		[WellFormedNumberAttribute(5, 0)]
		public decimal Ditta
		{
			get { return _ditta; }
			internal set
				{
					if (!Object.Equals(value, _ditta))
					{
						OnPropertyChanging("Ditta");
						
						_ditta = value;

						OnPropertyChanged("Ditta");
					}
				}
		}
		private decimal _ditta;

		#endregion

		#region Divprez

		/// <summary>
		/// Divisa di acquisto.
		/// </summary>
		[DataMember]
		[MandatoryAttribute]
		[WellFormedNumberAttribute(11, 0)]
		public decimal Divprez
		{
			get { return _divprez; }
			set
				{
					if (!Object.Equals(value, _divprez))
					{
						OnPropertyChanging("Divprez");
						
						_divprez = value;

						OnPropertyChanged("Divprez");
					}
				}
		}
		private decimal _divprez;

		#endregion

		#region Dtcreaz

		/// <summary>
		/// Data creazione.
		/// </summary>
		[DataMember]
		[MandatoryAttribute]
		public DateTime Dtcreaz
		{
			get { return _dtcreaz; }
			set
				{
					if (!Object.Equals(value, _dtcreaz))
					{
						OnPropertyChanging("Dtcreaz");
						
						_dtcreaz = value;

						OnPropertyChanged("Dtcreaz");
					}
				}
		}
		private DateTime _dtcreaz;

		#endregion

		#region Dtdismisart

		/// <summary>
		/// Data dismissione articolo.
		/// </summary>
		[DataMember]
		public DateTime? Dtdismisart
		{
			get { return _dtdismisart; }
			set
				{
					if (!Object.Equals(value, _dtdismisart))
					{
						OnPropertyChanging("Dtdismisart");
						
						_dtdismisart = value;

						OnPropertyChanged("Dtdismisart");
					}
				}
		}
		private DateTime? _dtdismisart;

		#endregion

		#region Dtultagganag

		/// <summary>
		/// Data ultimo BDE eseguito.
		/// </summary>
		[DataMember]
		[MandatoryAttribute]
		public DateTime Dtultagganag
		{
			get { return _dtultagganag; }
			set
				{
					if (!Object.Equals(value, _dtultagganag))
					{
						OnPropertyChanging("Dtultagganag");
						
						_dtultagganag = value;

						OnPropertyChanged("Dtultagganag");
					}
				}
		}
		private DateTime _dtultagganag;

		#endregion

		#region Esclst1Mg82

		/// <summary>
		/// Elenco esclusione sconti 1.
		/// </summary>
		[DataMember]
		[MaxTextLengthAttribute(2)]
		[UpperCase]
		public string Esclst1Mg82
		{
			get { return _esclst1Mg82; }
			set
				{
					if (!Object.Equals(value, _esclst1Mg82))
					{
						OnPropertyChanging("Esclst1Mg82");
						
						_esclst1Mg82 = value;

						OnPropertyChanged("Esclst1Mg82");
					}
				}
		}
		private string _esclst1Mg82;

		#endregion

		#region Esclst2Mg82

		/// <summary>
		/// Elenco esclusione sconti 2.
		/// </summary>
		[DataMember]
		[MaxTextLengthAttribute(2)]
		[UpperCase]
		public string Esclst2Mg82
		{
			get { return _esclst2Mg82; }
			set
				{
					if (!Object.Equals(value, _esclst2Mg82))
					{
						OnPropertyChanging("Esclst2Mg82");
						
						_esclst2Mg82 = value;

						OnPropertyChanged("Esclst2Mg82");
					}
				}
		}
		private string _esclst2Mg82;

		#endregion

		#region Esclst3Mg82

		/// <summary>
		/// Elenco esclusione sconti 3.
		/// </summary>
		[DataMember]
		[MaxTextLengthAttribute(2)]
		[UpperCase]
		public string Esclst3Mg82
		{
			get { return _esclst3Mg82; }
			set
				{
					if (!Object.Equals(value, _esclst3Mg82))
					{
						OnPropertyChanging("Esclst3Mg82");
						
						_esclst3Mg82 = value;

						OnPropertyChanged("Esclst3Mg82");
					}
				}
		}
		private string _esclst3Mg82;

		#endregion

		#region Esclst4Mg82

		/// <summary>
		/// Elenco esclusione sconti 4.
		/// </summary>
		[DataMember]
		[MaxTextLengthAttribute(2)]
		[UpperCase]
		public string Esclst4Mg82
		{
			get { return _esclst4Mg82; }
			set
				{
					if (!Object.Equals(value, _esclst4Mg82))
					{
						OnPropertyChanging("Esclst4Mg82");
						
						_esclst4Mg82 = value;

						OnPropertyChanged("Esclst4Mg82");
					}
				}
		}
		private string _esclst4Mg82;

		#endregion

		#region FamMg53

		/// <summary>
		/// Codice famiglia merceologica articoli.
		/// </summary>
		[DataMember]
		[MaxTextLengthAttribute(4)]
		[UpperCase]
		internal string FamMg53
		{
			get { return _famMg53; }
			private set
				{
					if (!Object.Equals(value, _famMg53))
					{
						OnPropertyChanging("FamMg53");
						
						_famMg53 = value;

						OnPropertyChanged("FamMg53");
					}
				}
		}
		private string _famMg53;

		#endregion

		#region Fattconv

		/// <summary>
		/// Fattore di conversione.
		/// </summary>
		[DataMember]
		[WellFormedNumberAttribute(9, 5)]
		public decimal? Fattconv
		{
			get { return _fattconv; }
			set
				{
					if (!Object.Equals(value, _fattconv))
					{
						OnPropertyChanging("Fattconv");
						
						_fattconv = value;

						OnPropertyChanged("Fattconv");
					}
				}
		}
		private decimal? _fattconv;

		#endregion

		#region FlgAlter

		/// <summary>
		/// Articoli alternativi decongelati (1=Sì, 0=No).
		/// </summary>
		[DataMember]
		[MandatoryAttribute]
		public byte FlgAlter
		{
			get { return _flgAlter; }
			set
				{
					if (!Object.Equals(value, _flgAlter))
					{
						OnPropertyChanging("FlgAlter");
						
						_flgAlter = value;

						OnPropertyChanged("FlgAlter");
					}
				}
		}
		private byte _flgAlter;

		#endregion

		#region FlgArrprz

		/// <summary>
		/// Arrotondamento prezzo (1=Sì, 0=No).
		/// </summary>
		[DataMember]
		[MandatoryAttribute]
		[WellFormedNumberAttribute(1, 0)]
		public decimal FlgArrprz
		{
			get { return _flgArrprz; }
			set
				{
					if (!Object.Equals(value, _flgArrprz))
					{
						OnPropertyChanging("FlgArrprz");
						
						_flgArrprz = value;

						OnPropertyChanged("FlgArrprz");
					}
				}
		}
		private decimal _flgArrprz;

		#endregion

		#region FlgArtcli

		/// <summary>
		/// Flag articolo anche di vendita
		/// </summary>
		[DataMember]
		[MandatoryAttribute]
		public byte FlgArtcli
		{
			get { return _flgArtcli; }
			set
				{
					if (!Object.Equals(value, _flgArtcli))
					{
						OnPropertyChanging("FlgArtcli");
						
						_flgArtcli = value;

						OnPropertyChanged("FlgArtcli");
					}
				}
		}
		private byte _flgArtcli;

		#endregion

		#region FlgArtesaur

		/// <summary>
		/// Articolo esaurito (1=Sì, 0=No).
		/// </summary>
		[DataMember]
		[MandatoryAttribute]
		public byte FlgArtesaur
		{
			get { return _flgArtesaur; }
			set
				{
					if (!Object.Equals(value, _flgArtesaur))
					{
						OnPropertyChanging("FlgArtesaur");
						
						_flgArtesaur = value;

						OnPropertyChanged("FlgArtesaur");
					}
				}
		}
		private byte _flgArtesaur;

		#endregion

		#region FlgArtfor

		/// <summary>
		/// Articolo anche di acquisto (1=Sì, 0=No).
		/// </summary>
		[DataMember]
		[MandatoryAttribute]
		public byte FlgArtfor
		{
			get { return _flgArtfor; }
			set
				{
					if (!Object.Equals(value, _flgArtfor))
					{
						OnPropertyChanging("FlgArtfor");
						
						_flgArtfor = value;

						OnPropertyChanged("FlgArtfor");
					}
				}
		}
		private byte _flgArtfor;

		#endregion

		#region FlgArtprzero

		/// <summary>
		/// Permetti vendita con prezzo zero (1=Sì; 0=No).
		/// </summary>
		[DataMember]
		[MandatoryAttribute]
		public byte FlgArtprzero
		{
			get { return _flgArtprzero; }
			set
				{
					if (!Object.Equals(value, _flgArtprzero))
					{
						OnPropertyChanging("FlgArtprzero");
						
						_flgArtprzero = value;

						OnPropertyChanged("FlgArtprzero");
					}
				}
		}
		private byte _flgArtprzero;

		#endregion

		#region FlgBasevar

		/// <summary>
		/// Articolo base di variante (1=Sì; 0=No).
		/// </summary>
		[DataMember]
		[MandatoryAttribute]
		public byte FlgBasevar
		{
			get { return _flgBasevar; }
			set
				{
					if (!Object.Equals(value, _flgBasevar))
					{
						OnPropertyChanging("FlgBasevar");
						
						_flgBasevar = value;

						OnPropertyChanged("FlgBasevar");
					}
				}
		}
		private byte _flgBasevar;

		#endregion

		#region FlgCalopeso

		/// <summary>
		/// Optato per il peso alternativo (1=Sì, 0=No).
		/// </summary>
		[DataMember]
		[MandatoryAttribute]
		public byte FlgCalopeso
		{
			get { return _flgCalopeso; }
			set
				{
					if (!Object.Equals(value, _flgCalopeso))
					{
						OnPropertyChanging("FlgCalopeso");
						
						_flgCalopeso = value;

						OnPropertyChanged("FlgCalopeso");
					}
				}
		}
		private byte _flgCalopeso;

		#endregion

		#region FlgCamart

		/// <summary>
		/// Flag variazione Articolo bloccata.
		/// </summary>
		[DataMember]
		[MandatoryAttribute]
		public byte FlgCamart
		{
			get { return _flgCamart; }
			set
				{
					if (!Object.Equals(value, _flgCamart))
					{
						OnPropertyChanging("FlgCamart");
						
						_flgCamart = value;

						OnPropertyChanged("FlgCamart");
					}
				}
		}
		private byte _flgCamart;

		#endregion

		#region FlgCampgru

		/// <summary>
		/// Variazione prezzi bloccata (1=Sì, 0=No).
		/// </summary>
		[DataMember]
		[MandatoryAttribute]
		public byte FlgCampgru
		{
			get { return _flgCampgru; }
			set
				{
					if (!Object.Equals(value, _flgCampgru))
					{
						OnPropertyChanging("FlgCampgru");
						
						_flgCampgru = value;

						OnPropertyChanged("FlgCampgru");
					}
				}
		}
		private byte _flgCampgru;

		#endregion

		#region FlgConc

		/// <summary>
		/// Articolo concorrenziale (1=Sì; 0=No).
		/// </summary>
		[DataMember]
		[MandatoryAttribute]
		public byte FlgConc
		{
			get { return _flgConc; }
			set
				{
					if (!Object.Equals(value, _flgConc))
					{
						OnPropertyChanging("FlgConc");
						
						_flgConc = value;

						OnPropertyChanged("FlgConc");
					}
				}
		}
		private byte _flgConc;

		#endregion

		#region FlgConfmult

		/// <summary>
		/// Flag confezioni multiple.
		/// </summary>
		[DataMember]
		[MandatoryAttribute]
		public byte FlgConfmult
		{
			get { return _flgConfmult; }
			set
				{
					if (!Object.Equals(value, _flgConfmult))
					{
						OnPropertyChanging("FlgConfmult");
						
						_flgConfmult = value;

						OnPropertyChanged("FlgConfmult");
					}
				}
		}
		private byte _flgConfmult;

		#endregion

		#region FlgContribinteg

		/// <summary>
		/// Contributo integrativo (1=Sì; 0=No).
		/// </summary>
		[DataMember]
		[MandatoryAttribute]
		public byte FlgContribinteg
		{
			get { return _flgContribinteg; }
			set
				{
					if (!Object.Equals(value, _flgContribinteg))
					{
						OnPropertyChanging("FlgContribinteg");
						
						_flgContribinteg = value;

						OnPropertyChanged("FlgContribinteg");
					}
				}
		}
		private byte _flgContribinteg;

		#endregion

		#region FlgContribprev

		/// <summary>
		/// Contributo aggiuntivo invio ITAS.
		/// </summary>
		[DataMember]
		[MandatoryAttribute]
		public byte FlgContribprev
		{
			get { return _flgContribprev; }
			set
				{
					if (!Object.Equals(value, _flgContribprev))
					{
						OnPropertyChanging("FlgContribprev");
						
						_flgContribprev = value;

						OnPropertyChanged("FlgContribprev");
					}
				}
		}
		private byte _flgContribprev;

		#endregion

		#region FlgEsclscpiede

		/// <summary>
		/// Esclude scadenze piede fattura.
		/// </summary>
		[DataMember]
		[MandatoryAttribute]
		public byte FlgEsclscpiede
		{
			get { return _flgEsclscpiede; }
			set
				{
					if (!Object.Equals(value, _flgEsclscpiede))
					{
						OnPropertyChanging("FlgEsclscpiede");
						
						_flgEsclscpiede = value;

						OnPropertyChanged("FlgEsclscpiede");
					}
				}
		}
		private byte _flgEsclscpiede;

		#endregion

		#region FlgExscorm

		/// <summary>
		/// Articolo esclude riordino automatico.
		/// </summary>
		[DataMember]
		[MandatoryAttribute]
		public byte FlgExscorm
		{
			get { return _flgExscorm; }
			set
				{
					if (!Object.Equals(value, _flgExscorm))
					{
						OnPropertyChanging("FlgExscorm");
						
						_flgExscorm = value;

						OnPropertyChanged("FlgExscorm");
					}
				}
		}
		private byte _flgExscorm;

		#endregion

		#region FlgInvpre0

		/// <summary>
		/// Inventario con prezzi pari a 0
		/// </summary>
		[DataMember]
		[MandatoryAttribute]
		public byte FlgInvpre0
		{
			get { return _flgInvpre0; }
			set
				{
					if (!Object.Equals(value, _flgInvpre0))
					{
						OnPropertyChanging("FlgInvpre0");
						
						_flgInvpre0 = value;

						OnPropertyChanged("FlgInvpre0");
					}
				}
		}
		private byte _flgInvpre0;

		#endregion

		#region FlgIvacomp

		/// <summary>
		/// Applicazione aliquota Iva compensativa.
		/// </summary>
		[DataMember]
		[MandatoryAttribute]
		public byte FlgIvacomp
		{
			get { return _flgIvacomp; }
			set
				{
					if (!Object.Equals(value, _flgIvacomp))
					{
						OnPropertyChanging("FlgIvacomp");
						
						_flgIvacomp = value;

						OnPropertyChanged("FlgIvacomp");
					}
				}
		}
		private byte _flgIvacomp;

		#endregion

		#region FlgIvarid

		/// <summary>
		/// Applicazione Iva ridotta.
		/// </summary>
		[DataMember]
		[MandatoryAttribute]
		public byte FlgIvarid
		{
			get { return _flgIvarid; }
			set
				{
					if (!Object.Equals(value, _flgIvarid))
					{
						OnPropertyChanging("FlgIvarid");
						
						_flgIvarid = value;

						OnPropertyChanged("FlgIvarid");
					}
				}
		}
		private byte _flgIvarid;

		#endregion

		#region FlgNoscmag

		/// <summary>
		/// Esclusione articolo dallo Scorporo Magazzini.
		/// </summary>
		[DataMember]
		[MandatoryAttribute]
		public byte FlgNoscmag
		{
			get { return _flgNoscmag; }
			set
				{
					if (!Object.Equals(value, _flgNoscmag))
					{
						OnPropertyChanging("FlgNoscmag");
						
						_flgNoscmag = value;

						OnPropertyChanged("FlgNoscmag");
					}
				}
		}
		private byte _flgNoscmag;

		#endregion

		#region FlgQtaneg

		/// <summary>
		/// Permetti quantità negative.
		/// </summary>
		[DataMember]
		[MandatoryAttribute]
		public byte FlgQtaneg
		{
			get { return _flgQtaneg; }
			set
				{
					if (!Object.Equals(value, _flgQtaneg))
					{
						OnPropertyChanging("FlgQtaneg");
						
						_flgQtaneg = value;

						OnPropertyChanged("FlgQtaneg");
					}
				}
		}
		private byte _flgQtaneg;

		#endregion

		#region FlgQualita

		/// <summary>
		/// Codice di qualità articolo.
		/// </summary>
		[DataMember]
		[MandatoryAttribute]
		public byte FlgQualita
		{
			get { return _flgQualita; }
			set
				{
					if (!Object.Equals(value, _flgQualita))
					{
						OnPropertyChanging("FlgQualita");
						
						_flgQualita = value;

						OnPropertyChanged("FlgQualita");
					}
				}
		}
		private byte _flgQualita;

		#endregion

		#region FlgRicgiac

		/// <summary>
		/// Ricalcolo giacenze.
		/// </summary>
		[DataMember]
		[MandatoryAttribute]
		public byte FlgRicgiac
		{
			get { return _flgRicgiac; }
			set
				{
					if (!Object.Equals(value, _flgRicgiac))
					{
						OnPropertyChanging("FlgRicgiac");
						
						_flgRicgiac = value;

						OnPropertyChanged("FlgRicgiac");
					}
				}
		}
		private byte _flgRicgiac;

		#endregion

		#region FlgRicgiacCosti

		/// <summary>
		/// Ricalcolo giacenze e costi.
		/// </summary>
		[DataMember]
		[MandatoryAttribute]
		public byte FlgRicgiacCosti
		{
			get { return _flgRicgiacCosti; }
			set
				{
					if (!Object.Equals(value, _flgRicgiacCosti))
					{
						OnPropertyChanging("FlgRicgiacCosti");
						
						_flgRicgiacCosti = value;

						OnPropertyChanged("FlgRicgiacCosti");
					}
				}
		}
		private byte _flgRicgiacCosti;

		#endregion

		#region FlgRitacc

		/// <summary>
		/// Contributo Ritenute d'acconto articolo.
		/// </summary>
		[DataMember]
		[MandatoryAttribute]
		public byte FlgRitacc
		{
			get { return _flgRitacc; }
			set
				{
					if (!Object.Equals(value, _flgRitacc))
					{
						OnPropertyChanging("FlgRitacc");
						
						_flgRitacc = value;

						OnPropertyChanged("FlgRitacc");
					}
				}
		}
		private byte _flgRitacc;

		#endregion

		#region FlgRitenas

		/// <summary>
		/// Contributo spese di assistenza.
		/// </summary>
		[DataMember]
		[MandatoryAttribute]
		public byte FlgRitenas
		{
			get { return _flgRitenas; }
			set
				{
					if (!Object.Equals(value, _flgRitenas))
					{
						OnPropertyChanging("FlgRitenas");
						
						_flgRitenas = value;

						OnPropertyChanged("FlgRitenas");
					}
				}
		}
		private byte _flgRitenas;

		#endregion

		#region FlgSoloimpr

		/// <summary>
		/// Articolo solo di riferimento
		/// </summary>
		[DataMember]
		[MandatoryAttribute]
		public byte FlgSoloimpr
		{
			get { return _flgSoloimpr; }
			set
				{
					if (!Object.Equals(value, _flgSoloimpr))
					{
						OnPropertyChanging("FlgSoloimpr");
						
						_flgSoloimpr = value;

						OnPropertyChanged("FlgSoloimpr");
					}
				}
		}
		private byte _flgSoloimpr;

		#endregion

		#region FlgSost

		/// <summary>
		/// Flag articolo alternativo (Predefinito).
		/// </summary>
		[DataMember]
		[MandatoryAttribute]
		public byte FlgSost
		{
			get { return _flgSost; }
			set
				{
					if (!Object.Equals(value, _flgSost))
					{
						OnPropertyChanging("FlgSost");
						
						_flgSost = value;

						OnPropertyChanged("FlgSost");
					}
				}
		}
		private byte _flgSost;

		#endregion

		#region FlgStagion

		/// <summary>
		/// Stagionalità attiva.
		/// </summary>
		[DataMember]
		[MandatoryAttribute]
		public byte FlgStagion
		{
			get { return _flgStagion; }
			set
				{
					if (!Object.Equals(value, _flgStagion))
					{
						OnPropertyChanging("FlgStagion");
						
						_flgStagion = value;

						OnPropertyChanged("FlgStagion");
					}
				}
		}
		private byte _flgStagion;

		#endregion

		#region FlgStgior

		/// <summary>
		/// Stagionalità di tipo giornaliero.
		/// </summary>
		[DataMember]
		[MandatoryAttribute]
		public byte FlgStgior
		{
			get { return _flgStgior; }
			set
				{
					if (!Object.Equals(value, _flgStgior))
					{
						OnPropertyChanging("FlgStgior");
						
						_flgStgior = value;

						OnPropertyChanged("FlgStgior");
					}
				}
		}
		private byte _flgStgior;

		#endregion

		#region FlgStinv

		/// <summary>
		/// Articolo valorizzato a zero in tabelle inventariali
		/// </summary>
		[DataMember]
		[MandatoryAttribute]
		public byte FlgStinv
		{
			get { return _flgStinv; }
			set
				{
					if (!Object.Equals(value, _flgStinv))
					{
						OnPropertyChanging("FlgStinv");
						
						_flgStinv = value;

						OnPropertyChanged("FlgStinv");
					}
				}
		}
		private byte _flgStinv;

		#endregion

		#region FlgUbicdinam

		/// <summary>
		/// Ubicazione dinamica.
		/// </summary>
		[DataMember]
		[MandatoryAttribute]
		public byte FlgUbicdinam
		{
			get { return _flgUbicdinam; }
			set
				{
					if (!Object.Equals(value, _flgUbicdinam))
					{
						OnPropertyChanging("FlgUbicdinam");
						
						_flgUbicdinam = value;

						OnPropertyChanged("FlgUbicdinam");
					}
				}
		}
		private byte _flgUbicdinam;

		#endregion

		#region FlgVarart

		/// <summary>
		/// Flag utilizzo opzioni di variante.
		/// </summary>
		[DataMember]
		[MandatoryAttribute]
		public byte FlgVarart
		{
			get { return _flgVarart; }
			set
				{
					if (!Object.Equals(value, _flgVarart))
					{
						OnPropertyChanging("FlgVarart");
						
						_flgVarart = value;

						OnPropertyChanged("FlgVarart");
					}
				}
		}
		private byte _flgVarart;

		#endregion

		#region FlgVardesc

		/// <summary>
		/// Flag variazione descrizione bloccata.
		/// </summary>
		[DataMember]
		[MandatoryAttribute]
		public byte FlgVardesc
		{
			get { return _flgVardesc; }
			set
				{
					if (!Object.Equals(value, _flgVardesc))
					{
						OnPropertyChanging("FlgVardesc");
						
						_flgVardesc = value;

						OnPropertyChanged("FlgVardesc");
					}
				}
		}
		private byte _flgVardesc;

		#endregion

		#region FlgVariato

		/// <summary>
		/// Flag per sapere se un articolo è una variante di un altro.
		/// </summary>
		[DataMember]
		[MandatoryAttribute]
		public byte FlgVariato
		{
			get { return _flgVariato; }
			set
				{
					if (!Object.Equals(value, _flgVariato))
					{
						OnPropertyChanging("FlgVariato");
						
						_flgVariato = value;

						OnPropertyChanged("FlgVariato");
					}
				}
		}
		private byte _flgVariato;

		#endregion

		#region Ggrifcalop

		/// <summary>
		/// Giorno calcolo percentuale alternativa.
		/// </summary>
		[DataMember]
		[WellFormedNumberAttribute(3, 0)]
		public decimal? Ggrifcalop
		{
			get { return _ggrifcalop; }
			set
				{
					if (!Object.Equals(value, _ggrifcalop))
					{
						OnPropertyChanging("Ggrifcalop");
						
						_ggrifcalop = value;

						OnPropertyChanged("Ggrifcalop");
					}
				}
		}
		private decimal? _ggrifcalop;

		#endregion

		#region Grucamp

		/// <summary>
		/// Codice gruppo calcolo margine predefinito.
		/// </summary>
		[DataMember]
		[MaxTextLengthAttribute(10)]
		public string Grucamp
		{
			get { return _grucamp; }
			set
				{
					if (!Object.Equals(value, _grucamp))
					{
						OnPropertyChanging("Grucamp");
						
						_grucamp = value;

						OnPropertyChanged("Grucamp");
					}
				}
		}
		private string _grucamp;

		#endregion

		#region GrupfisMg61

		/// <summary>
		/// Codice gruppo fiscale articolo.
		/// </summary>
		[DataMember]
		[MaxTextLengthAttribute(12)]
		[UpperCase]
		public string GrupfisMg61
		{
			get { return _grupfisMg61; }
			set
				{
					if (!Object.Equals(value, _grupfisMg61))
					{
						OnPropertyChanging("GrupfisMg61");
						
						_grupfisMg61 = value;

						OnPropertyChanged("GrupfisMg61");
					}
				}
		}
		private string _grupfisMg61;

		#endregion

		#region GruppoMg55

		/// <summary>
		/// Codice gruppo merceologico articoli
		/// </summary>
		[DataMember]
		[MaxTextLengthAttribute(4)]
		[UpperCase]
		internal string GruppoMg55
		{
			get { return _gruppoMg55; }
			private set
				{
					if (!Object.Equals(value, _gruppoMg55))
					{
						OnPropertyChanging("GruppoMg55");
						
						_gruppoMg55 = value;

						OnPropertyChanged("GruppoMg55");
					}
				}
		}
		private string _gruppoMg55;

		#endregion

		#region Grustat1Mg74

		/// <summary>
		/// Gruppo statistico 1.
		/// </summary>
		[DataMember]
		[MaxTextLengthAttribute(4)]
		[UpperCase]
		internal string Grustat1Mg74
		{
			get { return _grustat1Mg74; }
			private set
				{
					if (!Object.Equals(value, _grustat1Mg74))
					{
						OnPropertyChanging("Grustat1Mg74");
						
						_grustat1Mg74 = value;

						OnPropertyChanged("Grustat1Mg74");
					}
				}
		}
		private string _grustat1Mg74;

		#endregion

		#region Grustat2Mg75

		/// <summary>
		/// Gruppo statistico 2.
		/// </summary>
		[DataMember]
		[MaxTextLengthAttribute(4)]
		[UpperCase]
		internal string Grustat2Mg75
		{
			get { return _grustat2Mg75; }
			private set
				{
					if (!Object.Equals(value, _grustat2Mg75))
					{
						OnPropertyChanging("Grustat2Mg75");
						
						_grustat2Mg75 = value;

						OnPropertyChanged("Grustat2Mg75");
					}
				}
		}
		private string _grustat2Mg75;

		#endregion

		#region Grustat3Mg76

		/// <summary>
		/// Gruppo statistico 3.
		/// </summary>
		[DataMember]
		[MaxTextLengthAttribute(4)]
		[UpperCase]
		internal string Grustat3Mg76
		{
			get { return _grustat3Mg76; }
			private set
				{
					if (!Object.Equals(value, _grustat3Mg76))
					{
						OnPropertyChanging("Grustat3Mg76");
						
						_grustat3Mg76 = value;

						OnPropertyChanged("Grustat3Mg76");
					}
				}
		}
		private string _grustat3Mg76;

		#endregion

		#region Grustat4Mg77

		/// <summary>
		/// Gruppo statistico 4.
		/// </summary>
		[DataMember]
		[MaxTextLengthAttribute(4)]
		[UpperCase]
		internal string Grustat4Mg77
		{
			get { return _grustat4Mg77; }
			private set
				{
					if (!Object.Equals(value, _grustat4Mg77))
					{
						OnPropertyChanging("Grustat4Mg77");
						
						_grustat4Mg77 = value;

						OnPropertyChanged("Grustat4Mg77");
					}
				}
		}
		private string _grustat4Mg77;

		#endregion

		#region IdclasseprodRe37

		/// <summary>
		/// Id classe di produzione articolo.
		/// </summary>
		[DataMember]
		[WellFormedNumberAttribute(10, 0)]
		public int? IdclasseprodRe37
		{
			get { return _idclasseprodRe37; }
			set
				{
					if (!Object.Equals(value, _idclasseprodRe37))
					{
						OnPropertyChanging("IdclasseprodRe37");
						
						_idclasseprodRe37 = value;

						OnPropertyChanged("IdclasseprodRe37");
					}
				}
		}
		private int? _idclasseprodRe37;

		#endregion

		#region IdmediaCg99

		/// <summary>
		/// Anagrafica Media per la Contabilità.
		/// </summary>
		[DataMember]
		[WellFormedNumberAttribute(12, 0)]
		public decimal? IdmediaCg99
		{
			get { return _idmediaCg99; }
			set
				{
					if (!Object.Equals(value, _idmediaCg99))
					{
						OnPropertyChanging("IdmediaCg99");
						
						_idmediaCg99 = value;

						OnPropertyChanged("IdmediaCg99");
					}
				}
		}
		private decimal? _idmediaCg99;

		#endregion

		#region IdrepartoRe02

		/// <summary>
		/// Id reparto/linea di produzione.
		/// </summary>
		[DataMember]
		[WellFormedNumberAttribute(10, 0)]
		public int? IdrepartoRe02
		{
			get { return _idrepartoRe02; }
			set
				{
					if (!Object.Equals(value, _idrepartoRe02))
					{
						OnPropertyChanging("IdrepartoRe02");
						
						_idrepartoRe02 = value;

						OnPropertyChanged("IdrepartoRe02");
					}
				}
		}
		private int? _idrepartoRe02;

		#endregion

		#region Indcalcpre1

		/// <summary>
		/// Indica la riga che conterrà il percentile per il calcolo del prezzo di acquisto.
		/// </summary>
		[DataMember]
		[MandatoryAttribute]
		public byte Indcalcpre1
		{
			get { return _indcalcpre1; }
			set
				{
					if (!Object.Equals(value, _indcalcpre1))
					{
						OnPropertyChanging("Indcalcpre1");
						
						_indcalcpre1 = value;

						OnPropertyChanged("Indcalcpre1");
					}
				}
		}
		private byte _indcalcpre1;

		#endregion

		#region Indcalcpre2

		/// <summary>
		/// Indica la riga che conterrà il percentile per il calcolo del prezzo di vendita.
		/// </summary>
		[DataMember]
		[MandatoryAttribute]
		public byte Indcalcpre2
		{
			get { return _indcalcpre2; }
			set
				{
					if (!Object.Equals(value, _indcalcpre2))
					{
						OnPropertyChanging("Indcalcpre2");
						
						_indcalcpre2 = value;

						OnPropertyChanged("Indcalcpre2");
					}
				}
		}
		private byte _indcalcpre2;

		#endregion

		#region Indcalcqta1

		/// <summary>
		/// Indica la riga che conterrà il calcolo della quantità in fase di acquisto.
		/// </summary>
		[DataMember]
		[MandatoryAttribute]
		public byte Indcalcqta1
		{
			get { return _indcalcqta1; }
			set
				{
					if (!Object.Equals(value, _indcalcqta1))
					{
						OnPropertyChanging("Indcalcqta1");
						
						_indcalcqta1 = value;

						OnPropertyChanged("Indcalcqta1");
					}
				}
		}
		private byte _indcalcqta1;

		#endregion

		#region Indcalcqta2

		/// <summary>
		/// Indica la riga che conterrà il calcolo della quantità in fase di vendita.
		/// </summary>
		[DataMember]
		[MandatoryAttribute]
		public byte Indcalcqta2
		{
			get { return _indcalcqta2; }
			set
				{
					if (!Object.Equals(value, _indcalcqta2))
					{
						OnPropertyChanging("Indcalcqta2");
						
						_indcalcqta2 = value;

						OnPropertyChanged("Indcalcqta2");
					}
				}
		}
		private byte _indcalcqta2;

		#endregion

		#region Inddecqta

		/// <summary>
		/// Numero di decimali per il calcolo della quantità
		/// </summary>
		[DataMember]
		[MandatoryAttribute]
		public byte Inddecqta
		{
			get { return _inddecqta; }
			set
				{
					if (!Object.Equals(value, _inddecqta))
					{
						OnPropertyChanging("Inddecqta");
						
						_inddecqta = value;

						OnPropertyChanged("Inddecqta");
					}
				}
		}
		private byte _inddecqta;

		#endregion

		#region Indfatconv

		/// <summary>
		/// Fattore di conversione fisso.
		/// </summary>
		[DataMember]
		[MandatoryAttribute]
		public byte Indfatconv
		{
			get { return _indfatconv; }
			set
				{
					if (!Object.Equals(value, _indfatconv))
					{
						OnPropertyChanging("Indfatconv");
						
						_indfatconv = value;

						OnPropertyChanged("Indfatconv");
					}
				}
		}
		private byte _indfatconv;

		#endregion

		#region Indfittizio

		/// <summary>
		/// Classificazioni Articoli Fittizi
		/// </summary>
		[DataMember]
		[MandatoryAttribute]
		internal byte Indfittizio
		{
			get { return _indfittizio; }
			private set
				{
					if (!Object.Equals(value, _indfittizio))
					{
						OnPropertyChanging("Indfittizio");
						
						_indfittizio = value;

						OnPropertyChanged("Indfittizio");
					}
				}
		}
		private byte _indfittizio;

		#endregion

		#region Indgenvardiba

		/// <summary>
		/// Flag DIBA (porta inutilizzata)
		/// </summary>
		[DataMember]
		public byte? Indgenvardiba
		{
			get { return _indgenvardiba; }
			set
				{
					if (!Object.Equals(value, _indgenvardiba))
					{
						OnPropertyChanging("Indgenvardiba");
						
						_indgenvardiba = value;

						OnPropertyChanged("Indgenvardiba");
					}
				}
		}
		private byte? _indgenvardiba;

		#endregion

		#region Indmerceart62

		/// <summary>
		/// Tipo merce
		/// </summary>
		[DataMember]
		[MandatoryAttribute]
		public byte Indmerceart62
		{
			get { return _indmerceart62; }
			set
				{
					if (!Object.Equals(value, _indmerceart62))
					{
						OnPropertyChanging("Indmerceart62");
						
						_indmerceart62 = value;

						OnPropertyChanged("Indmerceart62");
					}
				}
		}
		private byte _indmerceart62;

		#endregion

		#region Indqtamul

		/// <summary>
		/// Indicatore qtà multipla
		/// </summary>
		[DataMember]
		[MandatoryAttribute]
		public byte Indqtamul
		{
			get { return _indqtamul; }
			set
				{
					if (!Object.Equals(value, _indqtamul))
					{
						OnPropertyChanging("Indqtamul");
						
						_indqtamul = value;

						OnPropertyChanged("Indqtamul");
					}
				}
		}
		private byte _indqtamul;

		#endregion

		#region Indspacq

		/// <summary>
		/// Uso spacq.
		/// </summary>
		[DataMember]
		[MandatoryAttribute]
		public byte Indspacq
		{
			get { return _indspacq; }
			set
				{
					if (!Object.Equals(value, _indspacq))
					{
						OnPropertyChanging("Indspacq");
						
						_indspacq = value;

						OnPropertyChanged("Indspacq");
					}
				}
		}
		private byte _indspacq;

		#endregion

		#region Indspven

		/// <summary>
		/// Indicatore codice spedizione di vendita.
		/// </summary>
		[DataMember]
		[MandatoryAttribute]
		public byte Indspven
		{
			get { return _indspven; }
			set
				{
					if (!Object.Equals(value, _indspven))
					{
						OnPropertyChanging("Indspven");
						
						_indspven = value;

						OnPropertyChanged("Indspven");
					}
				}
		}
		private byte _indspven;

		#endregion

		#region IndstatoMg6w

		/// <summary>
		/// Stati dell'articolo.
		/// </summary>
		[DataMember]
		[MandatoryAttribute]
		[WellFormedNumberAttribute(2, 0)]
		internal decimal IndstatoMg6w
		{
			get { return _indstatoMg6w; }
			private set
				{
					if (!Object.Equals(value, _indstatoMg6w))
					{
						OnPropertyChanging("IndstatoMg6w");
						
						_indstatoMg6w = value;

						OnPropertyChanged("IndstatoMg6w");
					}
				}
		}
		private decimal _indstatoMg6w;

		#endregion

		#region Indtotart

		/// <summary>
		/// Indicatore Totalizzabile (1=Sì;0=No)
		/// </summary>
		[DataMember]
		[MandatoryAttribute]
		public byte Indtotart
		{
			get { return _indtotart; }
			set
				{
					if (!Object.Equals(value, _indtotart))
					{
						OnPropertyChanging("Indtotart");
						
						_indtotart = value;

						OnPropertyChanged("Indtotart");
					}
				}
		}
		private byte _indtotart;

		#endregion

		#region Indum2

		/// <summary>
		/// Indicatore seconda unità di misura (1=Sì;0=No).
		/// </summary>
		[DataMember]
		[MandatoryAttribute]
		public byte Indum2
		{
			get { return _indum2; }
			set
				{
					if (!Object.Equals(value, _indum2))
					{
						OnPropertyChanging("Indum2");
						
						_indum2 = value;

						OnPropertyChanged("Indum2");
					}
				}
		}
		private byte _indum2;

		#endregion

		#region Indvareridiba

		/// <summary>
		/// Flag DIBA codice alternativo - porta inutilizzata.
		/// </summary>
		[DataMember]
		public byte? Indvareridiba
		{
			get { return _indvareridiba; }
			set
				{
					if (!Object.Equals(value, _indvareridiba))
					{
						OnPropertyChanging("Indvareridiba");
						
						_indvareridiba = value;

						OnPropertyChanged("Indvareridiba");
					}
				}
		}
		private byte? _indvareridiba;

		#endregion

		#region Lastchange

		/// <summary>
		/// Ultima data di aggiornamento.
		/// </summary>
		[DataMember]
		public DateTime? Lastchange
		{
			get { return _lastchange; }
			set
				{
					if (!Object.Equals(value, _lastchange))
					{
						OnPropertyChanging("Lastchange");
						
						_lastchange = value;

						OnPropertyChanged("Lastchange");
					}
				}
		}
		private DateTime? _lastchange;

		#endregion

		#region Lis99pLi24

		/// <summary>
		/// Tabella prezzi in acquisto.
		/// </summary>
		[DataMember]
		[MaxTextLengthAttribute(10)]
		[UpperCase]
		public string Lis99pLi24
		{
			get { return _lis99pLi24; }
			set
				{
					if (!Object.Equals(value, _lis99pLi24))
					{
						OnPropertyChanging("Lis99pLi24");
						
						_lis99pLi24 = value;

						OnPropertyChanged("Lis99pLi24");
					}
				}
		}
		private string _lis99pLi24;

		#endregion

		#region MarcaMg64

		/// <summary>
		/// Codice marca articolo merceologico.
		/// </summary>
		[DataMember]
		[MaxTextLengthAttribute(12)]
		[UpperCase]
		internal string MarcaMg64
		{
			get { return _marcaMg64; }
			private set
				{
					if (!Object.Equals(value, _marcaMg64))
					{
						OnPropertyChanging("MarcaMg64");
						
						_marcaMg64 = value;

						OnPropertyChanged("MarcaMg64");
					}
				}
		}
		private string _marcaMg64;

		#endregion

		#region Moltbase

		/// <summary>
		/// Fattore di conversione base di riferimento.
		/// </summary>
		[DataMember]
		[WellFormedNumberAttribute(12, 5)]
		public decimal? Moltbase
		{
			get { return _moltbase; }
			set
				{
					if (!Object.Equals(value, _moltbase))
					{
						OnPropertyChanging("Moltbase");
						
						_moltbase = value;

						OnPropertyChanged("Moltbase");
					}
				}
		}
		private decimal? _moltbase;

		#endregion

		#region OpzioneMg5e

		/// <summary>
		/// Opzione primaria di variante.
		/// </summary>
		[DataMember]
		[MaxTextLengthAttribute(20)]
		public string OpzioneMg5e
		{
			get { return _opzioneMg5e; }
			internal set
				{
					if (!Object.Equals(value, _opzioneMg5e))
					{
						OnPropertyChanging("OpzioneMg5e");
						
						_opzioneMg5e = value;

						OnPropertyChanged("OpzioneMg5e");
					}
				}
		}
		private string _opzioneMg5e;

		#endregion

		#region Perccalop

		/// <summary>
		/// Percentuale utile incidenza spesa.
		/// </summary>
		[DataMember]
		[WellFormedNumberAttribute(7, 4)]
		public decimal? Perccalop
		{
			get { return _perccalop; }
			set
				{
					if (!Object.Equals(value, _perccalop))
					{
						OnPropertyChanging("Perccalop");
						
						_perccalop = value;

						OnPropertyChanged("Perccalop");
					}
				}
		}
		private decimal? _perccalop;

		#endregion

		#region Perprov

		/// <summary>
		/// Percentuale da Riferimento per calcoro provvigioni.
		/// </summary>
		[DataMember]
		[WellFormedNumberAttribute(6, 3)]
		public decimal? Perprov
		{
			get { return _perprov; }
			set
				{
					if (!Object.Equals(value, _perprov))
					{
						OnPropertyChanging("Perprov");
						
						_perprov = value;

						OnPropertyChanged("Perprov");
					}
				}
		}
		private decimal? _perprov;

		#endregion

		#region Qtaminacq

		/// <summary>
		/// Quantità minima ordinabile.
		/// </summary>
		[DataMember]
		[WellFormedNumberAttribute(14, 3)]
		public decimal? Qtaminacq
		{
			get { return _qtaminacq; }
			set
				{
					if (!Object.Equals(value, _qtaminacq))
					{
						OnPropertyChanging("Qtaminacq");
						
						_qtaminacq = value;

						OnPropertyChanged("Qtaminacq");
					}
				}
		}
		private decimal? _qtaminacq;

		#endregion

		#region Qtaminvend

		/// <summary>
		/// Quantità minima di vendita.
		/// </summary>
		[DataMember]
		[WellFormedNumberAttribute(14, 3)]
		public decimal? Qtaminvend
		{
			get { return _qtaminvend; }
			set
				{
					if (!Object.Equals(value, _qtaminvend))
					{
						OnPropertyChanging("Qtaminvend");
						
						_qtaminvend = value;

						OnPropertyChanged("Qtaminvend");
					}
				}
		}
		private decimal? _qtaminvend;

		#endregion

		#region Qtamulacq

		/// <summary>
		/// Quantità multipla acquisto.
		/// </summary>
		[DataMember]
		[WellFormedNumberAttribute(14, 3)]
		public decimal? Qtamulacq
		{
			get { return _qtamulacq; }
			set
				{
					if (!Object.Equals(value, _qtamulacq))
					{
						OnPropertyChanging("Qtamulacq");
						
						_qtamulacq = value;

						OnPropertyChanged("Qtamulacq");
					}
				}
		}
		private decimal? _qtamulacq;

		#endregion

		#region Qtamulven

		/// <summary>
		/// Quantità multipla in vendita.
		/// </summary>
		[DataMember]
		[WellFormedNumberAttribute(14, 3)]
		public decimal? Qtamulven
		{
			get { return _qtamulven; }
			set
				{
					if (!Object.Equals(value, _qtamulven))
					{
						OnPropertyChanging("Qtamulven");
						
						_qtamulven = value;

						OnPropertyChanged("Qtamulven");
					}
				}
		}
		private decimal? _qtamulven;

		#endregion

		#region Regprov

		/// <summary>
		/// Tipo provvigione.
		/// </summary>
		[DataMember]
		[WellFormedNumberAttribute(2, 0)]
		public decimal? Regprov
		{
			get { return _regprov; }
			set
				{
					if (!Object.Equals(value, _regprov))
					{
						OnPropertyChanging("Regprov");
						
						_regprov = value;

						OnPropertyChanged("Regprov");
					}
				}
		}
		private decimal? _regprov;

		#endregion

		#region Rigacolprov

		/// <summary>
		/// Riga di collegamento provvigini.
		/// </summary>
		[DataMember]
		[WellFormedNumberAttribute(2, 0)]
		public decimal? Rigacolprov
		{
			get { return _rigacolprov; }
			set
				{
					if (!Object.Equals(value, _rigacolprov))
					{
						OnPropertyChanging("Rigacolprov");
						
						_rigacolprov = value;

						OnPropertyChanged("Rigacolprov");
					}
				}
		}
		private decimal? _rigacolprov;

		#endregion

		#region ScaglMg02

		/// <summary>
		/// Appartenenza a classe scala quantità
		/// </summary>
		[DataMember]
		[WellFormedNumberAttribute(2, 0)]
		public decimal? ScaglMg02
		{
			get { return _scaglMg02; }
			set
				{
					if (!Object.Equals(value, _scaglMg02))
					{
						OnPropertyChanging("ScaglMg02");
						
						_scaglMg02 = value;

						OnPropertyChanged("ScaglMg02");
					}
				}
		}
		private decimal? _scaglMg02;

		#endregion

		#region SfamMg54

		/// <summary>
		/// Codice sottofamiglia merceologica articoli.
		/// </summary>
		[DataMember]
		[MaxTextLengthAttribute(4)]
		[UpperCase]
		internal string SfamMg54
		{
			get { return _sfamMg54; }
			private set
				{
					if (!Object.Equals(value, _sfamMg54))
					{
						OnPropertyChanging("SfamMg54");
						
						_sfamMg54 = value;

						OnPropertyChanged("SfamMg54");
					}
				}
		}
		private string _sfamMg54;

		#endregion

		#region SgruppoMg56

		/// <summary>
		/// Codice sottogruppo merceologico articoli.
		/// </summary>
		[DataMember]
		[MaxTextLengthAttribute(4)]
		[UpperCase]
		internal string SgruppoMg56
		{
			get { return _sgruppoMg56; }
			private set
				{
					if (!Object.Equals(value, _sgruppoMg56))
					{
						OnPropertyChanging("SgruppoMg56");
						
						_sgruppoMg56 = value;

						OnPropertyChanged("SgruppoMg56");
					}
				}
		}
		private string _sgruppoMg56;

		#endregion

		#region Stagaggmm

		/// <summary>
		/// Valore spostamento in avanti.
		/// </summary>
		[DataMember]
		[WellFormedNumberAttribute(4, 0)]
		public decimal? Stagaggmm
		{
			get { return _stagaggmm; }
			set
				{
					if (!Object.Equals(value, _stagaggmm))
					{
						OnPropertyChanging("Stagaggmm");
						
						_stagaggmm = value;

						OnPropertyChanged("Stagaggmm");
					}
				}
		}
		private decimal? _stagaggmm;

		#endregion

		#region Stagdaggmm

		/// <summary>
		/// Valore spostamento all'indietro.
		/// </summary>
		[DataMember]
		[WellFormedNumberAttribute(4, 0)]
		public decimal? Stagdaggmm
		{
			get { return _stagdaggmm; }
			set
				{
					if (!Object.Equals(value, _stagdaggmm))
					{
						OnPropertyChanging("Stagdaggmm");
						
						_stagdaggmm = value;

						OnPropertyChanged("Stagdaggmm");
					}
				}
		}
		private decimal? _stagdaggmm;

		#endregion

		#region Um1

		/// <summary>
		/// Unità di misura base.
		/// </summary>
		[DataMember]
		[MaxTextLengthAttribute(3)]
		public string Um1
		{
			get { return _um1; }
			set
				{
					if (!Object.Equals(value, _um1))
					{
						OnPropertyChanging("Um1");
						
						_um1 = value;

						OnPropertyChanged("Um1");
					}
				}
		}
		private string _um1;

		#endregion

		#region Um2

		/// <summary>
		/// Unità di misura per seconda quantità.
		/// </summary>
		[DataMember]
		[MaxTextLengthAttribute(3)]
		public string Um2
		{
			get { return _um2; }
			set
				{
					if (!Object.Equals(value, _um2))
					{
						OnPropertyChanging("Um2");
						
						_um2 = value;

						OnPropertyChanged("Um2");
					}
				}
		}
		private string _um2;

		#endregion

		#region Variante

		/// <summary>
		/// Codice univoco di identificazione e visualizzazione dell'oggetto. Variante
		/// </summary>
		[DataMember]
		[MaxTextLengthAttribute(20)]
		public string Variante
		{
			get { return _variante; }
			set
				{
					if (!Object.Equals(value, _variante))
					{
						OnPropertyChanging("Variante");
						
						_variante = value;

						OnPropertyChanged("Variante");
					}
				}
		}
		private string _variante;

		#endregion

		#endregion

		#region Informations

		#region DataSection

		/// <summary>
		/// Fornisce un insieme di informazioni aggiuntive relativi ai tipi del composite model ArticoloMG.
		/// </summary>
		public static class Informations
		{
			#region Consts
			/// <summary>
			/// Nome dell'entity di appartenenza.
			/// </summary>
			public const string EntityName = "ArticoloMG";

			/// <summary>
			/// Nome dell'insieme di entity di appartenenza.
			/// </summary>
			public const string EntitySetName = "ArticoloMGSet";

			#region Properties
			/// <summary>
			/// AlivaCg28
			/// </summary>
			public const string AlivaCg28 = "AlivaCg28";
			/// <summary>
			/// AlivacompCg28
			/// </summary>
			public const string AlivacompCg28 = "AlivacompCg28";
			/// <summary>
			/// AlivaridCg28
			/// </summary>
			public const string AlivaridCg28 = "AlivaridCg28";
			/// <summary>
			/// BaseMg0c
			/// </summary>
			public const string BaseMg0c = "BaseMg0c";
			/// <summary>
			/// ClascMg63
			/// </summary>
			public const string ClascMg63 = "ClascMg63";
			/// <summary>
			/// CmeacqesCg24
			/// </summary>
			public const string CmeacqesCg24 = "CmeacqesCg24";
			/// <summary>
			/// CmeacqitCg24
			/// </summary>
			public const string CmeacqitCg24 = "CmeacqitCg24";
			/// <summary>
			/// CmevenesCg24
			/// </summary>
			public const string CmevenesCg24 = "CmevenesCg24";
			/// <summary>
			/// CmevenitCg24
			/// </summary>
			public const string CmevenitCg24 = "CmevenitCg24";
			/// <summary>
			/// Codabcacq
			/// </summary>
			public const string Codabcacq = "Codabcacq";
			/// <summary>
			/// Codabcprod
			/// </summary>
			public const string Codabcprod = "Codabcprod";
			/// <summary>
			/// Codabcriman
			/// </summary>
			public const string Codabcriman = "Codabcriman";
			/// <summary>
			/// Codabcvend
			/// </summary>
			public const string Codabcvend = "Codabcvend";
			/// <summary>
			/// Codcat1Mga2
			/// </summary>
			public const string Codcat1Mga2 = "Codcat1Mga2";
			/// <summary>
			/// Codcat2Mga2
			/// </summary>
			public const string Codcat2Mga2 = "Codcat2Mga2";
			/// <summary>
			/// Codcheckgiac
			/// </summary>
			public const string Codcheckgiac = "Codcheckgiac";
			/// <summary>
			/// CodiceArticoloMG
			/// </summary>
			public const string CodiceArticoloMG = "CodiceArticoloMG";
			/// <summary>
			/// Codinterno
			/// </summary>
			public const string Codinterno = "Codinterno";
			/// <summary>
			/// CodprovmultPa15
			/// </summary>
			public const string CodprovmultPa15 = "CodprovmultPa15";
			/// <summary>
			/// Codregola
			/// </summary>
			public const string Codregola = "Codregola";
			/// <summary>
			/// Codspacq
			/// </summary>
			public const string Codspacq = "Codspacq";
			/// <summary>
			/// Codspven
			/// </summary>
			public const string Codspven = "Codspven";
			/// <summary>
			/// Codtabprov
			/// </summary>
			public const string Codtabprov = "Codtabprov";
			/// <summary>
			/// CreacqesCg24
			/// </summary>
			public const string CreacqesCg24 = "CreacqesCg24";
			/// <summary>
			/// CreacqitCg24
			/// </summary>
			public const string CreacqitCg24 = "CreacqitCg24";
			/// <summary>
			/// CrevenesCg24
			/// </summary>
			public const string CrevenesCg24 = "CrevenesCg24";
			/// <summary>
			/// CrevenitCg24
			/// </summary>
			public const string CrevenitCg24 = "CrevenitCg24";
			/// <summary>
			/// CurrentDescription
			/// </summary>
			public const string CurrentDescription = "CurrentDescription";
			/// <summary>
			/// Ditta
			/// </summary>
			public const string Ditta = "Ditta";
			/// <summary>
			/// Divprez
			/// </summary>
			public const string Divprez = "Divprez";
			/// <summary>
			/// Dtcreaz
			/// </summary>
			public const string Dtcreaz = "Dtcreaz";
			/// <summary>
			/// Dtdismisart
			/// </summary>
			public const string Dtdismisart = "Dtdismisart";
			/// <summary>
			/// Dtultagganag
			/// </summary>
			public const string Dtultagganag = "Dtultagganag";
			/// <summary>
			/// Esclst1Mg82
			/// </summary>
			public const string Esclst1Mg82 = "Esclst1Mg82";
			/// <summary>
			/// Esclst2Mg82
			/// </summary>
			public const string Esclst2Mg82 = "Esclst2Mg82";
			/// <summary>
			/// Esclst3Mg82
			/// </summary>
			public const string Esclst3Mg82 = "Esclst3Mg82";
			/// <summary>
			/// Esclst4Mg82
			/// </summary>
			public const string Esclst4Mg82 = "Esclst4Mg82";
			/// <summary>
			/// FamMg53
			/// </summary>
			public const string FamMg53 = "FamMg53";
			/// <summary>
			/// Fattconv
			/// </summary>
			public const string Fattconv = "Fattconv";
			/// <summary>
			/// FlgAlter
			/// </summary>
			public const string FlgAlter = "FlgAlter";
			/// <summary>
			/// FlgArrprz
			/// </summary>
			public const string FlgArrprz = "FlgArrprz";
			/// <summary>
			/// FlgArtcli
			/// </summary>
			public const string FlgArtcli = "FlgArtcli";
			/// <summary>
			/// FlgArtesaur
			/// </summary>
			public const string FlgArtesaur = "FlgArtesaur";
			/// <summary>
			/// FlgArtfor
			/// </summary>
			public const string FlgArtfor = "FlgArtfor";
			/// <summary>
			/// FlgArtprzero
			/// </summary>
			public const string FlgArtprzero = "FlgArtprzero";
			/// <summary>
			/// FlgBasevar
			/// </summary>
			public const string FlgBasevar = "FlgBasevar";
			/// <summary>
			/// FlgCalopeso
			/// </summary>
			public const string FlgCalopeso = "FlgCalopeso";
			/// <summary>
			/// FlgCamart
			/// </summary>
			public const string FlgCamart = "FlgCamart";
			/// <summary>
			/// FlgCampgru
			/// </summary>
			public const string FlgCampgru = "FlgCampgru";
			/// <summary>
			/// FlgConc
			/// </summary>
			public const string FlgConc = "FlgConc";
			/// <summary>
			/// FlgConfmult
			/// </summary>
			public const string FlgConfmult = "FlgConfmult";
			/// <summary>
			/// FlgContribinteg
			/// </summary>
			public const string FlgContribinteg = "FlgContribinteg";
			/// <summary>
			/// FlgContribprev
			/// </summary>
			public const string FlgContribprev = "FlgContribprev";
			/// <summary>
			/// FlgEsclscpiede
			/// </summary>
			public const string FlgEsclscpiede = "FlgEsclscpiede";
			/// <summary>
			/// FlgExscorm
			/// </summary>
			public const string FlgExscorm = "FlgExscorm";
			/// <summary>
			/// FlgInvpre0
			/// </summary>
			public const string FlgInvpre0 = "FlgInvpre0";
			/// <summary>
			/// FlgIvacomp
			/// </summary>
			public const string FlgIvacomp = "FlgIvacomp";
			/// <summary>
			/// FlgIvarid
			/// </summary>
			public const string FlgIvarid = "FlgIvarid";
			/// <summary>
			/// FlgNoscmag
			/// </summary>
			public const string FlgNoscmag = "FlgNoscmag";
			/// <summary>
			/// FlgQtaneg
			/// </summary>
			public const string FlgQtaneg = "FlgQtaneg";
			/// <summary>
			/// FlgQualita
			/// </summary>
			public const string FlgQualita = "FlgQualita";
			/// <summary>
			/// FlgRicgiac
			/// </summary>
			public const string FlgRicgiac = "FlgRicgiac";
			/// <summary>
			/// FlgRicgiacCosti
			/// </summary>
			public const string FlgRicgiacCosti = "FlgRicgiacCosti";
			/// <summary>
			/// FlgRitacc
			/// </summary>
			public const string FlgRitacc = "FlgRitacc";
			/// <summary>
			/// FlgRitenas
			/// </summary>
			public const string FlgRitenas = "FlgRitenas";
			/// <summary>
			/// FlgSoloimpr
			/// </summary>
			public const string FlgSoloimpr = "FlgSoloimpr";
			/// <summary>
			/// FlgSost
			/// </summary>
			public const string FlgSost = "FlgSost";
			/// <summary>
			/// FlgStagion
			/// </summary>
			public const string FlgStagion = "FlgStagion";
			/// <summary>
			/// FlgStgior
			/// </summary>
			public const string FlgStgior = "FlgStgior";
			/// <summary>
			/// FlgStinv
			/// </summary>
			public const string FlgStinv = "FlgStinv";
			/// <summary>
			/// FlgUbicdinam
			/// </summary>
			public const string FlgUbicdinam = "FlgUbicdinam";
			/// <summary>
			/// FlgVarart
			/// </summary>
			public const string FlgVarart = "FlgVarart";
			/// <summary>
			/// FlgVardesc
			/// </summary>
			public const string FlgVardesc = "FlgVardesc";
			/// <summary>
			/// FlgVariato
			/// </summary>
			public const string FlgVariato = "FlgVariato";
			/// <summary>
			/// Ggrifcalop
			/// </summary>
			public const string Ggrifcalop = "Ggrifcalop";
			/// <summary>
			/// Grucamp
			/// </summary>
			public const string Grucamp = "Grucamp";
			/// <summary>
			/// GrupfisMg61
			/// </summary>
			public const string GrupfisMg61 = "GrupfisMg61";
			/// <summary>
			/// GruppoMg55
			/// </summary>
			public const string GruppoMg55 = "GruppoMg55";
			/// <summary>
			/// Grustat1Mg74
			/// </summary>
			public const string Grustat1Mg74 = "Grustat1Mg74";
			/// <summary>
			/// Grustat2Mg75
			/// </summary>
			public const string Grustat2Mg75 = "Grustat2Mg75";
			/// <summary>
			/// Grustat3Mg76
			/// </summary>
			public const string Grustat3Mg76 = "Grustat3Mg76";
			/// <summary>
			/// Grustat4Mg77
			/// </summary>
			public const string Grustat4Mg77 = "Grustat4Mg77";
			/// <summary>
			/// IdclasseprodRe37
			/// </summary>
			public const string IdclasseprodRe37 = "IdclasseprodRe37";
			/// <summary>
			/// IdLp09
			/// </summary>
			public const string IdLp09 = "IdLp09";
			/// <summary>
			/// IdmediaCg99
			/// </summary>
			public const string IdmediaCg99 = "IdmediaCg99";
			/// <summary>
			/// IdrepartoRe02
			/// </summary>
			public const string IdrepartoRe02 = "IdrepartoRe02";
			/// <summary>
			/// Indcalcpre1
			/// </summary>
			public const string Indcalcpre1 = "Indcalcpre1";
			/// <summary>
			/// Indcalcpre2
			/// </summary>
			public const string Indcalcpre2 = "Indcalcpre2";
			/// <summary>
			/// Indcalcqta1
			/// </summary>
			public const string Indcalcqta1 = "Indcalcqta1";
			/// <summary>
			/// Indcalcqta2
			/// </summary>
			public const string Indcalcqta2 = "Indcalcqta2";
			/// <summary>
			/// Inddecqta
			/// </summary>
			public const string Inddecqta = "Inddecqta";
			/// <summary>
			/// Indfatconv
			/// </summary>
			public const string Indfatconv = "Indfatconv";
			/// <summary>
			/// Indfittizio
			/// </summary>
			public const string Indfittizio = "Indfittizio";
			/// <summary>
			/// Indgenvardiba
			/// </summary>
			public const string Indgenvardiba = "Indgenvardiba";
			/// <summary>
			/// Indmerceart62
			/// </summary>
			public const string Indmerceart62 = "Indmerceart62";
			/// <summary>
			/// Indqtamul
			/// </summary>
			public const string Indqtamul = "Indqtamul";
			/// <summary>
			/// Indspacq
			/// </summary>
			public const string Indspacq = "Indspacq";
			/// <summary>
			/// Indspven
			/// </summary>
			public const string Indspven = "Indspven";
			/// <summary>
			/// IndstatoMg6w
			/// </summary>
			public const string IndstatoMg6w = "IndstatoMg6w";
			/// <summary>
			/// Indtotart
			/// </summary>
			public const string Indtotart = "Indtotart";
			/// <summary>
			/// Indum2
			/// </summary>
			public const string Indum2 = "Indum2";
			/// <summary>
			/// Indvareridiba
			/// </summary>
			public const string Indvareridiba = "Indvareridiba";
			/// <summary>
			/// Lastchange
			/// </summary>
			public const string Lastchange = "Lastchange";
			/// <summary>
			/// Lis99pLi24
			/// </summary>
			public const string Lis99pLi24 = "Lis99pLi24";
			/// <summary>
			/// MarcaMg64
			/// </summary>
			public const string MarcaMg64 = "MarcaMg64";
			/// <summary>
			/// Mg66Guid
			/// </summary>
			public const string Mg66Guid = "Mg66Guid";
			/// <summary>
			/// Moltbase
			/// </summary>
			public const string Moltbase = "Moltbase";
			/// <summary>
			/// OpzioneMg5e
			/// </summary>
			public const string OpzioneMg5e = "OpzioneMg5e";
			/// <summary>
			/// Perccalop
			/// </summary>
			public const string Perccalop = "Perccalop";
			/// <summary>
			/// Perprov
			/// </summary>
			public const string Perprov = "Perprov";
			/// <summary>
			/// Qtaminacq
			/// </summary>
			public const string Qtaminacq = "Qtaminacq";
			/// <summary>
			/// Qtaminvend
			/// </summary>
			public const string Qtaminvend = "Qtaminvend";
			/// <summary>
			/// Qtamulacq
			/// </summary>
			public const string Qtamulacq = "Qtamulacq";
			/// <summary>
			/// Qtamulven
			/// </summary>
			public const string Qtamulven = "Qtamulven";
			/// <summary>
			/// Regprov
			/// </summary>
			public const string Regprov = "Regprov";
			/// <summary>
			/// Rigacolprov
			/// </summary>
			public const string Rigacolprov = "Rigacolprov";
			/// <summary>
			/// ScaglMg02
			/// </summary>
			public const string ScaglMg02 = "ScaglMg02";
			/// <summary>
			/// SfamMg54
			/// </summary>
			public const string SfamMg54 = "SfamMg54";
			/// <summary>
			/// SgruppoMg56
			/// </summary>
			public const string SgruppoMg56 = "SgruppoMg56";
			/// <summary>
			/// Stagaggmm
			/// </summary>
			public const string Stagaggmm = "Stagaggmm";
			/// <summary>
			/// Stagdaggmm
			/// </summary>
			public const string Stagdaggmm = "Stagdaggmm";
			/// <summary>
			/// Um1
			/// </summary>
			public const string Um1 = "Um1";
			/// <summary>
			/// Um2
			/// </summary>
			public const string Um2 = "Um2";
			/// <summary>
			/// Variante
			/// </summary>
			public const string Variante = "Variante";
			#endregion

			#region Relations
			/// <summary>
			/// ArticoloDatoProduzioneMG
			/// </summary>
			public const string ArticoloDatoProduzioneMG = "ArticoloDatoProduzioneMG";

			/// <summary>
			/// AttributiEstesi
			/// </summary>
			public const string AttributiEstesi = "AttributiEstesi";

			/// <summary>
			/// DatoBarCode
			/// </summary>
			public const string DatoBarCode = "DatoBarCode";

			/// <summary>
			/// DatoConfezioneMG
			/// </summary>
			public const string DatoConfezioneMG = "DatoConfezioneMG";

			/// <summary>
			/// DatoScorteMG
			/// </summary>
			public const string DatoScorteMG = "DatoScorteMG";

			/// <summary>
			/// DatoDescrizione
			/// </summary>
			public const string DatoDescrizione = "DatoDescrizione";

			/// <summary>
			/// DatoFlagArtVar
			/// </summary>
			public const string DatoFlagArtVar = "DatoFlagArtVar";

			/// <summary>
			/// PubblicazioneAttualeCO
			/// </summary>
			public const string PubblicazioneAttualeCO = "PubblicazioneAttualeCO";

			/// <summary>
			/// StatoAttualeCO
			/// </summary>
			public const string StatoAttualeCO = "StatoAttualeCO";

			/// <summary>
			/// IndicatoreFittizio
			/// </summary>
			public const string IndicatoreFittizio = "IndicatoreFittizio";

			/// <summary>
			/// CodIvaCO
			/// </summary>
			public const string CodIvaCO = "CodIvaCO";

			/// <summary>
			/// CodIvaCOCompensativa
			/// </summary>
			public const string CodIvaCOCompensativa = "CodIvaCOCompensativa";

			/// <summary>
			/// CodIvaCORidotta
			/// </summary>
			public const string CodIvaCORidotta = "CodIvaCORidotta";

			/// <summary>
			/// FamigliaMG
			/// </summary>
			public const string FamigliaMG = "FamigliaMG";

			/// <summary>
			/// GruppoArticoliMG
			/// </summary>
			public const string GruppoArticoliMG = "GruppoArticoliMG";

			/// <summary>
			/// GruppoStatistico1MG
			/// </summary>
			public const string GruppoStatistico1MG = "GruppoStatistico1MG";

			/// <summary>
			/// GruppoStatistico2MG
			/// </summary>
			public const string GruppoStatistico2MG = "GruppoStatistico2MG";

			/// <summary>
			/// GruppoStatistico3MG
			/// </summary>
			public const string GruppoStatistico3MG = "GruppoStatistico3MG";

			/// <summary>
			/// GruppoStatistico4MG
			/// </summary>
			public const string GruppoStatistico4MG = "GruppoStatistico4MG";

			/// <summary>
			/// MarcaMG
			/// </summary>
			public const string MarcaMG = "MarcaMG";

			/// <summary>
			/// SottoFamigliaMG
			/// </summary>
			public const string SottoFamigliaMG = "SottoFamigliaMG";

			/// <summary>
			/// SottoGruppoArticoliMG
			/// </summary>
			public const string SottoGruppoArticoliMG = "SottoGruppoArticoliMG";

			/// <summary>
			/// StatoArticoloMG
			/// </summary>
			public const string StatoArticoloMG = "StatoArticoloMG";
			#endregion

			/// <summary>
			/// Nomi predefiniti per i vari livelli di caricamento.
			/// </summary>
			public static class DeserializationLeveles
			{
				public const string DL_ArticoloMG_DatoDescrizione = "[DatoDescrizione]";
				public const string DL_ArticoloMG_WithExternal_DatoDescrizione = "{*}[DatoDescrizione]";
			}

			#endregion
		}

		#endregion

		#region DatabaseInformations

		/// <summary>
		/// Fornisce un insieme di informazioni aggiuntive sulla struttura fisica dell'oggetto nel database.
		/// </summary>
		public static class DatabaseInformations
		{
			/// <summary>
			/// Nome completo della tabella nel database.
			/// </summary>
			public const string TableName = "MG66_ANAGRART";

			/// <summary>
			/// AlivaCg28. Codice fiscale dell'articolo.
			/// </summary>
			public const string AlivaCg28 = "MG66_ALIVA_CG28";

			/// <summary>
			/// AlivacompCg28. Aliquota IVA Compensativa.
			/// </summary>
			public const string AlivacompCg28 = "MG66_ALIVACOMP_CG28";

			/// <summary>
			/// AlivaridCg28. Aliquota IVA Ridotta.
			/// </summary>
			public const string AlivaridCg28 = "MG66_ALIVARID_CG28";

			/// <summary>
			/// BaseMg0c. Codice di raggruppamento DM 3.
			/// </summary>
			public const string BaseMg0c = "MG66_BASE_MG0C";

			/// <summary>
			/// ClascMg63. Classe ABC.
			/// </summary>
			public const string ClascMg63 = "MG66_CLASC_MG63";

			/// <summary>
			/// CmeacqesCg24. Conto corrispondente in acquisti
			/// </summary>
			public const string CmeacqesCg24 = "MG66_CMEACQES_CG24";

			/// <summary>
			/// CmeacqitCg24. Conto corrispondente in acquisti.
			/// </summary>
			public const string CmeacqitCg24 = "MG66_CMEACQIT_CG24";

			/// <summary>
			/// CmevenesCg24. Conto corrispondente in vendite
			/// </summary>
			public const string CmevenesCg24 = "MG66_CMEVENES_CG24";

			/// <summary>
			/// CmevenitCg24. Conto corrispondente in vendite.
			/// </summary>
			public const string CmevenitCg24 = "MG66_CMEVENIT_CG24";

			/// <summary>
			/// Codabcacq. Classe ABC acquisi.
			/// </summary>
			public const string Codabcacq = "MG66_CODABCACQ";

			/// <summary>
			/// Codabcprod. Classe ABC produzione.
			/// </summary>
			public const string Codabcprod = "MG66_CODABCPROD";

			/// <summary>
			/// Codabcriman. Classe ABC riordino automatico.
			/// </summary>
			public const string Codabcriman = "MG66_CODABCRIMAN";

			/// <summary>
			/// Codabcvend. Classe ABC vendite.
			/// </summary>
			public const string Codabcvend = "MG66_CODABCVEND";

			/// <summary>
			/// Codcat1Mga2. Codici categoria uno per codice crescente.
			/// </summary>
			public const string Codcat1Mga2 = "MG66_CODCAT1_MGA2";

			/// <summary>
			/// Codcat2Mga2. Codici categoria uno per gruppo misto.
			/// </summary>
			public const string Codcat2Mga2 = "MG66_CODCAT2_MGA2";

			/// <summary>
			/// Codcheckgiac. Codice check giacenza
			/// </summary>
			public const string Codcheckgiac = "MG66_CODCHECKGIAC";

			/// <summary>
			/// CodiceArticoloMG. Codice univoco di identificazione e visualizzazione dell'oggetto. Articolo
			/// </summary>
			public const string CodiceArticoloMG = "MG66_CODART";

			/// <summary>
			/// Codinterno. Codice articolo del cliente effettivo.
			/// </summary>
			public const string Codinterno = "MG66_CODINTERNO";

			/// <summary>
			/// CodprovmultPa15. Codice provenienza multipla.
			/// </summary>
			public const string CodprovmultPa15 = "MG66_CODPROVMULT_PA15";

			/// <summary>
			/// Codregola. Codice regole calcolo variante fittizio.
			/// </summary>
			public const string Codregola = "MG66_CODREGOLA";

			/// <summary>
			/// Codspacq. Codice spedizione di acquisto.
			/// </summary>
			public const string Codspacq = "MG66_CODSPACQ";

			/// <summary>
			/// Codspven. Codice spedizione di vendita.
			/// </summary>
			public const string Codspven = "MG66_CODSPVEN";

			/// <summary>
			/// Codtabprov. Codice provvigione.
			/// </summary>
			public const string Codtabprov = "MG66_CODTABPROV";

			/// <summary>
			/// CreacqesCg24. Contropartita acquisti collegata.
			/// </summary>
			public const string CreacqesCg24 = "MG66_CREACQES_CG24";

			/// <summary>
			/// CreacqitCg24. Contropartita acquisti collegata.
			/// </summary>
			public const string CreacqitCg24 = "MG66_CREACQIT_CG24";

			/// <summary>
			/// CrevenesCg24. Contropartita vendite collegata.
			/// </summary>
			public const string CrevenesCg24 = "MG66_CREVENES_CG24";

			/// <summary>
			/// CrevenitCg24. Contropartita vendite collegata.
			/// </summary>
			public const string CrevenitCg24 = "MG66_CREVENIT_CG24";

			/// <summary>
			/// Ditta. Dalla versione 2.0 l’oggetto gestione ditta è una tabella di contesto dell’oggetto articoli.  
			///Al fine di effettuare la migrazione corretta dei dati è stata creata una nuova relazione tra l’oggetto Gestione 
			///ditta e l’oggetto Articoli.  
			///Dal punto di vista della nuova tipologia di relazione l’integrità referenziale può essere assunta dalla base dati oppure dalla logica applicativa.  
			///Il tipo di gestione delle relazioni dipenderà da settaggi a parte. La relazione risulterà abilitata alla cancellazione in cascata qualora venga effettuata la cancellazione 
			///dal livello gerarchico superiore. Nel caso in cui l’integrità referenziale venga gestita dalla base dati le tabelle di contesto di una specifica tabella sono considerate esplicitamente 
			///istanziate all’interno del contesto di ogni tabella. Le relazioni con le tabelle di contesto risultano pertanto essere delle relazioni di tipo “interno”. 
			/// </summary>
			public const string Ditta = "MG66_DITTA_CG18";

			/// <summary>
			/// Divprez. Divisa di acquisto.
			/// </summary>
			public const string Divprez = "MG66_DIVPREZ";

			/// <summary>
			/// Dtcreaz. Data creazione.
			/// </summary>
			public const string Dtcreaz = "MG66_DTCREAZ";

			/// <summary>
			/// Dtdismisart. Data dismissione articolo.
			/// </summary>
			public const string Dtdismisart = "MG66_DTDISMISART";

			/// <summary>
			/// Dtultagganag. Data ultimo BDE eseguito.
			/// </summary>
			public const string Dtultagganag = "MG66_DTULTAGGANAG";

			/// <summary>
			/// Esclst1Mg82. Elenco esclusione sconti 1.
			/// </summary>
			public const string Esclst1Mg82 = "MG66_ESCLST1_MG82";

			/// <summary>
			/// Esclst2Mg82. Elenco esclusione sconti 2.
			/// </summary>
			public const string Esclst2Mg82 = "MG66_ESCLST2_MG82";

			/// <summary>
			/// Esclst3Mg82. Elenco esclusione sconti 3.
			/// </summary>
			public const string Esclst3Mg82 = "MG66_ESCLST3_MG82";

			/// <summary>
			/// Esclst4Mg82. Elenco esclusione sconti 4.
			/// </summary>
			public const string Esclst4Mg82 = "MG66_ESCLST4_MG82";

			/// <summary>
			/// FamMg53. Codice famiglia merceologica articoli.
			/// </summary>
			public const string FamMg53 = "MG66_FAM_MG53";

			/// <summary>
			/// Fattconv. Fattore di conversione.
			/// </summary>
			public const string Fattconv = "MG66_FATTCONV";

			/// <summary>
			/// FlgAlter. Articoli alternativi decongelati (1=Sì, 0=No).
			/// </summary>
			public const string FlgAlter = "MG66_FLGALTER";

			/// <summary>
			/// FlgArrprz. Arrotondamento prezzo (1=Sì, 0=No).
			/// </summary>
			public const string FlgArrprz = "MG66_FLGARRPRZ";

			/// <summary>
			/// FlgArtcli. Flag articolo anche di vendita
			/// </summary>
			public const string FlgArtcli = "MG66_FLGARTCLI";

			/// <summary>
			/// FlgArtesaur. Articolo esaurito (1=Sì, 0=No).
			/// </summary>
			public const string FlgArtesaur = "MG66_FLGARTESAUR";

			/// <summary>
			/// FlgArtfor. Articolo anche di acquisto (1=Sì, 0=No).
			/// </summary>
			public const string FlgArtfor = "MG66_FLGARTFOR";

			/// <summary>
			/// FlgArtprzero. Permetti vendita con prezzo zero (1=Sì; 0=No).
			/// </summary>
			public const string FlgArtprzero = "MG66_FLGARTPRZERO";

			/// <summary>
			/// FlgBasevar. Articolo base di variante (1=Sì; 0=No).
			/// </summary>
			public const string FlgBasevar = "MG66_FLGBASEVAR";

			/// <summary>
			/// FlgCalopeso. Optato per il peso alternativo (1=Sì, 0=No).
			/// </summary>
			public const string FlgCalopeso = "MG66_FLGCALOPESO";

			/// <summary>
			/// FlgCamart. Flag variazione Articolo bloccata.
			/// </summary>
			public const string FlgCamart = "MG66_FLGCAMART";

			/// <summary>
			/// FlgCampgru. Variazione prezzi bloccata (1=Sì, 0=No).
			/// </summary>
			public const string FlgCampgru = "MG66_FLGCAMPGRU";

			/// <summary>
			/// FlgConc. Articolo concorrenziale (1=Sì; 0=No).
			/// </summary>
			public const string FlgConc = "MG66_FLGCONC";

			/// <summary>
			/// FlgConfmult. Flag confezioni multiple.
			/// </summary>
			public const string FlgConfmult = "MG66_FLGCONFMULT";

			/// <summary>
			/// FlgContribinteg. Contributo integrativo (1=Sì; 0=No).
			/// </summary>
			public const string FlgContribinteg = "MG66_FLGCONTRIBINTEG";

			/// <summary>
			/// FlgContribprev. Contributo aggiuntivo invio ITAS.
			/// </summary>
			public const string FlgContribprev = "MG66_FLGCONTRIBPREV";

			/// <summary>
			/// FlgEsclscpiede. Esclude scadenze piede fattura.
			/// </summary>
			public const string FlgEsclscpiede = "MG66_FLGESCLSCPIEDE";

			/// <summary>
			/// FlgExscorm. Articolo esclude riordino automatico.
			/// </summary>
			public const string FlgExscorm = "MG66_FLGEXSCORM";

			/// <summary>
			/// FlgInvpre0. Inventario con prezzi pari a 0
			/// </summary>
			public const string FlgInvpre0 = "MG66_FLGINVPRE0";

			/// <summary>
			/// FlgIvacomp. Applicazione aliquota Iva compensativa.
			/// </summary>
			public const string FlgIvacomp = "MG66_FLGIVACOMP";

			/// <summary>
			/// FlgIvarid. Applicazione Iva ridotta.
			/// </summary>
			public const string FlgIvarid = "MG66_FLGIVARID";

			/// <summary>
			/// FlgNoscmag. Esclusione articolo dallo Scorporo Magazzini.
			/// </summary>
			public const string FlgNoscmag = "MG66_FLGNOSCMAG";

			/// <summary>
			/// FlgQtaneg. Permetti quantità negative.
			/// </summary>
			public const string FlgQtaneg = "MG66_FLGQTANEG";

			/// <summary>
			/// FlgQualita. Codice di qualità articolo.
			/// </summary>
			public const string FlgQualita = "MG66_FLGQUALITA";

			/// <summary>
			/// FlgRicgiac. Ricalcolo giacenze.
			/// </summary>
			public const string FlgRicgiac = "MG66_FLGRICGIAC";

			/// <summary>
			/// FlgRicgiacCosti. Ricalcolo giacenze e costi.
			/// </summary>
			public const string FlgRicgiacCosti = "MG66_FLGRICGIAC_COSTI";

			/// <summary>
			/// FlgRitacc. Contributo Ritenute d'acconto articolo.
			/// </summary>
			public const string FlgRitacc = "MG66_FLGRITACC";

			/// <summary>
			/// FlgRitenas. Contributo spese di assistenza.
			/// </summary>
			public const string FlgRitenas = "MG66_FLGRITENAS";

			/// <summary>
			/// FlgSoloimpr. Articolo solo di riferimento
			/// </summary>
			public const string FlgSoloimpr = "MG66_FLGSOLOIMPR";

			/// <summary>
			/// FlgSost. Flag articolo alternativo (Predefinito).
			/// </summary>
			public const string FlgSost = "MG66_FLGSOST";

			/// <summary>
			/// FlgStagion. Stagionalità attiva.
			/// </summary>
			public const string FlgStagion = "MG66_FLGSTAGION";

			/// <summary>
			/// FlgStgior. Stagionalità di tipo giornaliero.
			/// </summary>
			public const string FlgStgior = "MG66_FLGSTGIOR";

			/// <summary>
			/// FlgStinv. Articolo valorizzato a zero in tabelle inventariali
			/// </summary>
			public const string FlgStinv = "MG66_FLGSTINV";

			/// <summary>
			/// FlgUbicdinam. Ubicazione dinamica.
			/// </summary>
			public const string FlgUbicdinam = "MG66_FLGUBICDINAM";

			/// <summary>
			/// FlgVarart. Flag utilizzo opzioni di variante.
			/// </summary>
			public const string FlgVarart = "MG66_FLGVARART";

			/// <summary>
			/// FlgVardesc. Flag variazione descrizione bloccata.
			/// </summary>
			public const string FlgVardesc = "MG66_FLGVARDESC";

			/// <summary>
			/// FlgVariato. Flag per sapere se un articolo è una variante di un altro.
			/// </summary>
			public const string FlgVariato = "MG66_FLGVARIATO";

			/// <summary>
			/// Ggrifcalop. Giorno calcolo percentuale alternativa.
			/// </summary>
			public const string Ggrifcalop = "MG66_GGRIFCALOP";

			/// <summary>
			/// Grucamp. Codice gruppo calcolo margine predefinito.
			/// </summary>
			public const string Grucamp = "MG66_GRUCAMP";

			/// <summary>
			/// GrupfisMg61. Codice gruppo fiscale articolo.
			/// </summary>
			public const string GrupfisMg61 = "MG66_GRUPFIS_MG61";

			/// <summary>
			/// GruppoMg55. Codice gruppo merceologico articoli
			/// </summary>
			public const string GruppoMg55 = "MG66_GRUPPO_MG55";

			/// <summary>
			/// Grustat1Mg74. Gruppo statistico 1.
			/// </summary>
			public const string Grustat1Mg74 = "MG66_GRUSTAT1_MG74";

			/// <summary>
			/// Grustat2Mg75. Gruppo statistico 2.
			/// </summary>
			public const string Grustat2Mg75 = "MG66_GRUSTAT2_MG75";

			/// <summary>
			/// Grustat3Mg76. Gruppo statistico 3.
			/// </summary>
			public const string Grustat3Mg76 = "MG66_GRUSTAT3_MG76";

			/// <summary>
			/// Grustat4Mg77. Gruppo statistico 4.
			/// </summary>
			public const string Grustat4Mg77 = "MG66_GRUSTAT4_MG77";

			/// <summary>
			/// IdclasseprodRe37. Id classe di produzione articolo.
			/// </summary>
			public const string IdclasseprodRe37 = "MG66_IDCLASSEPROD_RE37";

			/// <summary>
			/// IdLp09. Segnalazione di avvenuta importazione tramite BDE o GE&amp;GO.
			/// </summary>
			public const string IdLp09 = "MG66_ID_LP09";

			/// <summary>
			/// IdmediaCg99. Anagrafica Media per la Contabilità.
			/// </summary>
			public const string IdmediaCg99 = "MG66_IDMEDIA_CG99";

			/// <summary>
			/// IdrepartoRe02. Id reparto/linea di produzione.
			/// </summary>
			public const string IdrepartoRe02 = "MG66_IDREPARTO_RE02";

			/// <summary>
			/// Indcalcpre1. Indica la riga che conterrà il percentile per il calcolo del prezzo di acquisto.
			/// </summary>
			public const string Indcalcpre1 = "MG66_INDCALCPRE1";

			/// <summary>
			/// Indcalcpre2. Indica la riga che conterrà il percentile per il calcolo del prezzo di vendita.
			/// </summary>
			public const string Indcalcpre2 = "MG66_INDCALCPRE2";

			/// <summary>
			/// Indcalcqta1. Indica la riga che conterrà il calcolo della quantità in fase di acquisto.
			/// </summary>
			public const string Indcalcqta1 = "MG66_INDCALCQTA1";

			/// <summary>
			/// Indcalcqta2. Indica la riga che conterrà il calcolo della quantità in fase di vendita.
			/// </summary>
			public const string Indcalcqta2 = "MG66_INDCALCQTA2";

			/// <summary>
			/// Inddecqta. Numero di decimali per il calcolo della quantità
			/// </summary>
			public const string Inddecqta = "MG66_INDDECQTA";

			/// <summary>
			/// Indfatconv. Fattore di conversione fisso.
			/// </summary>
			public const string Indfatconv = "MG66_INDFATCONV";

			/// <summary>
			/// Indfittizio. Classificazioni Articoli Fittizi 
			/// </summary>
			public const string Indfittizio = "MG66_INDFITTIZIO";

			/// <summary>
			/// Indgenvardiba. Flag DIBA (porta inutilizzata)
			/// </summary>
			public const string Indgenvardiba = "MG66_INDGENVARDIBA";

			/// <summary>
			/// Indmerceart62. Tipo merce
			/// </summary>
			public const string Indmerceart62 = "MG66_INDMERCEART62";

			/// <summary>
			/// Indqtamul. Indicatore qtà multipla
			/// </summary>
			public const string Indqtamul = "MG66_INDQTAMUL";

			/// <summary>
			/// Indspacq. Uso spacq.
			/// </summary>
			public const string Indspacq = "MG66_INDSPACQ";

			/// <summary>
			/// Indspven. Indicatore codice spedizione di vendita.
			/// </summary>
			public const string Indspven = "MG66_INDSPVEN";

			/// <summary>
			/// IndstatoMg6w. Stati dell'articolo.
			/// </summary>
			public const string IndstatoMg6w = "MG66_INDSTATO_MG6W";

			/// <summary>
			/// Indtotart. Indicatore Totalizzabile (1=Sì;0=No)
			/// </summary>
			public const string Indtotart = "MG66_INDTOTART";

			/// <summary>
			/// Indum2. Indicatore seconda unità di misura (1=Sì;0=No).
			/// </summary>
			public const string Indum2 = "MG66_INDUM2";

			/// <summary>
			/// Indvareridiba. Flag DIBA codice alternativo - porta inutilizzata.
			/// </summary>
			public const string Indvareridiba = "MG66_INDVARERIDIBA";

			/// <summary>
			/// Lastchange. Ultima data di aggiornamento.
			/// </summary>
			public const string Lastchange = "MG66_LASTCHANGE";

			/// <summary>
			/// Lis99pLi24. Tabella prezzi in acquisto.
			/// </summary>
			public const string Lis99pLi24 = "MG66_LIS99P_LI24";

			/// <summary>
			/// MarcaMg64. Codice marca articolo merceologico.
			/// </summary>
			public const string MarcaMg64 = "MG66_MARCA_MG64";

			/// <summary>
			/// Mg66Guid. Guid di AttributiEstesi
			/// </summary>
			public const string Mg66Guid = "MG66_GUID";

			/// <summary>
			/// Moltbase. Fattore di conversione base di riferimento.
			/// </summary>
			public const string Moltbase = "MG66_MOLTBASE";

			/// <summary>
			/// Perccalop. Percentuale utile incidenza spesa.
			/// </summary>
			public const string Perccalop = "MG66_PERCCALOP";

			/// <summary>
			/// Perprov. Percentuale da Riferimento per calcoro provvigioni.
			/// </summary>
			public const string Perprov = "MG66_PERPROV";

			/// <summary>
			/// Qtaminacq. Quantità minima ordinabile.
			/// </summary>
			public const string Qtaminacq = "MG66_QTAMINACQ";

			/// <summary>
			/// Qtaminvend. Quantità minima di vendita.
			/// </summary>
			public const string Qtaminvend = "MG66_QTAMINVEND";

			/// <summary>
			/// Qtamulacq. Quantità multipla acquisto.
			/// </summary>
			public const string Qtamulacq = "MG66_QTAMULACQ";

			/// <summary>
			/// Qtamulven. Quantità multipla in vendita.
			/// </summary>
			public const string Qtamulven = "MG66_QTAMULVEN";

			/// <summary>
			/// Regprov. Tipo provvigione.
			/// </summary>
			public const string Regprov = "MG66_REGPROV";

			/// <summary>
			/// Rigacolprov. Riga di collegamento provvigini.
			/// </summary>
			public const string Rigacolprov = "MG66_RIGACOLPROV";

			/// <summary>
			/// ScaglMg02. Appartenenza a classe scala quantità
			/// </summary>
			public const string ScaglMg02 = "MG66_SCAGL_MG02";

			/// <summary>
			/// SfamMg54. Codice sottofamiglia merceologica articoli.
			/// </summary>
			public const string SfamMg54 = "MG66_SFAM_MG54";

			/// <summary>
			/// SgruppoMg56. Codice sottogruppo merceologico articoli.
			/// </summary>
			public const string SgruppoMg56 = "MG66_SGRUPPO_MG56";

			/// <summary>
			/// Stagaggmm. Valore spostamento in avanti.
			/// </summary>
			public const string Stagaggmm = "MG66_STAGAGGMM";

			/// <summary>
			/// Stagdaggmm. Valore spostamento all'indietro.
			/// </summary>
			public const string Stagdaggmm = "MG66_STAGDAGGMM";

			/// <summary>
			/// Um1. Unità di misura base.
			/// </summary>
			public const string Um1 = "MG66_UM1";

			/// <summary>
			/// Um2. Unità di misura per seconda quantità.
			/// </summary>
			public const string Um2 = "MG66_UM2";

			/// <summary>
			/// Variante. Codice univoco di identificazione e visualizzazione dell'oggetto. Variante
			/// </summary>
			public const string Variante = "MG66_VARIANTE";
		}

		#endregion

		#endregion

		/// <summary>
		/// Templates with {0} and {1} receive the segment text first and the configuration
		/// description second. A new call site must pass the arguments in that order.
		/// </summary>
		internal static class ArticoloMGValidationResultMessages
		{
			public const string ArticoloMGDatoDescrizioneMissing = "ArticoloMG has no Dato Descrizione";

			public const string ArticoloMGConfigurationsMissing = "Cannot validate ArticoloMG because articolo configurations list is void.";

			public const string ArticoloMGInvalidSubCode = "ArticoloMG sub-code ({0}) not valid for configuration {1}.";
			
			public const string VarianteConfigurationsMissing = "Cannot validate ArticoloMG because variante configurations list is void.";

			public const string VarianteSubCodeWithEnabled = "Opzione code ({0}) not allowed for variante configuration {1} because disabled.";
			
			/// <summary>
			/// Has no placeholders, so it is created without arguments.
			/// </summary>
			public const string VarianteInvalidDigits = "Type correctly integer/decimal digit.";

			public const string VarianteInvalidSubcode = "Opzione code ({0}) not valid for configuration {1}.";

			public const string VarianteMandatoryMissing = "Mandatory value missing for the configuration {0}.";
		}
	}
}
