/*
 * Samples Windows performance counters for a list of machines and returns the values in a record
 * keyed by counter string. HWPerformance carries the machine names and counter paths. CPerformace
 * creates one PerformanceCounter per machine and counter at construction. On each request it reads
 * two samples 100 ms apart and stores the calculated value. Every public read runs under one lock
 * and refills the same ResultRecord instance, which is the object each caller gets back.
 */
using System.Collections.Generic;
using System.Diagnostics;
using System.Net;
using System.Threading;
using NLog;
using Newtonsoft.Json;

namespace WPF_Dispatch
{
    
    public class HWPerformance
    {
        /// <summary>
        /// Each entry is "Category/Counter" or "Category/Counter/Instance"; an entry with fewer
        /// than two parts makes getfirst throw.
        /// </summary>
        public List<string> Counters = new List<string>();
        public bool   EnableLog = false;
        public List<string> machine = new List<string>();
        public System.TimeSpan tLog = new System.TimeSpan(0);
      
    }

      public class ResultRecord
    {
        public string hostname = "";
        public Dictionary<string, string> counters = new Dictionary<string, string>();
    }


    public class CPerformace
    {
        private List<PerformanceCounter> _pc;
        private Logger logger = LogManager.GetLogger("HWCounters");
        private HWPerformance _config = new HWPerformance();
        private ResultRecord _mresult = new ResultRecord();
        private readonly object padlock = new object();   
        public CPerformace()
        {
            _config = new HWPerformance();
            _config.machine.Add(Dns.GetHostName());
            _config.Counters.Add(@"Processor/% Processor Time/_Total");
            _config.Counters.Add(@"Memory/Available MBytes");
            _config.tLog   = new System.TimeSpan(0);
            _config.EnableLog = false;
            getfirst();
        }

        private void getfirst()
        {
            int i = 0;
            // Counters are created machine by machine, then counter by counter. _Performance walks
            // the same nested order with its own index, so the two loops must stay aligned.
            _pc = new List<PerformanceCounter>(_config.Counters.Count * _config.machine.Count);
            foreach (string h in _config.machine)
                {
                    _mresult.hostname = h;
                    foreach (string c in _config.Counters)
                    {                       
                        _pc.Add(new PerformanceCounter());
                        string[] sc = c.Split('/');
                        // The local machine is the counter's default ("."); naming it is not
                        // supported on every platform.
                        if (h != Dns.GetHostName()) _pc[i].MachineName = h;
                        _pc[i].CategoryName = sc[0];
                        _pc[i].CounterName = sc[1];
                        if (sc.Length == 3) _pc[i].InstanceName = sc[2];
                        // Keys are the counter strings alone, so every machine shares one entry
                        // per counter string. "nc" stays until the first sample.
                        _mresult.counters[c] = "nc";
                        i++;
                    }
                }
        }

        
        public CPerformace(HWPerformance config)
        {
             _config  = config;
             getfirst();
        }
        
        
        
        private ResultRecord _Performance()
        {
            int i = 0;
            foreach (string h in _config.machine)
            {
                _mresult.hostname = h;
                foreach (string c in _config.Counters)
                {  
                      // A rate such as % Processor Time needs two raw samples, and the 100 ms
                      // sleep sets the interval between them. One call therefore takes at least
                      // 100 ms per counter per machine, which is 200 ms with the default two
                      // counters.
                      CounterSample ccl = _pc[i].NextSample();
                      Thread.Sleep(100);
                      _mresult.counters[c] = CounterSample.Calculate(ccl,_pc[i].NextSample()).ToString();
                       i++;
                }
            }
            // With several machines, later ones overwrite the same counter keys, and hostname ends
            // as the last machine.
            return _mresult;
        }
        
        
        
        
        
        public ResultRecord GetPerformace()
        {
            // The lock keeps concurrent calls from interleaving samples on the shared counters and
            // ResultRecord.
            lock (padlock)
            {
                return _Performance();
            }
        }

        public string GetSerialize()
        {
            lock (padlock)
            {
                return JsonConvert.SerializeObject(_Performance(),Formatting.None);
            }
        }
        
        
        public void LogData()
        {
            lock (padlock)
            {
                string msg = string.Format("HW COUNTERS : {0}", (JsonConvert.SerializeObject(_Performance(), Formatting.None)));
                logger.Log(NLog.LogLevel.Debug, msg);
            }
        }
    }
}
