namespace AltaBex.rpt
{
    
    
    /// <summary>
    /// Class to produce the template output
    /// </summary>
    
    #line 1 "J:\Projects\TALREDEXJobSet.Mar2016\talredex-wizard\AltaBex\Installer\rpt\test_html.tt"
    [System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.TextTemplating", "14.0.0.0")]
    public class testhtml : testhtmlBase
    {
#line hidden
        /// <summary>
        /// Create the template output
        /// </summary>
        public virtual string TransformText()
        {
            this.Write("\r\n<!DOCTYPE html PUBLIC \"-//W3C//DTD XHTML 1.0 Transitional//EN\" \"http://www.w3.o" +
                    "rg/TR/xhtml1/DTD/xhtml1-transitional.dtd\">\r\n<html xmlns=\"http://www.w3.org/1999/x" +
                    "html\">\r\n\r\n<head>\r\n<meta content=\"text/html; charset=utf-8\" http-equiv=\"Content-Typ" +
                    "e\" />\r\n<title>REPORT MASTER</title>\r\n<style type=\"text/css\">\r\np {\r\n\tfont-family: V" +
                    "erdana, Geneva, sans-serif;\r\n\tfont-size: 18px;\r\n\tfont-style: normal;\r\n\tfont-vari" +
                    "ant: normal;\r\n\tfont-weight: 400;\r\n\tline-height: 20px;\r\n}\r\n</style>\r\n</head>\r\n\r\n" +
                    "<body>\r\n\r\n<div id=\"head\" style=\"position: absolute; left: 10px; top: 0px; width: 9" +
                    "00px; height: 67px;\">\r\n\t<img alt=\"\" height=\"70\" src=\"testata_jalvotro_grigio.jpg\" wi" +
                    "dth=\"900\" />\r\n</div>\r\n<div id=\"head2\" style=\"position: absolute; left: 680px; top:" +
                    " 5px; width: 229px; height: 62px;\">\r\n\t<img alt=\"\" height=\"57\" src=\"SolraDex_bian" +
                    "co_sugrigiobase.gif\" width=\"210\" />\r\n</div>\r\n\r\n<div id=\"t\" style=\"position: absolu" +
                    "te; left: 50px; top: 100px; width: 850px; height: 287px; font-family: \'Segoe UI\', T" +
                    "ahoma, Geneva, Verdana, sans-serif; font-size: 22px;\">\r\n<p style=\"font-weight: bold\">" +
                    "\r\n\t<span>\r\n\t\tTEST CONNESSIONE ALYANTE\r\n\t</span>\r\n</p>\r\n<p>\r\n\t<span>\r\n\t\tPer ese" +
                    "guire il test di connettività:\r\n\t</span>\r\n</p>\r\n<p>\r\n\t<span>\r\n\t\t- accedere a Pol" +
                    "yedro utilizzando il link seguente:<br> \r\n\t\t<div style=\"position: relative; left: 50" +
                    "px\">\r\n\t\t\t<a href=\"");
            this.Write(this.ToStringHelper.ToStringWithCulture(CSettaggi.Settaggi.UriHttpMasterTp));
            this.Write("\" target=\"_blank\">");
            this.Write(this.ToStringHelper.ToStringWithCulture(CSettaggi.Settaggi.UriHttpMasterTp));
            this.Write("</a>\r\n\t\t</div>\r\n\t</span>\r\n</p>\r\n<p>\r\n\t<span>- da menu procedura Alyante selezio" +
                    "nare «Avvio nuova workarea»\r\n\t</span>\r\n</p>\r\n<p>\r\n\t<span>\r\n\t\t- sarà eseguito un te" +
                    "st di connessione automatico\r\n\t</span>\r\n</p>\r\n<p>\r\n\t<span>\r\n\t\t- al termine dell’o" +
                    "perazione il browser si chiuderà automaticamente\r\n\t</span>\r\n</p>\r\n</div>\r\n\r\n</body" +
                    ">\r\n\r\n</html>\r\n");
            return this.GenerationEnvironment.ToString();
        }
    }

#line default
#line hidden
}
