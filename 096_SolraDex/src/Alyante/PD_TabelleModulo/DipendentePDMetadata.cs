using System.ComponentModel;
using System.ComponentModel.DataAnnotations;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;

namespace SolraDex.Alyante.PD_TabelleModulo {
	[MetadataType(typeof(DipendentePD_Validations))]
	public partial class DipendentePD {

		/// <summary>
		/// This runs once before the type is first used. It registers DipendentePD_Validations so
		/// TypeDescriptor readers see its attributes on DipendentePD.
		/// </summary>
		static DipendentePD() {
			// Registrazione del metadata per l'integrazione con Managedproperty
			// Forza la creazione delle personalizzazioni dell'Entità.
			TypeDescriptor.AddProviderTransparent(new AssociatedMetadataTypeTypeDescriptionProvider(typeof(DipendentePD), typeof(DipendentePD_Validations)), typeof(DipendentePD));
		}
	}
}
