/*
 * Exposes diagnostic HTTP endpoints under /{ambiente}/comtest that run the COM wrapper and the
 * document service in process. Echo and sleep each create an IVB6ComWrapper, call one method, call
 * Terminate and dispose it inside a using block. The document routes build a service through
 * BizFactory, initialize it with the same configuration (1, "CLI-DDT") and dispose it when done.
 * Every handler runs through Handle with RequestContext.None and returns a text body with status
 * 200, except creation, which returns 404 when no numreg is read back.
 */
namespace SolraDex.FenriVia.MG_Documenti.Controllers
{
    using System;
    using AlyCE.Interop;
    using AlyCE.Services.Common;
    using AlyCE.Services.Common.Exceptions;
    using AlyCE.Services.Controllers;
    using AlyCE.Services.Extensibility;
    using AlyCE.Biz;
    using Nancy;

    /// <summary>
    /// Controller per testare aspetti relativi alle sessioni COM e
    /// all'esecuzione dell'IIS worker in-process
    /// </summary>
    public class COMTestController : V1Controller
    {
        public COMTestController()
        {
            this.ConfigureEcho();
            this.ConfigureSleep();
            this.ConfigureDocumentRead();
            this.ConfigureDocumentCreate();
        }

        private void ConfigureEcho()
        {
            this.Get["/{ambiente}/comtest/echo/{message?}"] = _ =>
            {
                return this.Handle(RequestContext.None, manager => 
                {
                    // A missing optional segment yields null, which becomes an empty string, so
                    // the check below rejects both an absent and an empty message with a
                    // BadRequestException.
                    string message = ((string)_.message) ?? string.Empty;

                    if (string.IsNullOrEmpty(message))
                    {
                        throw new BadRequestException("mandatory parameter 'message' not specified");
                    }

                    string result;

                    using (var comWrapper = COMWrapper.CreateInstance<IVB6ComWrapper>())
                    {
                        result = comWrapper.COMEcho(message);
                        comWrapper.Terminate();
                    }

                    Response response = (Response)result;
                    response.StatusCode = HttpStatusCode.OK;
                    return response;
                });        
            };
        }

        private void ConfigureSleep()
        {
            this.Get["/{ambiente}/comtest/sleep/{millisecs?}"] = _ =>
            {
                return this.Handle(RequestContext.None, manager =>
                {
                    int millisecs = (int)_.millisecs;

                    using (var comWrapper = COMWrapper.CreateInstance<IVB6ComWrapper>())
                    {
                        comWrapper.COMSleep(millisecs);
                        comWrapper.Terminate();
                    }

                    Response response = (Response)string.Format("COM session slept for {0} msecs", millisecs);
                    response.StatusCode = HttpStatusCode.OK;
                    return response;
                });
            };
        }

        private void ConfigureDocumentRead()
        {
            this.Get["/{ambiente}/comtest/documento/{numreg}"] = _ =>
            {
                return this.Handle(RequestContext.None, manager =>
                {
                    string numreg = (string)_.numreg;
                    var bf = new BizFactory();
                    Alyante.MG_Documenti.IDocumentoService biz = bf.CreateService<Alyante.MG_Documenti.IDocumentoService>();
                    Response response;
                    try
                    {
                        biz.Initialize(new Alyante.MG_Documenti.DocumentoServiceConfigurations(1, "CLI-DDT"));
                        // The filter text is built by hand, so single quotes in numreg are doubled
                        // to keep the value inside the quoted literal; for example O'1 becomes
                        // DO11_NUMREG_CO99 = 'O''1'.
                        biz.OpenDocTestata(string.Format("DO11_NUMREG_CO99 = '{0}' ", (numreg ?? string.Empty).Replace("'", "''")));
                        // The document header is opened for modification, and then its
                        // DO11_NUMREG_CO99 field is read back and echoed next to the requested
                        // value.
                        biz.ModifyDocTestata(numreg, true);
                        string readNumreg = biz.GetFieldValue(Alyante.MG_Documenti.RecordsetType.Testata, "DO11_NUMREG_CO99").ToString();
                        response = (Response) string.Format("Requested numreg {0}, read {1}", numreg, readNumreg);
                    }
                    finally
                    {
                        // Dispose runs in finally, so the service is released even when
                        // Initialize, OpenDocTestata or the field read throws; the status code is
                        // set only after that.
                        biz.Dispose();
                    }
                    response.StatusCode = HttpStatusCode.OK;
                    return response;
                });
            };
        }

        private void ConfigureDocumentCreate()
        {
            this.Post["/{ambiente}/comtest/documento"] = _ =>
            {
                return this.Handle(RequestContext.None, manager =>
                {
                    var bf = new BizFactory();
                    string numreg;
                    using (var biz = bf.CreateService<Alyante.MG_Documenti.IDocumentoService>())
                    {
                        biz.Initialize(new Alyante.MG_Documenti.DocumentoServiceConfigurations(1, "CLI-DDT"));
                        // Adds a header, switches it to customer 1, sets one line to article A
                        // with price 5 and quantity 1, and then saves the header with
                        // UpdateDocTestata.
                        biz.AddNewDocTestata(false, true, true);
                        // ReSharper disable once RedundantCast
                        biz.CambiaDocTestataCliFor((object)1, true, false, true, true);
                        biz.SetFieldValue(Alyante.MG_Documenti.RecordsetType.RigaRivalsaInailCasPre, "DO30_INDTIPORIGA", 0);
                        biz.CambiaDocCorpoCodart("A", string.Empty, true, true, true);
                        biz.CambiaDocCorpoPrezzo1(5, false, false);
                        biz.CambiaDocCorpoQta1(1, true, false, false);
                        biz.UpdateDocTestata(false, true);
                        
                        var val = biz.GetFieldValue(Alyante.MG_Documenti.RecordsetType.Testata, "DO11_NUMREG_CO99");
                        // A null field value becomes an empty string, so a document saved without
                        // a registration number reports an empty numreg.
                        numreg = Convert.ToString(val ?? string.Empty);
                    }

                    Response response = (Response)string.Format("Document created, numreg = {0}", numreg);
                    // An empty numreg maps to 404 NotFound; any other value, such as "123", gives
                    // 200 with the body "Document created, numreg = 123".
                    HttpStatusCode statusCode = (string.IsNullOrEmpty(numreg) ? HttpStatusCode.NotFound : HttpStatusCode.OK);
                    response.StatusCode = statusCode;
                    return response;
                });
            };
        }
    }
}
