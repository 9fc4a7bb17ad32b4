namespace SolraDex.AlyCE.DomainModel.Extension
{
    using System;
    using System.ComponentModel;
    using System.Linq;
    using System.Runtime.CompilerServices;
    using SolraDex.AlyCE.Common;
    using SolraDex.AlyCE.Common.Diagnostics;
    using SolraDex.AlyCE.Shared.Diagnostics;

    /// <summary>
    /// Gestore delle estensioni registrate che specifica l'esecuzione automatica
    /// dei metodi chiamanti su tutte le estensioni.
    /// </summary>
    /// <typeparam name="T">Il tipo dell'elemento da estendere.</typeparam>
    public class ExtendersExecutorAutoExecute<T> : ExtendersExecutorBase<T> where T : class
    {
        /// <summary>
        /// Esegue un metodo in tutte le estensioni registrate.
        /// </summary>
        /// <param name="args">Gli argomenti del metodo.</param>
        /// <param name="memberName">Il nome del metodo chiamante (da non specificare).</param>
        protected void ExecuteMemberInExecutors(System.EventArgs args, [CallerMemberName]string memberName = "")
        {
            // With no extenders, the argument array and the reflection lookup are skipped.
            if (this.RegisteredExtenders.Count > 0)
                this.ExecuteMemberInExecutors(new object[] { args }, memberName);
        }

        /// <summary>
        /// Esegue un metodo in tutte le estensioni registrate.
        /// </summary>
        /// <param name="arg1">Gli argomento del metodo.</param>
        /// <param name="arg2">Il secondo argomento.</param>
        /// <param name="memberName">Il nome del metodo chiamante (da non specificare).</param>
        protected void ExecuteMemberInExecutors(object arg1, object arg2, [CallerMemberName]string memberName = "")
        {
            if (this.RegisteredExtenders.Count > 0)
                this.ExecuteMemberInExecutors(new object[] { arg1, arg2 }, memberName);
        }

        /// <summary>
        /// Esegue un metodo in tutte le estensioni registrate.
        /// </summary>
        /// <param name="arg1">Gli argomento del metodo.</param>
        /// <param name="arg2">Il secondo argomento.</param>
        /// <param name="arg3">Il terzo argomento.</param>
        /// <param name="memberName">Il nome del metodo chiamante (da non specificare).</param>
        protected void ExecuteMemberInExecutors(object arg1, object arg2, object arg3, [CallerMemberName]string memberName = "")
        {
            if (this.RegisteredExtenders.Count > 0)
                this.ExecuteMemberInExecutors(new object[] { arg1, arg2, arg3 }, memberName);
        }

        /// <summary>
        /// Esegue un metodo in tutte le estensioni registrate.
        /// </summary>
        /// <param name="args">La lista di parametri da utilizzare per la chiamata al metodo.</param>
        /// <param name="memberName">Il nome del metodo da invocare.</param>
        /// <exception cref="ArgumentNullException">args è null.</exception>
        private void ExecuteMemberInExecutors(object[] args, string memberName = "")
        {
            if (args == null)
                throw new ArgumentNullException("args");

            Type[] argsType = new Type[args.Length];
            for (int argIndex = 0; argIndex < args.Length; argIndex++)
            {
                // A null argument has no runtime type, so its slot stays null.
                argsType[argIndex] = args[argIndex] == null ? null : args[argIndex].GetType();
            }

            // The method is found by the exact runtime types of the arguments, so a derived
            // argument type may match no overload and give null. With a null argument, the
            // method is found by name and by parameters that accept the given arguments.
            var mi = args.Contains(null)
                ? typeof(T).GetMethods().FirstOrDefault(m => m.Name == memberName
                    && m.GetParameters().Length == args.Length
                    && m.GetParameters().Select((p, i) => args[i] == null
                        ? !p.ParameterType.IsValueType || Nullable.GetUnderlyingType(p.ParameterType) != null
                        : p.ParameterType.IsInstanceOfType(args[i])).All(ok => ok))
                : typeof(T).GetMethod(memberName, argsType);

            int totalExtender = this.RegisteredExtenders.Count;
            for (int currentExtender = 0; currentExtender < totalExtender; currentExtender++)
            {
                // Extenders run in registration order.
                var logger = CommonLogManager.FrameworkInstance;
                var extender = this.RegisteredExtenders[currentExtender];
                var extenderName = extender.GetType().Name;
                if (logger.IsDebugEnabled())
                    logger.Debug("Invoking extender '{0}' ('{1}' of '{2}')", extenderName, currentExtender + 1, totalExtender);

                // An exception from an extender goes to the caller and stops the rest of the
                // extenders.
                mi.Invoke(extender, args);

                if (logger.IsDebugEnabled())
                    logger.Debug("Extender '{0}' invoked", extenderName);
                // Cancel is checked after each extender, so setting Cancel stops all extenders
                // after that one.
                if (args.OfType<CancelEventArgs>().Any(a => a.Cancel))
                {
                    if (logger.IsInfoEnabled())
                        logger.Info("CancelEventArgs.Cancel 'TRUE' detected: plugin execution interrupted");
                    break;
                }
            }
        }
    }
}
