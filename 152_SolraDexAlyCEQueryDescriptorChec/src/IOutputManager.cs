using System.ComponentModel;

namespace SolraDex.AlyCE.QueryDescriptorChecker
{
    /// <summary>
    /// Priority Level enum
    /// </summary>
    public enum PriorityLevel
    {
        /// <summary>
        ///  <para>Debugging trace. Used for internal system debugging. Notate the
        ///   message at this priority.</para></summary>
        Debug  = 0,
        
        /// <summary>
        ///   <para>Informational message. Used for normal feedback/progress feedback.</para>
        /// </summary>
        Info   = 1,
        
        /// <summary>
        /// <para>Warning conditions. Used for deprecation notices or to indicate to the user that further action may be
        /// necessary.</para>
        /// </summary>
        Warning= 2,

        /// <summary>
        /// <para>Error conditions. These may be fatal to the operation of the component or an application.</para>
        /// </summary>
        Error  = 3
    }

    /// <summary>
    /// Interface to create an output mangear
    /// </summary>
    public interface IOutputManager:INotifyPropertyChanged
    { 
        /// <summary>
        /// To inform a message to output window
        /// </summary>
        /// <param name="message"></param>
        /// <param name="priority"></param>
        void Inform(string message, PriorityLevel priority);
    }
}
