// The test module, named the way the metadata's naming rule wants it for component "Test":
// the in-memory rows of Documento, and the long-operation biz ElaboraBiz with its implementation
// ElaboraBizDal (the biz's "Dal" class) and its startup parameter Elabora.
using System;
using System.Collections.Generic;
using System.IO;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.LongOperationEngine;
using SolraDex.AlyCE.Shared;

namespace SolraDex.Alyante.Test
{
    /// <summary>A row of DOC_TESTATA as the in-memory executor reads it.</summary>
    public class DocumentoRow : IGetPropertyValue
    {
        public int Azienda { get; set; }
        public int Numero { get; set; }
        public string Cliente { get; set; }
        public decimal? Totale { get; set; }

        public object GetPropertyValue(string propertyName)
        {
            return GetType().GetProperty(propertyName).GetValue(this, null);
        }
    }

    [DataContract(IsReference = true)]
    public class Elabora : BaseEntity
    {
        [DataMember]
        public int Anno { get; set; }

        /// <summary>Makes the implementation fail in its Execute stage.</summary>
        [DataMember]
        public bool Fallisci { get; set; }
    }
}

namespace SolraDex.Alyante.Biz.Test
{
    using SolraDex.Alyante.Test;

    public class ElaboraBiz : BaseLongOperationBiz<Elabora>
    {
        /// <summary>The stages the biz and its implementation went through, in order.</summary>
        public static readonly List<string> Stages = new List<string>();

        protected override string MetaDataBizName
        {
            get { return "ElaboraBiz"; }
        }

        public override void Execute()
        {
            lock (Stages) Stages.Add("Biz.Execute " + CustomParams.Anno);
        }
    }

    public class ElaboraBizDal : LongOperationBaseImpl<Elabora>
    {
        protected override string MetaDataBizName
        {
            get { return "ElaboraBiz"; }
        }

        public override void Execute()
        {
            if (CurrentBiz.CustomParams.Fallisci)
                throw new InvalidOperationException("elaborazione fallita");
            lock (ElaboraBiz.Stages) ElaboraBiz.Stages.Add("Impl.Execute");
        }

        /// <summary>The report of the run: a PDF in the operation's output folder.</summary>
        public override void OutputIssue()
        {
            File.WriteAllText(Path.Combine(CurrentBiz.OutputConfig.OutputPaths[0], "elabora.pdf"), "%PDF-1.4");
            lock (ElaboraBiz.Stages) ElaboraBiz.Stages.Add("Impl.OutputIssue");
        }
    }
}
