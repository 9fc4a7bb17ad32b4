using System;
using System.Runtime.Serialization;
using SolraDex.AlyCE.Common.Entities;
using System.Linq;

namespace SolraDex.AlyCE.Common.Authentication
{
	/// <summary>
	/// Un oggetto tramite il quale è possibile ricavare alcuni dati relativi ad una specifica
	/// applicazione AlyCE registrata all'interno del sistema.
	/// </summary>
	[DataContract(IsReference = true)]
	public class ApplicationInfo : IApplicationInfo
	{
		/// <summary>
		/// Internal so that only this assembly can register an application; the name is fixed at
		/// creation and must be non-empty.
		/// </summary>
		internal ApplicationInfo(string applicationName)
		{
			if (string.IsNullOrEmpty(applicationName))
				throw new ArgumentException("non può essere vuoto", "applicationName");

			this.Name = applicationName;
		}

		#region Public Properties

		/// <summary>
		/// Restituisce il nome dell'applicazione
		/// </summary>
		/// <remarks>E' il nome da utilizzare per richiedere l'apertura di una connessione</remarks>
		[DataMember]
		public string Name { get; internal set; }

		/// <summary>
		/// Restituisce la descrizione dell'applicazione
		/// </summary>
		[DataMember]
		public string Description { get; set; }

		/// <summary>
		/// Restituisce il namespace principale dell'applicazione
		/// </summary>
		/// <remarks>Da utilizzare nella costruzione del fully qualified class name delle classi</remarks>
		[DataMember]
		public string BaseNamespace { get; set; }

		#endregion

		public override string ToString()
		{
			return string.Format("{0} - {1}", this.Name, this.Description);
		}

		/// <summary>
		/// Ordinal, case-sensitive match on three exact names; these entities are always resolved
		/// from the CO_Extendibility component, whatever component the caller passes.
		/// </summary>
		private static Boolean IsExtendibility(String entityName)
		{
			return
				String.Equals(entityName, "AttributiEstesiValoriCO")
				|| String.Equals(entityName, "StatoAttualeCO")
				|| String.Equals(entityName, "PubblicazioneAttualeCO");
		}

		#region IApplicationInfo Members

		/// <summary>
		/// Restituisce le informazioni per la creazione di un Biz dato il nome della classe ed il nome del componente.
		/// </summary>
		/// <param name="bizName">Il nome del Biz per il quale restituire le informazioni. Non può essere nullo.</param>
		/// <param name="componentName">Il nome del componente al quale appartiene il Biz passato. Non può essere nullo.</param>
		/// <returns>Un oggetto <see cref="IActivationInfo"/> per l'attivazione del Biz richiesto.</returns>
		public IActivationInfo CreateBizActivationInfo(String bizName, String componentName)
		{
			if (string.IsNullOrEmpty(bizName))
				throw new ArgumentNullException("bizName", "Il nome del biz non può essere vuoto");

			if (string.IsNullOrEmpty(componentName))
				throw new ArgumentNullException("componentName", "Il nome del componente non può essere vuoto");

			// Biz classes live under the ".Biz." sub-namespace, e.g. BaseNamespace "X", component
			// "Sales", biz "OrderBiz" gives "X.Biz.Sales.OrderBiz" in assembly "X.Biz.Sales".
			string fullName = this.CreateFullBizClassNameBase(bizName, componentName, string.Empty);
			string assemblyName = this.CreateBizAssemblyName(componentName);
			return new ActivationInfo(fullName, assemblyName);            
		}

		/// <summary>
		/// Restituisce le informazioni per la creazione di una Entity dato il nome della classe ed il nome del componente.
		/// </summary>
		/// <param name="entityName">Il nome della Entity per il quale restituire le informazioni. Non può essere nullo.</param>
		/// <param name="componentName">Il nome del componente al quale appartiene la Entity passata. Non può essere nullo.</param>
		/// <returns>Un oggetto <see cref="IActivationInfo"/> per l'attivazione della Entity richiesta.</returns>
		public IActivationInfo CreateEntityActivationInfo(String entityName, String componentName)
		{
			if (string.IsNullOrEmpty(entityName))
				throw new ArgumentNullException("entityName", "Il nome dell'entity non può essere vuoto");

			if (string.IsNullOrEmpty(componentName))
				throw new ArgumentNullException("componentName", "Il nome del componente non può essere vuoto");

			// Redirect before building names so both the class name and the assembly name use
			// CO_Extendibility.
			if (IsExtendibility(entityName))
			{
				componentName = "CO_Extendibility";
			}

            // Entities use the plain assembly name, e.g. "X.Sales.Order" in assembly "X.Sales"; no
            // postfix is appended.
            string fullName = this.CreateFullClassNameBase(entityName, componentName, string.Empty);
			string assemblyName = this.CreateAssemblyName(componentName);
			return new ActivationInfo(fullName, assemblyName);
		}

