using System.Diagnostics.CodeAnalysis;
using System.Globalization;
using System.Windows.Controls;
using SolraDex.AlyCE.UI.Common.Binders.Converters;

namespace SolraDex.AlyCE.UI.Common.Binders.Rules
{
	/// <summary>
	/// Classe base per le validation rule che sono dipendenti da
	/// una ricerca su qualche entità
	/// </summary>
	public abstract class BaseEntitySearchValidationRule : BaseEntityValidationRule
	{
		/// <summary>
		/// Crea il convertitore per la ricerca vera e propria
		/// </summary>
		[SuppressMessage("Microsoft.Design", "CA1024:UsePropertiesWhereAppropriate", Justification = "Recupera un oggetto")]
		protected abstract IEntitySearchConverter CreateConverter();

		/// <summary>
		/// Recupera il risultato della validazione
		/// </summary>
		/// <remarks>
		/// Controlla, usando la ricerca creata dal convertitore restituito da <see cref="CreateConverter" />,
		/// se la ricerca è valida e se il valore esiste
		/// </remarks>
		[SuppressMessage("Microsoft.Design", "CA1062:Validate arguments of public methods", MessageId = "2", Justification = "Validazione lato chiamante")]
		public override ValidationResult Validate(object value, CultureInfo culture)
		{
			// A result that the base rule already accepts is returned without running the entity
			// search.
			var result = base.Validate(value, culture);

			if (result == ValidationResult.ValidResult)
			{
				return result;
			}

			var converter = CreateConverter();

			// The search is built from the raw input value; the converter decides both whether it
			// is well formed and whether it matches an entity.
			var search = converter.CreateSearch(value, culture);

			// A malformed search is reported as invalid before Exists is called, so Exists only
			// receives searches that passed IsValid.
			if (!converter.IsValid(search))
			{
				if (Logger.IsInfoEnabled())
					Logger.Info("search not valid => NOT VALID");

				var error = string.Format("Valore '{0}' non valido", value);
				return new ValidationResult(false, error);
			}
			// A well-formed search with no matching entity gives a separate "not existing"
			// message.
			if (!converter.Exists(search))
			{
				if (Logger.IsInfoEnabled())
					Logger.Info("search value not found => NOT VALID");

				var error = string.Format("Valore '{0}' non esistente", value);
				return new ValidationResult(false, error);
			}
			if (Logger.IsDebugEnabled())
				Logger.Debug("search value found => VALID");

			return ValidationResult.ValidResult;
		}
	}
}
