/*
 * Builds a report print request, serializes it to JSON and starts it as a service program through
 * IStartProgramService, handing the outcome to a callback as a BoReportInfoResponse. A caller
 * fills Init through AddReport, adds per-report print settings with AddBeforePrintReport,
 * optionally fills CustomParams, and then calls StartAction. StartAction serializes the object
 * before starting the program, so changes made afterwards are not sent. Failures while starting
 * the program and failures while parsing the reply reach the same callback instead of being
 * thrown.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;
using System.Linq;
using SolraDex.AlyCE.UI.Common.Models;
using SolraDex.AlyCE.UI.Common.Services;
using Newtonsoft.Json;

namespace SolraDex.AlyCE.UI.Common.Messages
{
    /// <summary>
    /// The class carries DataContract, so Newtonsoft serializes only members marked DataMember. The
    /// IdAction constant and the private lists stay out of the JSON, and the collections travel
    /// through their array-returning properties.
    /// </summary>
    [DataContractAttribute]
    public class BoReportInfo
    {
        [DataContract]
        public class CInit
        {
            [DataContractAttribute]
            public class CReport
            {
                [DataMemberAttribute]
                public string TitoloReport;    // titolo del report
                [DataMemberAttribute]
                public string NomeReport;      // nome del report
                [DataMemberAttribute]
                public string PercorsoReport;  // percorso del report
                [DataMemberAttribute]
                public bool ReportPersonalizzato; // Indica se il report appartiene ad una commessa personalizzata
                [DataMemberAttribute]
                public OrientamentoReport OrientamentoReport; // Indica l'orientamento del report ( cd da consultazione ) verticale + parziale   orizzontale + parziale 
            }

            [DataMemberAttribute]
            public string ProgClassName;   // nome delle stampa del report
            [DataMemberAttribute]
            public string StringaSql;      // stringa sql che contiene i filtri applicati

            // inserimento di una vasta collezione di report
            private readonly List<CReport> _report;
            [DataMemberAttribute]
            public CInit.CReport[] Report { get { return _report.ToArray(); } }


            /// <summary>
            /// Empty strings rather than null, so a request with no filters still serializes these
            /// members as "".
            /// </summary>
            public CInit()
            {
                ProgClassName = "";
                StringaSql = "";
                _report = new List<CReport>();
            }

            /// <summary>
            /// Appends in call order with no duplicate check; the same file can be listed twice.
            /// </summary>
            public void AddReport(string titoloStampa, string nomeFile, string percorsoFile,
                bool personalizzato, OrientamentoReport orientamento)
            {
                _report.Add(new CReport
                {
                    TitoloReport = titoloStampa,
                    NomeReport = nomeFile,
                    PercorsoReport = percorsoFile,
                    ReportPersonalizzato = personalizzato,
                    OrientamentoReport = orientamento
                });
            }
        }

        [DataContractAttribute]
        public class CBeforePrint
        {
            [DataMemberAttribute]
            public bool ParamNameAsIndex;
            [DataMemberAttribute]
            public string SelectionFormula;   // formula di selezione per le righe del report
            /// <summary>
            /// Derived from Parametri, which is public and can be replaced; if it is set to null,
            /// this property, ParamNames and ParamValues throw during serialization.
            /// </summary>
            [DataMemberAttribute]
            public int Count { get { return Parametri.Count; } }
            // inserimento di una vasta collezione di parametri da aggiungere al report
            public Dictionary<string, string> Parametri;
            [DataMemberAttribute]
            public string[] ParamNames { get { return Parametri.Keys.ToArray(); } }
            [DataMemberAttribute]
            public string[] ParamValues { get { return Parametri.Values.ToArray(); } }

            // inserimento di una vasta collezione di sezioni(raggruppamenti) da costruire nel report
            private readonly List<string> _sezioniPaginaIniziale;
            [DataMemberAttribute]
            public string[] SezioniPaginaIniziale { get { return _sezioniPaginaIniziale.ToArray(); } }
            private readonly List<string> _sezioniLimiti;
            [DataMemberAttribute]
            public string[] SezioniLimiti { get { return _sezioniLimiti.ToArray(); } }
            private readonly List<string> _sezioniNote;
            [DataMemberAttribute]
            public string[] SezioniNote { get { return _sezioniNote.ToArray(); } }

            /// <summary>
            /// Each section list is seeded with one empty string, so a fresh instance serializes
            /// each section array as [""].
            /// </summary>
            public CBeforePrint()
            {
                Parametri = new Dictionary<string, string>(1);
                _sezioniPaginaIniziale = new List<string>(1);
                AddSezionePaginaIniziale("");
                _sezioniLimiti = new List<string>(1);
                AddSezioneLimiti("");
                _sezioniNote = new List<string>(1);
                AddSezioneNote("");

                ParamNameAsIndex = false;
                SelectionFormula = "";
            }

            /// <summary>
            /// Inserts at the front, so the newest section comes first and the seeded "" stays
            /// last: after AddSezioneNote("A") and then AddSezioneNote("B"), SezioniNote is
            /// ["B","A",""]. The other two Add methods behave the same.
            /// </summary>
            public void AddSezionePaginaIniziale(string sezione)
            {
                _sezioniPaginaIniziale.Insert(0, sezione);
            }

            public void AddSezioneLimiti(string sezione)
            {
                _sezioniLimiti.Insert(0, sezione);
            }

            public void AddSezioneNote(string sezione)
            {
                _sezioniNote.Insert(0, sezione);
            }

        }

        /// <summary>
        /// No member has the value 0, so an unset OrientamentoReport field holds 0, which matches
        /// no named orientation; AddReport always sets it.
        /// </summary>
        public enum OrientamentoReport
        {
            TsPortraitCd = 1,      // orientamento verticale del report ( cd consultazione)
            TsLandscapeCd = 2      // orientamento orizzontale del report ( cd consultazione)
        }

        /// <summary>
        /// Passed as the command code of the program started by StartAction.
        /// </summary>
        private const string IdAction = "100018";

        [DataMemberAttribute]
        public CInit Init;

        [DataMemberAttribute]
        // In input il Nome Report e il dictionary dei parametri
        public Dictionary<string, CBeforePrint> BeforePrintDictionary;
        // Dictionary custom dei parametri
        [DataMemberAttribute]
        public Dictionary<string, string> CustomParams;

        public BoReportInfo()
        {
            Init = new CInit();
            BeforePrintDictionary = new Dictionary<string, CBeforePrint>();
            CustomParams = new Dictionary<string, string>();
        }

        public string ToJson()
        {
            return JsonConvert.SerializeObject(this);
        }

        public CBeforePrint AddBeforePrintReport(string NomeReport)
        {
            // Dictionary.Add throws on a duplicate or null report name. The stored instance is
            // returned so the caller can fill it in place.
            BeforePrintDictionary.Add(NomeReport, new CBeforePrint());
            return BeforePrintDictionary[NomeReport];
        }

        public void StartAction(IStartProgramService caller, Action<BoReportInfoResponse> callback)
        {
            var ret = new BoReportInfoResponse();
            try
            {
                // With isModal true, isVoceTs false and isServiceRequest true, StartProgramInfo
                // sets IsVoceTs to (!true & false), which is false, and sets IsServiceRequest to
                // true.
                StartProgramInfo action = new StartProgramInfo(IdAction, true, false, true);
                // The key is not "json", so AddParam stores the serialized request without
                // HTML-encoding it.
                action.AddParam("SBUS_Param", this.ToJson());

                caller.StartProgram(action, new ExternalCallerInfoResponse(data =>
                {
                    try
                    {
                        // ret is replaced only when parsing succeeds; otherwise the empty response
                        // created above carries the error.
                        ret = new BoReportInfoResponse(data);
                    }
                    catch (Exception ex)
                    {
                        ret.LastError.Number = ex.HResult;
                        ret.LastError.Description = ex.Message;
                    }
                    callback(ret);
                }
                                                     ));
            }
            catch (System.Exception ex)
            {
                // Reached when building the request or calling StartProgram throws; the callback
                // then runs on the calling thread with the error.
                ret.LastError.Number = ex.HResult;
                ret.LastError.Description = ex.Message;
                callback(ret);
            }
        }
    }
}