        /// <summary>
        /// Restituisce le informazioni per la creazione di un Dto dato il nome della classe ed il nome del componente.
        /// </summary>
        /// <param name="dtoName">Il nome del Dto per il quale restituire le informazioni. Non può essere nullo.</param>
        /// <param name="componentName">Il nome del componente al quale appartiene la Dto passata. Non può essere nullo.</param>
        /// <returns>Un oggetto <see cref="IActivationInfo"/> per l'attivazione del Dto richiesto.</returns>
        public IActivationInfo CreateDTOActivationInfo(String dtoName, String componentName)
        {
            if (string.IsNullOrEmpty(dtoName))
                throw new ArgumentNullException("dtoName", "Il nome del dto non può essere vuoto");

            if (string.IsNullOrEmpty(componentName))
                throw new ArgumentNullException("componentName", "Il nome del componente non può essere vuoto");

            // The "DTO." prefix puts the class in a DTO sub-namespace, then every "Alyante."
            // occurrence becomes "FenriVia."; with BaseNamespace "Alyante.Core", component
            // "Sales", dto "Order" this gives "FenriVia.Core.Sales.DTO.Order". If
            // BaseNamespace has no "Alyante." the replace does nothing.
            String fullName = this.CreateFullClassNameBase("DTO." + dtoName, componentName, string.Empty).Replace("Alyante.", "FenriVia.");
            String assemblyName = this.CreateAssemblyName(componentName + ".DTO");
            // The same replacement is applied to the assembly name so it matches the namespace,
            // e.g. "FenriVia.Core.Sales.DTO".
            assemblyName = assemblyName.Replace("Alyante.", "FenriVia.");
            return new ActivationInfo(fullName, assemblyName);
        }

		/// <summary>
		/// Restituisce le informazioni per la creazione del Dal di un Biz dato il nome della classe ed il nome del componente.
		/// </summary>
		/// <param name="bizName">Il nome del Biz per il quale restituire il dal associato. Non può essere nullo.</param>
		/// <param name="componentName">Il nome del componente al quale appartiene il Biz passato. Non può essere nullo.</param>
		/// <returns>Un oggetto <see cref="IActivationInfo"/> per l'attivazione del Dal del Biz richiesto.</returns>
		public IActivationInfo CreateDalActivationInfo(String bizName, String componentName)
		{
			if (string.IsNullOrEmpty(bizName))
				throw new ArgumentNullException("bizName", "Il nome del biz non può essere vuoto");

			if (string.IsNullOrEmpty(componentName))
				throw new ArgumentNullException("componentName", "Il nome del componente non può essere vuoto");

			// The Dal shares the Biz assembly and namespace; only the "Dal" suffix differs, e.g.
			// "X.Biz.Sales.OrderBizDal".
			string fullName = this.CreateFullBizClassNameBase(bizName, componentName, "Dal");
			string assemblyName = this.CreateBizAssemblyName(componentName);

			return new ActivationInfo(fullName, assemblyName);
		}

		/// <summary>
		/// Restituisce le informazioni per la creazione della chiave di una Entity dato il nome della entity e il nome del componente.
		/// </summary>
		/// <param name="entityName">Il nome dell' Entity per il quale restituire la chiave associata. Non può essere nullo.</param>
		/// <param name="componentName">Il nome del componente al quale appartiene l'Entity passata. Non può essere nullo.</param>
		/// <returns>Un oggetto <see cref="IActivationInfo"/> per l'attivazione della chiave dell'Entity richiesta.</returns>
		public IActivationInfo CreateKeyActivationInfo(String entityName, String componentName)
		{
			if (string.IsNullOrEmpty(entityName))
				throw new ArgumentNullException("entityName", "Il nome dell' entity non può essere vuoto");

			if (string.IsNullOrEmpty(componentName))
				throw new ArgumentNullException("componentName", "Il nome del componente non può essere vuoto");

			if (IsExtendibility(entityName))
			{
				componentName = "CO_Extendibility";
			}

			String assemblyName = this.CreateAssemblyName(componentName);

			// The key is a nested type, hence "+": for entity "Sub.Order" in assembly "X.Sales"
			// the name is "X.Sales.Sub.Order+OrderKey", using only the last dot-separated segment
			// for the key name.
			return new ActivationInfo(String.Format("{0}.{1}+{2}Key", assemblyName, entityName, entityName.Split('.').Last()), assemblyName);
		}

