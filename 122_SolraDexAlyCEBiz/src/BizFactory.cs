namespace SolraDex.AlyCE.Biz
{
    using System;

    using SolraDex.AlyCE.Common;
    using SolraDex.AlyCE.Common.Diagnostics;
    using SolraDex.AlyCE.Common.Exceptions;
    using SolraDex.AlyCE.Common.Messages;
    using SolraDex.AlyCE.MetaData.Descriptors;
    using SolraDex.AlyCE.Services;
    using SolraDex.AlyCE.Shared.Diagnostics;

    /// <summary>
    /// Implementazione dell'Abstract Factory per l'instanziamento dei Biz
    /// </summary>
    public class BizFactory : IBizFactory
    {
        #region Fields

        private static readonly ILogManager Logger = FrameworkServices.FwLogger;

        #endregion

        #region Public Methods

        /// <summary>
        /// Instanzia un particolare Biz associato ad un'applicazione e ad un'interfaccia generica come argomento
        /// </summary>
        /// <typeparam name="TBiz">Interfaccia generica che descrive il Biz</typeparam>
        /// <returns>Istanza tipizzata del biz</returns>
        public TBiz CreateBiz<TBiz>() where TBiz : class, IBiz
        {
            var typeArg = typeof(TBiz);
            // Lookup by name depends on the interface naming rule, so a class type argument is
            // rejected.
            if (typeArg.IsInterface == false)
            {
                throw new ArgumentException(string.Format("Generic TBiz type '{0}' should be an interface", typeArg.Name));
            }

            // Service-activated bizes are found by assembly and class name derived from the
            // interface, not through the descriptor registry.
            if (typeof(IBizServiceActivation).IsAssignableFrom(typeArg))
            {
                return InternalCreateObj<TBiz>(typeArg);
            }

            // The leading "I" of the interface name is dropped to get the registered biz name, for
            // example IOrdineBiz becomes OrdineBiz.
            string bizName = typeArg.Name.Substring(1);
            return (TBiz)CreateBiz(bizName);
        }

        /// <summary>
        /// Instanzia un particolare Biz associato ad una specifica assembly e ad un'interfaccia di tipo "argomento"
        /// </summary>
        /// <param name="assemblyName">Assembly che ospita l'implementazione del Biz</param>
        /// <param name="fullClassName">Classe che implementa il Biz</param>
        /// <typeparam name="TBiz">Interfaccia generica che descrive il Biz</typeparam>
        /// <returns>Istanza del biz come Interfaccia generica</returns>
        /// <remarks>Se il Biz non viene trovato nell'assembly specificato cerca tra tutte le assembly attualmente caricate in memoria (domain root)</remarks>
        public TBiz CreateBiz<TBiz>(string assemblyName, string fullClassName)
        {
            // The cast throws InvalidCastException when the created object does not implement
            // TBiz.
            return (TBiz)FactoryBase.CreateInstance(assemblyName, fullClassName);
        }

        /// <summary>
        /// Instanzia un biz a partire dal suo nome (ad esempio per le gterminologie da configurazione)
        /// </summary>
        /// <param name="bizName">Nome del biz</param>
        /// <returns>Istanza del biz</returns>
        public IBiz CreateBiz(string bizName)
        {
            IBizDescriptor bizDescriptor = FrameworkServices.DescriptorProvider.FindDescriptorsFromBizName(bizName);
            if (bizDescriptor == null)
            {
                // An unknown biz name is reported as an AlyCEException with the name as its
                // message argument, not as a null result.
                throw new AlyCEException(MessageCodes.InvalidBSAssociationCode, new[] { bizName }, null);
            }

            // The "as" cast gives null, not an exception, when the created object is not an IBiz.
            return CreateInstance(bizDescriptor) as IBiz;
        }

        /// <summary>
        /// Instanzia un biz a partire dal nome della root entity mediante opportuno meccanismo di associazione
        /// </summary>
        /// <param name="entityRootName">Nome della root entity</param>
        /// <returns>Istanza del biz</returns>
        public IBiz CreateBizFromEntityRoot(string entityRootName)
        {
            IEntityDescriptor enDescriptor = FrameworkServices.DescriptorProvider.FindDescriptorsFromRootEntityName(entityRootName);
            if (enDescriptor == null)
            {
                throw new AlyCEException(MessageCodes.InvalidRootAssociationCode, new[] { entityRootName }, null);
            }

            // This goes through the entity descriptor to the biz descriptor linked to it.
            return CreateInstance(enDescriptor.BizDescriptor) as IBiz;
        }

        /// <summary>
        /// Instanzia un particolare Service associato ad un'applicazione e ad un'interfaccia generica come argomento
        /// </summary>
        /// <typeparam name="TService">Interfaccia generica che descrive il Service</typeparam>
        /// <returns>Istanza tipizzata del biz</returns>
        public TService CreateService<TService>() where TService : class, IServiceActivation
        {
            // Create object
            var typeArg = typeof(TService);
            if (typeArg.IsInterface == false)
            {
                throw new ArgumentException(string.Format("Generic TService type '{0}' should be an interface", typeArg.Name));
            }

            if (typeof(IServiceActivation).IsAssignableFrom(typeArg) == false)
            {
                throw new ArgumentException(string.Format("Generic TService type '{0}' should implement 'IServiceActivation' interface", typeArg.Name));
            }

            return InternalCreateObj<TService>(typeArg);
        }

        #endregion

        #region Private Methods

        /// <summary>
        /// Metodo di creazione generico a partire dall'interfaccia descrittore
        /// </summary>
        /// <typeparam name="T">Oggetto interfaccia da restituire</typeparam>
        /// <param name="type">Descrittore da cui recuperare le informazioni di istanziamento</param>
        /// <returns>Oggetto creato</returns>
        private T InternalCreateObj<T>(Type type) where T : class
        {
            if (type == null)
            {
                throw new ArgumentNullException("type");
            }

            // Recupero Assembly name e nome classe dall'assembly QualifiedName
            string assemblyQualifiedName = type.Assembly.FullName;
            // Keeps only the simple assembly name, which is the part of FullName before the first
            // comma.
            assemblyQualifiedName = assemblyQualifiedName.Substring(0, assemblyQualifiedName.IndexOf(','));

            // The assembly name must contain a dot; without one, LastIndexOf returns -1 and
            // Substring throws.
            int indLastSep = assemblyQualifiedName.LastIndexOf('.');
            var assemblyAppName = assemblyQualifiedName.Substring(0, indLastSep);
            var assemblyNmSpaceNameEnd = assemblyQualifiedName.Substring(indLastSep);

            // Inserts ".Biz" before the last name segment, for example A.B.Contracts becomes
            // A.B.Biz.Contracts. The class name is the interface name without its leading "I".
            string assemblyName = string.Format("{0}.Biz{1}", assemblyAppName, assemblyNmSpaceNameEnd);

            string objName = type.Name.Substring(1);

            if (Logger.IsDebugEnabled())
            {
                Logger.Debug("CreateBiz: AssemblyName='{0}', ClassName='{1}'", assemblyName, objName);
            }

            string fullClassName = string.Format("{0}{1}{2}", assemblyName, '.', objName);
            return CreateBiz<T>(assemblyName, fullClassName);
        }

        /// <summary>
        /// Metodo per la creazione del biz
        /// </summary>
        /// <param name="bd">Descrittore del biz</param>
        /// <returns>Oggetto biz</returns>
        /// <remarks>Lancia eccezione specifica se non riesce ad istanziare il biz</remarks>
        private static object CreateInstance(IBizDescriptor bd)
        {
            // Activation data comes only from the descriptor's type info.
            return FactoryBase.CreateInstance(bd.TypeInfoDescriptor.Activation);
        }

        #endregion
    }
}
