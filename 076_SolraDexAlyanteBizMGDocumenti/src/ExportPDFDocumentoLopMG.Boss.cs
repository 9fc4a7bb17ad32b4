/*
 * Long operation that exports one document, identified by NumReg in the biz's CustomParams, to a
 * PDF using a Crystal report. TryValidate collects every problem with CustomParams and
 * OutputConfig. Execute then reads those objects without null checks, requires a validated path,
 * generates the file through IExportPDFDocumentoService and copies it into the single configured
 * output path. Generation runs under a static lock, so concurrent operations in one process
 * produce reports one at a time. A failed generation is logged together with any session errors
 * and then raised as LongOperationException.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.Dal;
using SolraDex.AlyCE.LongOperationEngine;
using SolraDex.AlyCE.Services;
using SolraDex.Alyante.CO_Extendibility;
using DomainModel = SolraDex.Alyante.MG_Documenti;
using SolraDex.AlyCE.Shared.Diagnostics;
using SolraDex.AlyCE.Common.Messages;
using System.ComponentModel.DataAnnotations;
using System.Data;
using SolraDex.Alyante.MG_Documenti;
using System.IO;
using SolraDex.AlyCE.Protocol;

namespace SolraDex.Alyante.Biz.MG_Documenti
{
	public class ExportPDFDocumentoLopMGBizDal : LongOperationBaseImpl<ExportPDFDocumentoLopMG>
  {
    private static readonly ILogManager Logger = FrameworkServices.Logger;

    private static readonly object SyncLock = new object();

    public override IEnumerable<ValidationResult> TryValidate()
    {
      var enumerable = base.TryValidate();
      // Uses the base results directly if they are already a list; otherwise copies them into one
      // so more errors can be appended.
      var validationResults = enumerable as IList<ValidationResult> ?? enumerable.ToList();

      var currentBiz = CurrentBiz;
      var customParams = currentBiz.CustomParams;
      // A null CustomParams or OutputConfig ends validation early, since the later checks would
      // dereference it. Past that point every check runs, so all remaining problems are reported
      // together.
      if (null == customParams)
      {
        validationResults.Add(new ValidationResult("invalid 'CustomParams': null"));
        return validationResults;
      }

      var outputRequest = currentBiz.OutputConfig;
      if (null == outputRequest)
      {
        validationResults.Add(new ValidationResult("invalid 'OutputRequest': null"));
        return validationResults;
      }

      if (!outputRequest.IsReportOutputRequested)
      {
        validationResults.Add(new ValidationResult("invalid 'OutputRequest.IsReportOutputRequested': expected 'True' but was 'False'"));
      }

      var reportName = outputRequest.ReportName;
      if (string.IsNullOrEmpty(reportName))
      {
        validationResults.Add(new ValidationResult("invalid 'OutputRequest.ReportName': null"));
      }

      var reportFormat = outputRequest.ReportFormat;
      // Any format other than CrystalReport is rejected, and the message names the actual value.
      if (ReportFormat.CrystalReport != reportFormat)
      {
        var msg = string.Format("invalid 'OutputRequest.ReportFormat': 'CrystalReport' expected but was '{0}'", reportFormat);
        validationResults.Add(new ValidationResult(msg));
      }

      return validationResults;
    }

    public override void Execute()
    {
      base.Execute();

      var currentBiz = CurrentBiz;

      var outputRequest = currentBiz.OutputConfig;
      
      // Checked here rather than in TryValidate; an unvalidated path aborts before any report is
      // generated.
      if (!outputRequest.IsPathValidated)
      {
        const string msg = "'IsPathValidated' false";
        throw new InvalidOperationException(msg);
      }
      
      var reportName = outputRequest.ReportName;

      var session = FrameworkServices.Session;
      var userConfiguration = ((IClientSession)session).UserConfiguration;

      // int.Parse throws FormatException on a non-numeric company code and ArgumentNullException
      // on null.
      var cod = int.Parse(userConfiguration.CompanyCode);

      var customParams = currentBiz.CustomParams;
      var numreg = customParams.NumReg;

      var bf = new BizFactory();
      using (var documentoService = bf.CreateService<IExportPDFDocumentoService>())
      {
        documentoService.Initialize();

        FileInfo pdfFile;
        bool generated;
        // The lock object is static, so it serializes generation across all instances in the
        // process, not just this one.
        lock (SyncLock)
        {
          var exportPDFParams = new ExportPDFDocumentoParams(reportName, cod, numreg);
          generated = documentoService.Execute(exportPDFParams, out pdfFile);
        }

        if (generated)
        {
          if (Logger.IsInfoEnabled())
          {
            Logger.Info("Report '{0}' generated for numreg '{1}': path='{2}'", reportName, numreg, pdfFile.FullName);
          }

          // Single() throws unless exactly one output path is configured. The PDF keeps its
          // generated file name and overwrites any existing file with that name in the target
          // folder.
          var outputPath = outputRequest.OutputPaths.Single();
          var pdfPath = Path.Combine(outputPath, pdfFile.Name);
          pdfFile.CopyTo(pdfPath, true);

          return;
        }
        
        var msg = string.Format("Report '{0}' NOT generated for numreg '{1}'", reportName, numreg);

        // Appends error descriptions joined by commas, e.g. "Report 'R' NOT generated for numreg
        // 'N'; SessionError(s):A, B".
        if (session.ContainsErrors)
        {
          var errorMessages = session.MessageBag.TakeErrors();
          var str = string.Join(", ", errorMessages.Select(m => m.Description));
          msg += string.Format("; SessionError(s):{0}", str);
        }

        if (Logger.IsErrorEnabled())
        {
          Logger.Error(msg);
        }

        // Thrown whether or not error logging is enabled.
        throw new LongOperationException(msg);
      }
    }

    // --------------
    // Nome MetaDati
    // --------------

    /// <summary>
    /// MetaDataBizName
    /// </summary>
    protected override string MetaDataBizName
    {
      // Reports the Biz-style name without a Dal suffix, like the other Dal classes here.
      get { return "ExportPDFDocumentoLopMGBiz"; }
    }

  }
}
