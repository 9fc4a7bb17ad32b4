using System;
using System.Diagnostics;
namespace SolraDex.AlyCE.Common.Authentication
{
    /// <summary>
    /// Monitora l'uso di una determinata funzione.
    /// </summary>
    public class ActivityMonitor
    {
        private ulong _counter;
        private readonly Stopwatch _stopwatch;
        #region Properties
        /// <summary>
        /// Nome della funzione monitorata
        /// </summary>
        public string Name { get; private set; }
        /// <summary>
        /// Numero di chiamate
        /// </summary>
        public long NumberOfCalls { get; private set; }
        /// <summary>
        /// Tempo di uso della funzione
        /// </summary>
        public TimeSpan Elapsed
        {
            get { return _stopwatch.Elapsed; }
        }
        /// <summary>
        /// Tempo di uso della funzione in millisecondi
        /// </summary>
        public long ElapsedMilliseconds
        {
            get { return _stopwatch.ElapsedMilliseconds; }
        }
        #endregion
        #region Constructors
        /// <summary>
        /// Inizializza una nuova istanza della classe <see cref="ActivityMonitor"/>.
        /// </summary>
        /// <param name="monitorName">Nome dell'attività da monitorare</param>
        public ActivityMonitor(string monitorName)
        {
            if (string.IsNullOrEmpty(monitorName))
                throw new ArgumentNullException("monitorName");
            Name = monitorName;
            _stopwatch = new Stopwatch();
        }
        #endregion
        /// <summary>
        /// Start di monitoraggio
        /// </summary>
        public void Start()
        {
            if (_counter == 0)
            {
                _stopwatch.Start();
                NumberOfCalls++;
            }
            _counter++;
        }
        /// <summary>
        /// Stop di monitoraggio
        /// </summary>
        public void Stop()
        {
            _counter--;
            if (_counter == 0)
                _stopwatch.Stop();
        }
        #region ToString
        /// <summary>
        /// Override per <see cref="object.ToString"/>.
        /// </summary>
        /// <returns>string that represents this instance</returns>
        public override string ToString()
        {
            return string.Format("Name: '{0}', NumberOfCalls: '{1}', Elapsed: '{2}', ElapsedMilliseconds: '{3}'",
                Name, NumberOfCalls, Elapsed, ElapsedMilliseconds);
        }
        #endregion
    }
}
