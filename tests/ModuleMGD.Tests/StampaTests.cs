using System;
using System.IO;
using System.Linq;
using System.Text;
using ModuleCO.Tests;
using System.Collections.Generic;
using System.Reflection;
using SolraDex.Alyante.Biz.MG_Documenti;
using SolraDex.Alyante.MG_Documenti;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.BuiltinStartUp;
using SolraDex.AlyCE.LongOperationEngine;
using Xunit;

namespace ModuleMGD.Tests
{
    /// <summary>
    /// The services of the documents beside the engine: the PDF export through the printing COM
    /// server of the session's VB6 bridge, and the agents' codes.
    /// </summary>
    [Collection("Session")]
    public class StampaTests : IDisposable
    {
        private readonly CoSession _session = MgdSession.Documenti();

        public StampaTests()
        {
            // The VB6 bridge of the session, opened with the application user's password.
            FakeSql.Answer("FW07_PWD", new object[] { "FW07_PWD", "FW07_USERNAME" }, new object[] { "apppwd", "mario" });
            SessionUtils.AddComWrapper();
        }

        public void Dispose()
        {
            _session.Dispose();
        }

        [Fact]
        public void ExportPDF_WritesTheDocumentAsAPdfFileInTheTempFolder()
        {
            FileInfo file;
            using (var service = new BizFactory().CreateService<IExportPDFDocumentoService>())
            {
                service.Initialize();
                Assert.True(service.Execute(new ExportPDFDocumentoParams("Documento di trasporto", 1, "1001"), out file));
            }

            try
            {
                Assert.Equal(Path.GetTempPath().TrimEnd(Path.DirectorySeparatorChar), file.DirectoryName);
                Assert.Equal(".pdf", file.Extension);
                var text = Encoding.GetEncoding(1252).GetString(File.ReadAllBytes(file.FullName));
                Assert.StartsWith("%PDF-", text);
                Assert.Contains("(Documento di trasporto)", text);
                Assert.Contains("(Documento: 1001)", text);
            }
            finally
            {
                file.Delete();
            }
        }

        [Fact]
        public void ExportPDF_RefusesParametersMissingOrAServiceNotInitialized()
        {
            FileInfo file;
            using (var service = new BizFactory().CreateService<IExportPDFDocumentoService>())
            {
                Assert.Throws<InvalidOperationException>(() => service.Execute(new ExportPDFDocumentoParams("Titolo", 1, "1001"), out file));
                service.Initialize();
                Assert.Throws<ArgumentNullException>(() => service.Execute(null, out file));
                // The server writes no file without a document: the export reports it.
                Assert.False(service.Execute(new ExportPDFDocumentoParams("Titolo", 1, null), out file));
                Assert.False(file.Exists);
            }
        }

        /// <summary>The long operation of the PDF export with its biz, started for the request.</summary>
        private static ExportPDFDocumentoLopMGBizDal Operazione(OutputConfigRequest output)
        {
            var biz = (ExportPDFDocumentoLopMGBiz)Activator.CreateInstance(typeof(ExportPDFDocumentoLopMGBiz));
            var operation = new LongOperation { StartupParameter = new ExportPDFDocumentoLopMG { NumReg = "1001" }, OutputConfig = output };
            typeof(BaseLongOperationBiz<ExportPDFDocumentoLopMG>).GetProperty("Operation").GetSetMethod(true).Invoke(biz, new object[] { operation });
            return new ExportPDFDocumentoLopMGBizDal { CurrentBiz = biz };
        }

        [Fact]
        public void ExportPDFLongOperation_CopiesTheExportedDocumentIntoTheOutputFolder()
        {
            var folder = Path.Combine(Path.GetTempPath(), "MgdTests-" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(folder);
            try
            {
                var operazione = Operazione(new OutputConfigRequest
                {
                    IsReportOutputRequested = true, ReportName = "Documento di trasporto", ReportFormat = ReportFormat.CrystalReport,
                    IsPathValidated = true, OutputPaths = new List<string> { folder }
                });

                Assert.Empty(operazione.TryValidate());
                operazione.Execute();

                var pdf = Assert.Single(Directory.GetFiles(folder, "*.pdf"));
                Assert.Contains("(Documento: 1001)", Encoding.GetEncoding(1252).GetString(File.ReadAllBytes(pdf)));
            }
            finally
            {
                Directory.Delete(folder, true);
            }
        }

        [Fact]
        public void ExportPDFLongOperation_AsksForACrystalReportAndAValidatedPath()
        {
            var operazione = Operazione(new OutputConfigRequest { IsReportOutputRequested = true, ReportName = "DDT", ReportFormat = ReportFormat.PDF, OutputPaths = new List<string>() });

            var error = Assert.Single(operazione.TryValidate());
            Assert.Contains("'CrystalReport' expected", error.ErrorMessage);
            Assert.Throws<InvalidOperationException>(() => operazione.Execute());
        }

        [Fact]
        public void Agenti_CodeAndIdAreReadFromTheAgentsOfTheCompany()
        {
            FakeSql.Answer("MG17_AGENTI", new object[] { "MG17_IDAGENTE:Int32", "MG17_DITTA_CG18:Decimal", "MG17_AGENTE" },
                new object[] { 7, 1m, "AG01" }, new object[] { 8, 2m, "AG01" });
            using (var agenti = new BizFactory().CreateService<IDocumentoTestataAgentiService>())
            {
                Assert.Equal(7, agenti.GetIDAgenteFromCodice("AG01"));
                Assert.Equal(0, agenti.GetIDAgenteFromCodice("AG99"));
                Assert.All(FakeSql.CommandsOn("MG17_AGENTE =").Select(c => c.Parameter("codiceDitta")), d => Assert.Equal(1m, Convert.ToDecimal(d)));

                FakeSql.Answer("MG17_AGENTI", new object[] { "MG17_AGENTE", "MG17_IDAGENTE:Int32" }, new object[] { "AG01", 7 }, new object[] { "AG02", 8 });
                Assert.Equal("AG02", agenti.GetCodiceAgenteFromID(8));
                Assert.Equal("", agenti.GetCodiceAgenteFromID(9));
            }
        }
    }
}