		/// <summary>
		/// Restituisce le informazioni per la creazione di un Set di una Entity dato il nome della entity e il nome del componente.
		/// </summary>
		/// <param name="entityName">Il nome dell' Entity per il quale restituire il Set associata. Non può essere nullo.</param>
		/// <param name="componentName">Il nome del componente al quale appartiene l'Entity passata. Non può essere nullo.</param>
		/// <returns>Un oggetto <see cref="IActivationInfo"/> per l'attivazione del Set dell'Entity richiesta.</returns>
		public IActivationInfo CreateSetActivationInfo(String entityName, String componentName)
		{
			if (string.IsNullOrEmpty(entityName))
				throw new ArgumentNullException("entityName", "Il nome dell' entity non può essere vuoto");

			if (string.IsNullOrEmpty(componentName))
				throw new ArgumentNullException("componentName", "Il nome del componente non può essere vuoto");

			if (IsExtendibility(entityName))
			{
				componentName = "CO_Extendibility";
			}
            
			String assemblyName = this.CreateAssemblyName(componentName);

			// The set is a sibling type with the "Set" suffix, e.g. "X.Sales.OrderSet".
			return new ActivationInfo(string.Format("{0}.{1}Set", assemblyName, entityName), assemblyName);
		}

		/// <summary>
		/// Restituisce le informazioni per la creazione di un ObjectParam di un Biz dato il nome del Biz ed il nome del componente.
		/// </summary>
		/// <param name="bizName">Il nome del Biz per il quale restituire le informazioni. Non può essere nullo.</param>
		/// <param name="componentName">Il nome del componente al quale appartiene il Biz passato. Non può essere nullo.</param>
		/// <returns>Un oggetto <see cref="IActivationInfo"/> per l'attivazione del ObjectParam del Biz richiesto.</returns>
		public IActivationInfo CreateObjectParamActivationInfo(String bizName, String componentName)
		{
			if (string.IsNullOrEmpty(bizName))
				throw new ArgumentNullException("bizName", "Il nome del biz non può essere vuoto");

			if (string.IsNullOrEmpty(componentName))
				throw new ArgumentNullException("componentName", "Il nome del componente non può essere vuoto");

			// Unlike Dal, the ObjectParam uses the plain assembly, not the ".Biz." one, e.g.
			// "X.Sales.OrderBizObjectParam".
			String fullName = this.CreateFullClassNameBase(bizName, componentName, "ObjectParam");
			String assemblyName = this.CreateAssemblyName(componentName);
			return new ActivationInfo(fullName, assemblyName);
		}

		#endregion

		#region helpers

		private String CreateFullClassNameBase(String className, String componentName, String postfix)
		{
			var assemblyName = this.CreateAssemblyName(componentName);
			return String.Format("{0}.{1}{2}", assemblyName, className, postfix);
		}

		private String CreateFullBizClassNameBase(String className, String componentName, String postfix)
		{
			var assemblyName = this.CreateBizAssemblyName(componentName);
			return String.Format("{0}.{1}{2}", assemblyName, className, postfix);
		}

		public static string ExtractBizNameFromType(Type bizType)
		{
			string assemblyPartialName = TypeExtensionActivationInfo.ExtractPartialAssemblyName(bizType);
			// Removes the partial assembly name prefix and the dot after it, so a type
			// "X.Biz.Sales.OrderBiz" yields "OrderBiz" when the prefix is "X.Biz.Sales"; Replace
			// removes every occurrence, not just the leading one.
			return bizType.FullName.Replace(assemblyPartialName, string.Empty).TrimStart('.');
		}

		private String CreateAssemblyName(String componentName)
		{
			// With a null BaseNamespace the result starts with ".", so BaseNamespace must be set
			// before any name is built.
			return this.BaseNamespace + "." + componentName;
		}

		private String CreateBizAssemblyName(String componentName)
		{
			return this.BaseNamespace + ".Biz." + componentName;
		}

		private String CreateWebApiAssemblyName(String componentName)
		{
			return this.BaseNamespace + ".Services." + componentName;
		}

		#endregion
	}
}
