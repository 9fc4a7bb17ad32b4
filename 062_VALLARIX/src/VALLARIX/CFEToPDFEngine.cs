/*
 * Turns an electronic invoice XML file into a PDF or HTML rendering, embeds a PDF into an invoice,
 * or gets a PDF from a remote REST service. GeneraPDF and GeneraHTML load the file into the shared
 * field documento, append a note element to the root, and prune and annotate nodes in extended
 * mode (intModo 1) or simplified mode (any other value). They then run an XSL stylesheet and
 * either render the XSL-FO result with Fonet or save the HTML. All private helpers edit documento
 * in place, so it must be loaded before any of them runs. EmbedPDF and GetPDFFromLyfaService work
 * on their own inputs and do not touch documento.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Xml;
using System.Xml.XPath;
using System.Xml.Xsl;
using System.IO;
using System.Runtime.Serialization.Json;
using Fonet;
using System.Net;
using System.Threading;
using RestSharp;
using SolraDex.Alyante.Security;

namespace VALLARIX
{
    /// <summary>
    /// Exposed to COM with ClassInterfaceType.None, so COM clients reach these members only through
    /// _ICFEToPDFEngine. The public methods take ref parameters to match that interface, but none
    /// of them writes back to those parameters except the error string in GetPDFFromLyfaService.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(true)]
    [System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)]
    public class CFEToPDFEngine: _ICFEToPDFEngine
    {
        /// <summary>
        /// The working invoice document shared by every private helper. GeneraPDF and GeneraHTML
        /// replace it on each call, and the helpers read and change whatever was loaded last.
        /// </summary>
        private XmlDocument documento;

        //for COM+
        public string GeneraPDF(ref string fileCompletePath, ref string fileFOCompletePath, ref int intModo)
        {
            // A new document is created on each call, so nodes pruned or added by an earlier call
            // do not carry over.
            documento = new XmlDocument();
            // With no resolver, Load does not fetch external DTDs or entities the file refers to.
            documento.XmlResolver = null;
            documento.Load(fileCompletePath);
            // Normalize merges adjacent text nodes. GetTextContent reads only a node's first
            // child, so without this a value split across text nodes would be read only in part.
            documento.Normalize();

            // Every branch of this nested check appends the same note text. The note is therefore
            // added whether or not the buyer block, its DatiAnagrafici or its IdFiscaleIVA exists.
            XmlNodeList listCessio = documento.GetElementsByTagName("CessionarioCommittente");
            if (listCessio != null && listCessio.Count > 0)
            {
                XmlNodeList listDatiAna = ((XmlElement)listCessio.Item(0)).GetElementsByTagName("DatiAnagrafici");
                if (listDatiAna != null && listDatiAna.Count > 0)
                {
                    XmlNodeList listIdFiscIva = ((XmlElement)listDatiAna.Item(0)).GetElementsByTagName("IdFiscaleIVA");
                    if (listIdFiscIva != null && listIdFiscIva.Count > 0)
                        GeneraNodoTSNoteApplicativo("Copia della fattura elettronica disponibile nella Sua area riservata dell'Agenzia delle Entrate");
                    else
                        GeneraNodoTSNoteApplicativo("Copia della fattura elettronica disponibile nella Sua area riservata dell'Agenzia delle Entrate");
                }
                else
                    GeneraNodoTSNoteApplicativo("Copia della fattura elettronica disponibile nella Sua area riservata dell'Agenzia delle Entrate");
            }
            else
                GeneraNodoTSNoteApplicativo("Copia della fattura elettronica disponibile nella Sua area riservata dell'Agenzia delle Entrate");

            // An intModo of 1 selects the extended set of removals and annotations. Every other
            // value, including 0 or a negative number, selects the simplified set.
            if (intModo == 1)
                GeneraFileXML_esteso();
            else
                GeneraFileXML_semplificato();

            // The stylesheet path comes from the caller and is expected to produce XSL-FO. The
            // output is read back as XML, so it must be well formed.
            XslCompiledTransform xslt = new XslCompiledTransform();
            xslt.Load(fileFOCompletePath);

            XmlDocument myXmlDoc = new XmlDocument();
            // Writing through a navigator's AppendChild writer builds the transform result
            // directly into myXmlDoc. No intermediate string is needed.
            using (XmlWriter writer = myXmlDoc.CreateNavigator().AppendChild())
            {
                xslt.Transform(documento, null, writer);
                writer.Close();
            }

            // Path.GetTempFileName creates both files empty. The FO file is filled below and the
            // PDF file is overwritten by Fonet.
            string testFO = Path.GetTempFileName();
            string testPDF = Path.GetTempFileName();

            // The FO document is saved as UTF-8 so that Fonet reads the same encoding the writer
            // used.
            using (TextWriter tw = new StreamWriter(testFO, false, Encoding.UTF8))
            {
                myXmlDoc.Save(tw);
            }


            // Fonet reads the FO file from disk and writes the PDF to the second temp path.
            FonetDriver objFonet = FonetDriver.Make();
            objFonet.Render(testFO, testPDF);

            // Only the FO intermediate is deleted here. The PDF temp file is returned, and
            // deleting it is left to the caller.
            File.Delete(testFO);

            return testPDF;
        }
        //for COM+
        public string GeneraHTML(ref string fileCompletePath, ref string fileXSLCompletePath, ref string fileHTMLCompletePath, ref int intModo)
        {
            // This follows the same preparation as GeneraPDF: load without a resolver, normalize,
            // add the note, prune by intModo, transform. Only the output step differs.
            documento = new XmlDocument();
            documento.XmlResolver = null;
            documento.Load(fileCompletePath);
            documento.Normalize();

            // As in GeneraPDF, all four branches append the identical note, so the note is always
            // added.
            XmlNodeList listCessio = documento.GetElementsByTagName("CessionarioCommittente");
            if (listCessio != null && listCessio.Count > 0)
            {
                XmlNodeList listDatiAna = ((XmlElement)listCessio.Item(0)).GetElementsByTagName("DatiAnagrafici");
                if (listDatiAna != null && listDatiAna.Count > 0)
                {
                    XmlNodeList listIdFiscIva = ((XmlElement)listDatiAna.Item(0)).GetElementsByTagName("IdFiscaleIVA");
                    if (listIdFiscIva != null && listIdFiscIva.Count > 0)
                        GeneraNodoTSNoteApplicativo("Copia della fattura elettronica disponibile nella Sua area riservata dell'Agenzia delle Entrate");
                    else
                        GeneraNodoTSNoteApplicativo("Copia della fattura elettronica disponibile nella Sua area riservata dell'Agenzia delle Entrate");
                }
                else
                    GeneraNodoTSNoteApplicativo("Copia della fattura elettronica disponibile nella Sua area riservata dell'Agenzia delle Entrate");
            }
            else
                GeneraNodoTSNoteApplicativo("Copia della fattura elettronica disponibile nella Sua area riservata dell'Agenzia delle Entrate");

            // An intModo of 1 selects extended mode and any other value selects simplified mode,
            // the same choice GeneraPDF makes.
            if (intModo == 1)
                GeneraFileXML_esteso();
            else
                GeneraFileXML_semplificato();

            XslCompiledTransform xslt = new XslCompiledTransform();
            // Here the stylesheet is expected to produce HTML that is also well-formed XML,
            // because the result is loaded into an XmlDocument.
            xslt.Load(fileXSLCompletePath);

            XmlDocument myXmlDoc = new XmlDocument();
            using (XmlWriter writer = myXmlDoc.CreateNavigator().AppendChild())
            {
                xslt.Transform(documento, null, writer);
                writer.Close();
            }

            // The HTML is written straight to the caller's path. An existing file is overwritten
            // because append is false.
            using (TextWriter tw = new StreamWriter(fileHTMLCompletePath, false, Encoding.UTF8))
            {
                myXmlDoc.Save(tw);
            }

            // The same path that was passed in is returned.
            return fileHTMLCompletePath;
        }

        //for COM+
        public string EmbedPDF(ref string pdfFileName, ref string xmlFileCompletePath, ref string pdfFileCompletePath)
        {
            // This works on a separate document and does not use or change the shared documento
            // field.
            XmlDocument doc = new XmlDocument();
            doc.XmlResolver = null;
            doc.Load(xmlFileCompletePath);

            XmlNamespaceManager nsmgr = new XmlNamespaceManager(doc.NameTable);
            // The prefix p is bound so the XPath can match the namespaced root element.
            // FatturaElettronicaBody is written without a prefix, so it matches only a body
            // element in no namespace.
            nsmgr.AddNamespace("p", "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2");

            // Only the first body is selected, so a file with several bodies gets the attachment
            // on the first one only. If no body matches, body is null and AppendChild below throws
            // a NullReferenceException.
            XmlNode body = doc.SelectSingleNode("/p:FatturaElettronica/FatturaElettronicaBody", nsmgr);

            // The new elements are created without a namespace and in the order NomeAttachment,
            // FormatoAttachment, Attachment. The format is fixed to the text PDF.
            XmlNode allegati = doc.CreateElement("Allegati");
            XmlNode nomeAtt = allegati.AppendChild(doc.CreateElement("NomeAttachment")); nomeAtt.InnerText = pdfFileName;
            XmlNode formAtt = allegati.AppendChild(doc.CreateElement("FormatoAttachment")); formAtt.InnerText = "PDF";
            // The whole PDF is read into memory and stored as one base64 text value. The element
            // text is therefore about four thirds of the file size.
            XmlNode attachm = allegati.AppendChild(doc.CreateElement("Attachment")); attachm.InnerText = Convert.ToBase64String(File.ReadAllBytes(pdfFileCompletePath));
            // Allegati is appended as the body's last child, after any existing children including
            // earlier Allegati.
            body.AppendChild(allegati);

            // The modified invoice goes to a new temp file, so the input XML file is left
            // unchanged. The temp file is returned to the caller, who is responsible for deleting
            // it.
            string xmlTemp = Path.GetTempFileName();

            using (TextWriter tw = new StreamWriter(xmlTemp, false, Encoding.UTF8))
            {
                doc.Save(tw);
            }

            return xmlTemp;
        }

        //for COM+
        public string GetTempFileName()
        {
            // Path.GetTempFileName creates an empty uniquely named file on disk and returns its
            // path. COM clients can use this instead of creating the file themselves.
            return Path.GetTempFileName();
        }

        /// <summary>
        /// Extended preparation has three phases in this order. First it removes transmission data
        /// and optional blocks by position. Then it derives display elements from
        /// AltriDatiGestionali entries. Last it removes the AltriDatiGestionali entries of the
        /// listed types. The order matters: for example, ElaboraTagOpzPostLineaAswDichInt must read
        /// the AswDichInt entries before the removal of AswDichInt deletes them.
        /// </summary>
        private void GeneraFileXML_esteso()
        {
            EliminaNodo("IdTrasmittente", "DatiTrasmissione", "", "");
            EliminaNodo("ProgressivoInvio", "DatiTrasmissione", "", "");

            EliminaNodo("ContattiTrasmittente", "DatiTrasmissione", "", "");
            // The ancestor chain limits this removal to the seller's Titolo. The Titolo under the
            // buyer and the fiscal representative is handled by separate calls.
            EliminaNodo("Titolo", "Anagrafica", "DatiAnagrafici", "CedentePrestatore");
            EliminaNodo("CodEORI", "Anagrafica", "DatiAnagrafici", "CedentePrestatore");

            EliminaNodo("AlboProfessionale", "DatiAnagrafici", "CedentePrestatore", "");
            EliminaNodo("ProvinciaAlbo", "DatiAnagrafici", "CedentePrestatore", "");
            EliminaNodo("NumeroIscrizioneAlbo", "DatiAnagrafici", "CedentePrestatore", "");
            EliminaNodo("DataIscrizioneAlbo", "DatiAnagrafici", "CedentePrestatore", "");
            EliminaNodo("IscrizioneREA", "CedentePrestatore", "", "");

            EliminaNodo("Fax", "Contatti", "CedentePrestatore", "");

            EliminaNodo("Titolo", "Anagrafica", "DatiAnagrafici", "RappresentanteFiscale");

            EliminaNodo("Titolo", "Anagrafica", "DatiAnagrafici", "CessionarioCommittente");

            // Empty parent names mean the element is removed wherever it appears in the document.
            EliminaNodo("TerzoIntermediarioOSoggettoEmittente", "", "", "");

            EliminaNodo("BolloVirtuale", "DatiBollo", "DatiGeneraliDocumento", "DatiGenerali");
            EliminaNodo("DatiConvenzione", "DatiGenerali", "", "");
            EliminaNodo("DatiRicezione", "DatiGenerali", "", "");
            EliminaNodo("DatiAnagraficiVettore", "DatiTrasporto", "DatiGenerali", "");
            EliminaNodo("FatturaPrincipale", "DatiGenerali", "", "");

            EliminaNodo("DatiVeicoli", "", "", "");
            EliminaNodo("DataRiferimentoTerminiPagamento", "DettaglioPagamento", "", "");
            EliminaNodo("GiorniTerminiPagamento", "DettaglioPagamento", "", "");
            EliminaNodo("CodUfficioPostale", "DettaglioPagamento", "", "");
            EliminaNodo("CognomeQuietanzante", "DettaglioPagamento", "", "");
            EliminaNodo("NomeQuietanzante", "DettaglioPagamento", "", "");
            EliminaNodo("CFQuietanzante", "DettaglioPagamento", "", "");
            EliminaNodo("TitoloQuietanzante", "DettaglioPagamento", "", "");
            EliminaNodo("DataLimitePagamentoAnticipato", "DettaglioPagamento", "", "");
            EliminaNodo("PenalitaPagamentiRitardati", "DettaglioPagamento", "", "");
            EliminaNodo("DataDecorrenzaPenale", "DettaglioPagamento", "", "");
            // In extended mode Allegati stays, and only these two children are removed from it.
            // Simplified mode removes the whole Allegati element instead.
            EliminaNodo("AlgoritmoCompressione", "Allegati", "", "");
            EliminaNodo("FormatoAttachment", "Allegati", "", "");

            // The kit pass moves whole DettaglioLinee elements. It runs before the passes that
            // append Opz elements to lines, so those elements are added to lines already in their
            // final positions.
            ElaboraTagKit();
            ElaboraTagNaturaDettaglioLinee();
            ElaboraTagOpzDescrizionePagamento();
            ElaboraTagOpzPreLineaDatiDDT();
            // One method serves three source blocks. Each call gets its own destination element
            // name and label, so each kind of reference line can be styled separately.
            ElaboraTagOpzPreLineaDatiOrdineAcquisto("DatiOrdineAcquisto", "OpzPreLineaDatiOrdineAcquisto", "Vs.Ord.");
            ElaboraTagOpzPreLineaDatiOrdineAcquisto("DatiContratto", "OpzPreLineaDatiContratto", "Contratto");
            ElaboraTagOpzPreLineaDatiOrdineAcquisto("DatiFattureCollegate", "OpzPreLineaDatiFattureCollegate", "Fatt.coll.");
            ElaboraTagOpzPostLineaAswDichInt();

            // These removals run last because the Elabora passes above locate their data through
            // AltriDatiGestionali entries that would otherwise already be gone.
            EliminaNodoAltriDatiGestionali("AswTratSco");
            EliminaNodoAltriDatiGestionali("AswSconMag");
            EliminaNodoAltriDatiGestionali("AswPremio");
            EliminaNodoAltriDatiGestionali("AswPromo");
            EliminaNodoAltriDatiGestionali("AswSpSanit");
            EliminaNodoAltriDatiGestionali("AswConCont");
            EliminaNodoAltriDatiGestionali("AswCenCost");
            EliminaNodoAltriDatiGestionali("AswDichInt");
        }
        /// <summary>
        /// Simplified preparation removes more of the document than extended mode does. For
        /// example, it removes Contatti, RegimeFiscale, most transport data, Allegati and most
        /// payment detail. It also adds the OpzPrezzoTotale and summary Natura passes, and keeps
        /// only order references as pre-line text.
        /// </summary>
        private void GeneraFileXML_semplificato()
        {
            EliminaNodo("IdTrasmittente", "DatiTrasmissione", "", "");
            EliminaNodo("ProgressivoInvio", "DatiTrasmissione", "", "");

            EliminaNodo("ContattiTrasmittente", "DatiTrasmissione", "", "");
            EliminaNodo("Titolo", "Anagrafica", "DatiAnagrafici", "CedentePrestatore");
            EliminaNodo("CodEORI", "Anagrafica", "DatiAnagrafici", "CedentePrestatore");

            EliminaNodo("AlboProfessionale", "DatiAnagrafici", "CedentePrestatore", "");
            EliminaNodo("ProvinciaAlbo", "DatiAnagrafici", "CedentePrestatore", "");
            EliminaNodo("NumeroIscrizioneAlbo", "DatiAnagrafici", "CedentePrestatore", "");
            EliminaNodo("DataIscrizioneAlbo", "DatiAnagrafici", "CedentePrestatore", "");
            EliminaNodo("RegimeFiscale", "DatiAnagrafici", "CedentePrestatore", "");
            EliminaNodo("IscrizioneREA", "CedentePrestatore", "", "");
            EliminaNodo("Contatti", "CedentePrestatore", "", "");

            EliminaNodo("Titolo", "Anagrafica", "DatiAnagrafici", "RappresentanteFiscale");

            EliminaNodo("Titolo", "Anagrafica", "DatiAnagrafici", "CessionarioCommittente");

            EliminaNodo("TerzoIntermediarioOSoggettoEmittente", "", "", "");
            EliminaNodo("SoggettoEmittente", "", "", "");

            EliminaNodo("BolloVirtuale", "DatiBollo", "DatiGeneraliDocumento", "DatiGenerali");
            // The ancestor chain limits this removal to the element inside DatiCassaPrevidenziale
            // under DatiGeneraliDocumento and DatiGenerali.
            EliminaNodo("RiferimentoAmministrazion", "DatiCassaPrevidenziale", "DatiGeneraliDocumento", "DatiGenerali");

            EliminaNodo("DatiContratto", "DatiGenerali", "", "");
            EliminaNodo("DatiConvenzione", "DatiGenerali", "", "");
            EliminaNodo("DatiRicezione", "DatiGenerali", "", "");
            EliminaNodo("DatiFattureCollegate", "DatiGenerali", "", "");
            EliminaNodo("DatiSAL", "DatiGenerali", "", "");

            EliminaNodo("DatiAnagraficiVettore", "DatiTrasporto", "DatiGenerali", "");
            EliminaNodo("PesoLordo", "DatiTrasporto", "DatiGenerali", "");
            EliminaNodo("PesoNetto", "DatiTrasporto", "DatiGenerali", "");
            EliminaNodo("DataOraRitiro", "DatiTrasporto", "DatiGenerali", "");
            EliminaNodo("DataInizioTrasporto", "DatiTrasporto", "DatiGenerali", "");
            EliminaNodo("TipoResa", "DatiTrasporto", "DatiGenerali", "");
            EliminaNodo("IndirizzoResa", "DatiTrasporto", "DatiGenerali", "");
            EliminaNodo("FatturaPrincipale", "DatiGenerali", "", "");

            // CodiceTipo is removed only where it sits in CodiceArticolo directly under a
            // DettaglioLinee. The CodiceValore beside it stays.
            EliminaNodo("CodiceTipo", "CodiceArticolo", "DettaglioLinee", "");
            EliminaNodo("RiferimentoAmministrazione", "DettaglioLinee", "", "");
            EliminaNodo("RiferimentoAmministrazione", "AltriDatiGestionali", "", "");
            EliminaNodo("RiferimentoAmministrazione", "AltriDatiGestionali", "", "");

            EliminaNodo("DatiVeicoli", "", "", "");

            EliminaNodo("Beneficiario", "DettaglioPagamento", "", "");
            EliminaNodo("DataRiferimentoTerminiPagamento", "DettaglioPagamento", "", "");
            EliminaNodo("GiorniTerminiPagamento", "DettaglioPagamento", "", "");
            EliminaNodo("CodUfficioPostale", "DettaglioPagamento", "", "");
            EliminaNodo("CognomeQuietanzante", "DettaglioPagamento", "", "");
            EliminaNodo("NomeQuietanzante", "DettaglioPagamento", "", "");
            EliminaNodo("CFQuietanzante", "DettaglioPagamento", "", "");
            EliminaNodo("TitoloQuietanzante", "DettaglioPagamento", "", "");
            EliminaNodo("ScontoPagamentoAnticipato", "DettaglioPagamento", "", "");
            EliminaNodo("DataLimitePagamentoAnticipato", "DettaglioPagamento", "", "");
            EliminaNodo("PenalitaPagamentiRitardati", "DettaglioPagamento", "", "");
            EliminaNodo("DataDecorrenzaPenale", "DettaglioPagamento", "", "");
            EliminaNodo("CodicePagamento", "DettaglioPagamento", "", "");

            // With every parent name empty, each Allegati element in the document is removed,
            // including its base64 attachment.
            EliminaNodo("Allegati", "", "", "");

            // These passes run in this order. ElaboraTagNaturaDatiRiepilogo runs after
            // ElaboraTagNaturaDettaglioLinee, so a summary Natura set from a '#' marker is written
            // last.
            ElaboraTagKit();
            ElaboraTagNaturaDettaglioLinee();
            // This pass reads ASWTRIGA entries, so it must come before the removal at the pass's
            // end of this method, which keeps only AswRelStd entries on lines.
            ElaboraTagOpzPrezzoTotale();
            ElaboraTagNaturaDatiRiepilogo();
            ElaboraTagOpzDescrizionePagamento();
            ElaboraTagOpzPreLineaDatiDDT();
            ElaboraTagOpzPreLineaDatiOrdineAcquisto("DatiOrdineAcquisto", "OpzPreLineaDatiOrdineAcquisto", "Vs.Ord.");
            ElaboraTagOpzPostLineaAswDichInt();

            // After this call, an AltriDatiGestionali directly under a DettaglioLinee survives
            // only if one of its TipoDato children is exactly AswRelStd, compared
            // case-sensitively. The calls that follow remove the listed types wherever they still
            // remain.
            EliminaNodoTranneConTipoDato("AltriDatiGestionali", "DettaglioLinee", "AswRelStd");
            EliminaNodoAltriDatiGestionali("AswDestB2B");
            EliminaNodoAltriDatiGestionali("AswTipoDoc");
            EliminaNodoAltriDatiGestionali("AswCarDoc");
            EliminaNodoAltriDatiGestionali("AswTratFis");
            EliminaNodoAltriDatiGestionali("AswTratSco");
            EliminaNodoAltriDatiGestionali("AswCassPre");
            EliminaNodoAltriDatiGestionali("AswSconMag");
            EliminaNodoAltriDatiGestionali("AswPremio");
            EliminaNodoAltriDatiGestionali("AswPromo");
            EliminaNodoAltriDatiGestionali("AswLottSca");
            EliminaNodoAltriDatiGestionali("AswCommess");
            EliminaNodoAltriDatiGestionali("AswMatric");
            EliminaNodoAltriDatiGestionali("AswSpSanit");
            EliminaNodoAltriDatiGestionali("AswConCont");
            EliminaNodoAltriDatiGestionali("AswCenCost");
            EliminaNodoAltriDatiGestionali("AswDichInt");
        }

        /// <summary>
        /// This removes every element named nomeNodo whose direct parent is nomeNodoPadre1, or
        /// every such element anywhere when that name is empty. An element is kept when one of its
        /// TipoDato children holds exactly tipoDato. The name and the value comparison here are
        /// case-sensitive.
        /// </summary>
        private void EliminaNodoTranneConTipoDato(string nomeNodo, string nomeNodoPadre1, string tipoDato)
        {
            XmlNodeList listNodo = documento.GetElementsByTagName(nomeNodo);
            XmlElement element = null;
            bool fEliminaNodo = false;
            XmlNodeList listFigli = null;
            // The loop starts over after each removal, so no matching node is skipped when the
            // node list shifts. The cost grows with the number of removals times the list length.
            for (int i = 0; i < listNodo.Count; i++)
            {
                element = (XmlElement)listNodo.Item(i);

                fEliminaNodo = false;
                if (!string.IsNullOrEmpty(nomeNodoPadre1))
                {
                    if (element.ParentNode.Name.Equals(nomeNodoPadre1, StringComparison.OrdinalIgnoreCase))
                        fEliminaNodo = true;
                }
                else
                    fEliminaNodo = true;

                //se devo eliminare il nodo per via del padre controllo i nodi figli
                if (fEliminaNodo == true)
                {
                    listFigli = element.ChildNodes;
                    for (int j = 0; j < listFigli.Count; j++)
                    {
                        // One matching TipoDato is enough to keep the whole element, so the scan
                        // of children stops there.
                        if (listFigli.Item(j).Name.Equals("TipoDato") && GetTextContent(listFigli.Item(j)).Equals(tipoDato))
                        {
                            //il nodo non fà parte di quelli da eliminare
                            fEliminaNodo = false;
                            break;
                        }
                    }
                }

                if (fEliminaNodo == true)
                {
                    element.ParentNode.RemoveChild(element);
                    // After a removal the list is fetched again and i is set to -1. The loop
                    // increment then brings the scan back to index 0 of the fresh list.
                    listNodo = documento.GetElementsByTagName(nomeNodo);
                    i = -1;
                }
            }
        }

        //ho bisogno di un metodo dedicato perchè il giro la "Natura" la appiocco in due modi diversi e voglio che la sopi il più specifico
        private void ElaboraTagNaturaDatiRiepilogo()
        {
            List<CTagNatura> listTagNatura = new List<CTagNatura>();
            //ottengo un elemento "DatiRiepilogo"
            XmlNodeList listDatiRiepilogo = documento.GetElementsByTagName("DatiRiepilogo");
            for (int i = 0; i < listDatiRiepilogo.Count; i++)
            {
                XmlElement elementDatiRiepilogo = (XmlElement)listDatiRiepilogo.Item(i);

                CTagNatura tagNatura = new CTagNatura();

                XmlNodeList listFigli = elementDatiRiepilogo.ChildNodes;
                for (int j = 0; j < listFigli.Count; j++)
                {
                    // tra i figli cerco il tag "RiferimentoNormativo"
                    if (listFigli.Item(j).Name.Equals("RiferimentoNormativo", StringComparison.OrdinalIgnoreCase))
                    {
                        // e il suo testo deve contenere "#" se ho l'etichetta di mappatura "SEMPRE"
                        string valoreNatura = EstraiTagDaSharp(GetTextContent(listFigli.Item(j)));
                        // A text with no '#' pair, or with '#' at position 0, yields an empty
                        // value, and the block is left unchanged.
                        if (!string.IsNullOrEmpty(valoreNatura))
                        {
                            //lo imposto come nuova natura
                            tagNatura.SetNuovoTag(valoreNatura);
                            //salvo il testo
                            tagNatura.SetTestoRiferimento(EstraiTestoSharp(GetTextContent(listFigli.Item(j))));
                            //lo stronco
                            this.SetTextContent(listFigli.Item(j), EstraiTestoSharp(GetTextContent(listFigli.Item(j))));
                        }
                    }
                }

                // Natura is rewritten only when a marker was found. Every Natura child of the
                // block receives the same new value.
                if (!string.IsNullOrEmpty(tagNatura.GetNuovoTag()))
                {
                    for (int k = 0; k < listFigli.Count; k++)
                    {
                        if (listFigli.Item(k).Name.Equals("Natura"))
                        {
                            tagNatura.SetVecchioTag(GetTextContent(listFigli.Item(k)));
                            this.SetTextContent(listFigli.Item(k), tagNatura.GetNuovoTag());

                            listTagNatura.Add(tagNatura);
                        }
                    }
                }
            }
        }

        /// <summary>
        /// For each AltriDatiGestionali with TipoDato ASWTRIGA, if its RiferimentoTesto contains
        /// "#OS", "#OC", "#SO" or "#SM", this adds an OpzPrezzoTotale element holding the text
        /// before the first '#'. For example, "Omaggio #OS#" adds OpzPrezzoTotale with the text
        /// "Omaggio". The code search is case-sensitive.
        /// </summary>
        private void ElaboraTagOpzPrezzoTotale()
        {
            XmlNodeList listMappature = documento.GetElementsByTagName("AltriDatiGestionali");
            for (int i = 0; i < listMappature.Count; i++)
            {
                //prendo il tag ASWTRIGA (Tipo Dato)
                string etichettaMappatura = GetRiferimentoTestoDaTipoDato((XmlElement)listMappature.Item(i), "ASWTRIGA");
                if (!string.IsNullOrEmpty(etichettaMappatura))
                {
                    if (etichettaMappatura.Contains("#OS") || etichettaMappatura.Contains("#OC") || etichettaMappatura.Contains("#SO") || etichettaMappatura.Contains("#SM"))
                    {
                        //ottengo la stringa prima di #...#
                        string strOpzPrezzoTotale = EstraiTestoSharp(etichettaMappatura);

                        // When the text starts with '#', the extracted part is empty, and the
                        // element is still added with empty text.
                        XmlElement newElement = documento.CreateElement("OpzPrezzoTotale");
                        this.SetTextContent(newElement, strOpzPrezzoTotale);
                        // The new element becomes a sibling of the AltriDatiGestionali entry,
                        // usually inside its DettaglioLinee. It does not change the list being
                        // iterated, because it has a different name.
                        listMappature.Item(i).ParentNode.AppendChild(newElement);
                    }
                }
            }
        }

        /// <summary>
        /// This removes, anywhere in the document, every AltriDatiGestionali that has a TipoDato
        /// child equal to tipoDato, ignoring case. Entries of other types are left alone.
        /// </summary>
        private void EliminaNodoAltriDatiGestionali(string tipoDato)
        {
            XmlNodeList listMappature = documento.GetElementsByTagName("AltriDatiGestionali");
            XmlElement element = null;
            bool fEliminaNodo = false;
            XmlNodeList listFigli = null;
            // Like EliminaNodo, the scan restarts from index 0 after each removal. Adjacent
            // matching entries are therefore all removed.
            for (int i = 0; i < listMappature.Count; i++)
            {
                element = (XmlElement)listMappature.Item(i);

                fEliminaNodo = false;

                listFigli = element.ChildNodes;
                for (int j = 0; j < listFigli.Count; j++)
                {
                    // il nodo che cercavo è "AltriDatiGestionali/TipoDato"
                    if (listFigli.Item(j).Name.Equals("TipoDato", StringComparison.OrdinalIgnoreCase) && this.GetTextContent(listFigli.Item(j)).Equals(tipoDato, StringComparison.OrdinalIgnoreCase))
                    {
                        fEliminaNodo = true;
                        break;
                    }
                }

                if (fEliminaNodo == true)
                {
                    element.ParentNode.RemoveChild(element);
                    listMappature = documento.GetElementsByTagName("AltriDatiGestionali");
                    // Set to -1 so the loop increment restarts the scan at 0 on the re-queried
                    // list.
                    i = -1;
                }
            }
        }

        /// <summary>
        /// For each line, every AswDichInt entry with a non-empty RiferimentoTesto produces one
        /// OpzPostLinea text built from the optional date, the protocol and the optional positive
        /// number. For example, protocol P1, no date and number 3 give "Dichiarazione d'intento -
        /// Prot:P1 - Prog:3".
        /// </summary>
        private void ElaboraTagOpzPostLineaAswDichInt()
        {
            XmlNodeList listDettaglioLinee = documento.GetElementsByTagName("DettaglioLinee");
            for (int i = 0; i < listDettaglioLinee.Count; i++)
            {
                XmlElement dettaglioLinea = (XmlElement)listDettaglioLinee.Item(i);

                // Prendo Altri dati gestionali
                XmlNodeList listAltriDatiGestionali = dettaglioLinea.GetElementsByTagName("AltriDatiGestionali");
                for (int j = 0; j < listAltriDatiGestionali.Count; j++)
                {
                    string protocollo = GetRiferimentoTestoDaTipoDato((XmlElement)listAltriDatiGestionali.Item(j), "AswDichInt");
                    // Without a protocol in RiferimentoTesto, the entry is ignored even if it has
                    // a date or a number.
                    if (!string.IsNullOrEmpty(protocollo))
                    {
                        // Prendo Riferimento Data
                        string strAswDichInt = "Dichiarazione d'intento";
                        string data = GetRiferimentoDataDaTipoDato((XmlElement)listAltriDatiGestionali.Item(j), "AswDichInt");
                        if (!string.IsNullOrEmpty(data))
                        {
                            strAswDichInt = strAswDichInt.ToString() + " - Data:" + data;
                        }
                        strAswDichInt = strAswDichInt.ToString() + " - Prot:" + protocollo;
                        // Prendo Riferimento Numero
                        int progressivo = GetRiferimentoNumeroDaTipoDato((XmlElement)listAltriDatiGestionali.Item(j), "AswDichInt");
                        if (progressivo > 0)
                        {
                            strAswDichInt = strAswDichInt.ToString() + " - Prog:" + progressivo;
                        }

                        XmlElement element = documento.CreateElement("OpzPostLinea");
                        this.SetTextContent(element, strAswDichInt);
                        // Appended as the last child of the line. A line with two AswDichInt
                        // entries gets two OpzPostLinea elements, in entry order.
                        dettaglioLinea.AppendChild(element);
                    }
                }
            }
        }

        /// <summary>
        /// This scans the children in document order. A RiferimentoData counts only if it comes
        /// after a TipoDato matching tipoDato, ignoring case, and the first such date is returned.
        /// Without one the result is "".
        /// </summary>
        private string GetRiferimentoDataDaTipoDato(XmlElement element, string tipoDato)
        {
            string result = "";
            bool fSearch = false;
            XmlNodeList listFigli = element.ChildNodes;
            for (int i = 0; i < listFigli.Count; i++)
            {
                if (listFigli.Item(i).Name.Equals("TipoDato", StringComparison.OrdinalIgnoreCase))
                {
                    if (this.GetTextContent(listFigli.Item(i)).Equals(tipoDato, StringComparison.OrdinalIgnoreCase))
                        fSearch = true;
                }
                // il nodo che cercavo è "AltriDatiGestionali/RiferimentoData"
                else if (fSearch == true && (listFigli.Item(i).Name.Equals("RiferimentoData", StringComparison.OrdinalIgnoreCase)))
                {
                    result = this.GetTextContent(listFigli.Item(i));
                    break;
                }
            }
            return result;
        }

        /// <summary>
        /// Runs in two phases. First it collects each tagSorgente block's document id, date,
        /// referenced line numbers, CUP and CIG. Then, for each block, it appends a tagDestinazione
        /// element to every line whose NumeroLinea is referenced. For example, label "Vs.Ord.", id
        /// 45 and CIG X give the text "Vs.Ord. 45 CIG:X", plus " del " and the date when a date is
        /// present.
        /// </summary>
        private void ElaboraTagOpzPreLineaDatiOrdineAcquisto(string tagSorgente, string tagDestinazione, string strEtichetta)
        {
            List<CTagDatiOrdineAcquisto> listTagDatiOrdineAcquisto = new List<CTagDatiOrdineAcquisto>();

            XmlNodeList listDatiOrdini = documento.GetElementsByTagName(tagSorgente);
            for (int i = 0; i < listDatiOrdini.Count; i++)
            {
                CTagDatiOrdineAcquisto tagDatiOrdineAcquisto = new CTagDatiOrdineAcquisto();

                XmlElement datiOrdini = (XmlElement)listDatiOrdini.Item(i);
                XmlNodeList listFigli = datiOrdini.ChildNodes;
                for (int j = 0; j < listFigli.Count; j++)
                {
                    if (listFigli.Item(j).Name.Equals("IdDocumento", StringComparison.OrdinalIgnoreCase))
                    {
                        tagDatiOrdineAcquisto.setIdDocumento(this.GetTextContent(listFigli.Item(j)));
                    }
                    else if (listFigli.Item(j).Name.Equals("Data", StringComparison.OrdinalIgnoreCase))
                    {
                        tagDatiOrdineAcquisto.setData(this.GetTextContent(listFigli.Item(j)));
                    }
                    else if (listFigli.Item(j).Name.Equals("RiferimentoNumeroLinea", StringComparison.OrdinalIgnoreCase))
                    {
                        // Each RiferimentoNumeroLinea must hold an integer, otherwise int.Parse
                        // throws a FormatException and the whole conversion fails.
                        tagDatiOrdineAcquisto.AddRiferimentoNumeroLinea(int.Parse(this.GetTextContent(listFigli.Item(j))));
                    }
                    else if (listFigli.Item(j).Name.Equals("CodiceCUP"))
                    {
                        tagDatiOrdineAcquisto.setCodiceCUP(this.GetTextContent(listFigli.Item(j)));
                    }
                    else if (listFigli.Item(j).Name.Equals("CodiceCIG", StringComparison.OrdinalIgnoreCase))
                    {
                        tagDatiOrdineAcquisto.setCodiceCIG(this.GetTextContent(listFigli.Item(j)));
                    }
                }

                listTagDatiOrdineAcquisto.Add(tagDatiOrdineAcquisto);
            }

            if (listTagDatiOrdineAcquisto.Count > 0)
            {
                foreach (CTagDatiOrdineAcquisto tod in listTagDatiOrdineAcquisto)
                {
                    // Prendo Linee
                    XmlNodeList listNumeroLinea = documento.GetElementsByTagName("NumeroLinea");
                    for (int j = 0; j < listNumeroLinea.Count; j++)
                    {
                        XmlElement numeroLinea = (XmlElement)listNumeroLinea.Item(j);
                        // The text of every NumeroLinea must parse as an integer for the loop to
                        // continue.
                        int numLinea = int.Parse(this.GetTextContent(numeroLinea));
                        if (tod.getRiferimentoNumeroLinea().Contains(numLinea) || tod.getRiferimentoNumeroLinea().Count == 0)
                        {
                            // Inserisco Nodo OpzPreLinea
                            XmlElement element = documento.CreateElement(tagDestinazione);
                            // A missing document id contributes nothing to the text, because
                            // concatenating a null string adds nothing. The label and the space
                            // are still written.
                            string strOpzPreLinea = strEtichetta.ToString() + " " + tod.getIdDocumento();
                            // Each optional part is added only when its getter returns non-null,
                            // so parts never found in the block are left out.
                            if (tod.getData() != null)
                            {
                                strOpzPreLinea = strOpzPreLinea.ToString() + " del " + tod.getData();
                            }
                            if (tod.getCodiceCUP() != null)
                            {
                                strOpzPreLinea = strOpzPreLinea.ToString() + " CUP:" + tod.getCodiceCUP();
                            }
                            if (tod.getCodiceCIG() != null)
                            {
                                strOpzPreLinea = strOpzPreLinea.ToString() + " CIG:" + tod.getCodiceCIG();
                            }

                            this.SetTextContent(element, strOpzPreLinea);
                            numeroLinea.ParentNode.AppendChild(element);
                        }

                        // RiferimentoNumeroLinea vuoto, testo valido per ogni linea
                        if (tod.getRiferimentoNumeroLinea().Count == 0)
                            break;
                    }
                }
            }
        }

        /// <summary>
        /// Same two-phase scheme as the purchase-order pass, but only for DatiDDT and with a fixed
        /// element name. For example, number 12 with a date gives "D.D.T. 12 del " followed by the
        /// date.
        /// </summary>
        private void ElaboraTagOpzPreLineaDatiDDT()
        {
            List<CTagDatiDDT> listTagDatiDDT = new List<CTagDatiDDT>();
            // Prendo DatiDocumentiCorrelati
            XmlNodeList listDatiDDT = documento.GetElementsByTagName("DatiDDT");
            for (int i = 0; i < listDatiDDT.Count; i++)
            {
                CTagDatiDDT tagDatiDocCorr = new CTagDatiDDT();

                XmlElement datiDocCorr = (XmlElement)listDatiDDT.Item(i);
                XmlNodeList listFigli = datiDocCorr.ChildNodes;
                for (int j = 0; j < listFigli.Count; j++)
                {
                    if (listFigli.Item(j).Name.Equals("NumeroDDT", StringComparison.OrdinalIgnoreCase))
                    {
                        tagDatiDocCorr.setNumeroDDT(this.GetTextContent(listFigli.Item(j)));
                    }
                    else if (listFigli.Item(j).Name.Equals("DataDDT", StringComparison.OrdinalIgnoreCase))
                    {
                        tagDatiDocCorr.setDataDDT(this.GetTextContent(listFigli.Item(j)));
                    }
                    else if (listFigli.Item(j).Name.Equals("RiferimentoNumeroLinea", StringComparison.OrdinalIgnoreCase))
                    {
                        // A non-integer RiferimentoNumeroLinea throws a FormatException here.
                        tagDatiDocCorr.addRiferimentoNumeroLinea(int.Parse(this.GetTextContent(listFigli.Item(j))));
                    }
                }

                listTagDatiDDT.Add(tagDatiDocCorr);
            }

            if (listTagDatiDDT.Count > 0)
            {
                foreach (CTagDatiDDT tdDDT in listTagDatiDDT)
                {
                    // Prendo Linee
                    XmlNodeList listNumeroLinea = documento.GetElementsByTagName("NumeroLinea");
                    for (int j = 0; j < listNumeroLinea.Count; j++)
                    {
                        XmlElement numeroLinea = (XmlElement)listNumeroLinea.Item(j);
                        int numLinea = int.Parse(this.GetTextContent(numeroLinea));
                        // A line matches when the DDT block references its number, or when the
                        // block references no line at all.
                        if (tdDDT.getRiferimentoNumeroLinea().Contains(numLinea) || tdDDT.getRiferimentoNumeroLinea().Count == 0)
                        {
                            // Inserisco Nodo OpzPreLinea
                            XmlElement element = documento.CreateElement("OpzPreLineaDatiDDT");
                            string strOpzPreLinea = "D.D.T. " + tdDDT.getNumeroDDT();
                            if (tdDDT.getDataDDT() != null)
                            {
                                strOpzPreLinea = strOpzPreLinea.ToString() + " del " + tdDDT.getDataDDT();
                            }
                            this.SetTextContent(element, strOpzPreLinea);
                            numeroLinea.ParentNode.AppendChild(element);
                        }

                        // RiferimentoNumeroLinea vuoto, testo valido per ogni linea
                        if (tdDDT.getRiferimentoNumeroLinea().Count == 0)
                            break;
                    }
                }
            }
        }

        /// <summary>
        /// Each AltriDatiGestionali with TipoDato AswTipoPag needs both a RiferimentoTesto and a
        /// positive RiferimentoNumero. The number selects the target DettaglioPagamento, counting
        /// from 1 in document order. For example, RiferimentoNumero "2.00" becomes 2 and targets
        /// the second DettaglioPagamento.
        /// </summary>
        private void ElaboraTagOpzDescrizionePagamento()
        {
            XmlNodeList listAltriDatiGestionali = documento.GetElementsByTagName("AltriDatiGestionali");
            for (int i = 0; i < listAltriDatiGestionali.Count; i++)
            {
                string strAswTipoPag = GetRiferimentoTestoDaTipoDato((XmlElement)listAltriDatiGestionali.Item(i), "AswTipoPag");
                int numRateizzazione = GetRiferimentoNumeroDaTipoDato((XmlElement)listAltriDatiGestionali.Item(i), "AswTipoPag");

                if (!string.IsNullOrEmpty(strAswTipoPag) && numRateizzazione > 0)
                {
                    XmlNodeList listDettaglioPagamento = documento.GetElementsByTagName("DettaglioPagamento");

                    // A number larger than the count of DettaglioPagamento elements adds nothing,
                    // so out-of-range values are ignored rather than throwing.
                    if (numRateizzazione <= listDettaglioPagamento.Count)
                    {
                        XmlElement element = documento.CreateElement("OpzDescrizionePagamento");
                        // Only the text before the first '#' is stored. A text without '#', or
                        // starting with '#', gives an empty element.
                        this.SetTextContent(element, EstraiTestoSharp(strAswTipoPag));
                        listDettaglioPagamento.Item(numRateizzazione - 1).AppendChild(element);
                    }
                }
            }
        }

        /// <summary>
        /// Returns the trimmed text before the first '#'. For example, "Bonifico 30gg #B#" gives
        /// "Bonifico 30gg". The result is "" when there is no '#' or when '#' is the first
        /// character, because the test requires an index greater than 0.
        /// </summary>
        private string EstraiTestoSharp(string testo)
        {
            string result = "";
            if (testo.IndexOf("#") > 0)
            {
                result = testo.Substring(0, testo.IndexOf("#"));
                result = result.Trim();
            }
            return result;
        }

        /// <summary>
        /// Finds the first non-empty RiferimentoNumero after a TipoDato matching tipoDato and
        /// returns its integer part, or 0 if none is found. Empty RiferimentoNumero values are
        /// skipped and the scan goes on.
        /// </summary>
        private int GetRiferimentoNumeroDaTipoDato(XmlElement element, string tipoDato)
        {
            int result = 0;
            bool fSearch = false;
            XmlNodeList listFigli = element.ChildNodes;
            for (int i = 0; i < listFigli.Count; i++)
            {
                if (listFigli.Item(i).Name.Equals("TipoDato", StringComparison.OrdinalIgnoreCase))
                {
                    if (this.GetTextContent(listFigli.Item(i)).Equals(tipoDato, StringComparison.OrdinalIgnoreCase))
                        fSearch = true;
                }
                // il nodo che cercavo è "AltriDatiGestionali/RiferimentoNumero"
                else if (fSearch == true && (listFigli.Item(i).Name.Equals("RiferimentoNumero", StringComparison.OrdinalIgnoreCase)))
                {
                    string strNumero = this.GetTextContent(listFigli.Item(i));
                    if (!string.IsNullOrEmpty(strNumero))
                    {
                        // The value is cut at the first '.' and then at the first ','. For
                        // example, "3.00" becomes 3 and "2,50" becomes 2. The cut is made only
                        // when the separator is not the first character.
                        int pos = strNumero.IndexOf(".");
                        if (pos > 0)
                            strNumero = strNumero.Substring(0, pos);

                        pos = strNumero.IndexOf(",");
                        if (pos > 0)
                            strNumero = strNumero.Substring(0, pos);

                        // int.Parse throws a FormatException if what remains is not a plain
                        // integer.
                        result = int.Parse(strNumero);
                        break;
                    }
                }
            }
            return result;
        }

        /// <summary>
        /// For each ASWCODIVA entry, the code between the '#' signs in its RiferimentoTesto
        /// replaces the Natura value of the element that holds the entry, usually the line. For
        /// example, "Esente #N4#" sets that line's Natura to N4.
        /// </summary>
        private void ElaboraTagNaturaDettaglioLinee()
        {
            XmlNodeList listAltriDatiGestionali = documento.GetElementsByTagName("AltriDatiGestionali");
            for (int i = 0; i < listAltriDatiGestionali.Count; i++)
            {
                string strAswCodiva = GetRiferimentoTestoDaTipoDato((XmlElement)listAltriDatiGestionali.Item(i), "ASWCODIVA");
                if (!string.IsNullOrEmpty(strAswCodiva))
                {
                    // A text without a '#...#' pair yields "". The sibling Natura is then still
                    // overwritten with that empty string.
                    string strNatura = EstraiTagDaSharp(strAswCodiva);
                    ModificaValoreNatura((XmlElement)listAltriDatiGestionali.Item(i).ParentNode, "Natura", strNatura);
                }
            }
        }
        /// <summary>
        /// Sets the text of every direct child named nomeTag, ignoring case, to nuovoValore.
        /// Children deeper in the tree are not touched.
        /// </summary>
        private void ModificaValoreNatura(XmlElement element, string nomeTag, string nuovoValore)
        {
            XmlNodeList listDatiFigli = element.ChildNodes;
            CTagNatura tagNatura = null;
            for (int i = 0; i < listDatiFigli.Count; i++)
            {
                if (listDatiFigli.Item(i).Name.Equals(nomeTag, StringComparison.OrdinalIgnoreCase))
                {
                    tagNatura = new CTagNatura();
                    tagNatura.SetVecchioTag(GetTextContent(listDatiFigli.Item(i)));
                    tagNatura.SetNuovoTag(nuovoValore);
                    this.SetTextContent(listDatiFigli.Item(i), nuovoValore);
                }
            }
        }

        /// <summary>
        /// Replaces the value of the node's first child, which is expected to be its text. For
        /// example, &lt;Natura&gt;N2&lt;/Natura&gt; becomes &lt;Natura&gt;N4&lt;/Natura&gt;. An
        /// empty element gets a new text node instead. If the first child is an element, the
        /// XmlElement Value setter throws an InvalidOperationException.
        /// </summary>
        private void SetTextContent(XmlNode node, string textContent)
        {
            if (node.FirstChild != null)
                node.FirstChild.Value = textContent;
            else
                node.AppendChild(node.OwnerDocument.CreateTextNode(textContent));
        }
        /// <summary>
        /// Reorders kit lines. Each line marked in AswRifRiga as "KitFiglio #L#" is detached and
        /// reinserted right after the line marked "KitPadre #L#". For example, lines [child of A,
        /// parent A, other] become [parent A, child of A, other]. The labels are gathered first, so
        /// moving nodes does not disturb the label search.
        /// </summary>
        private void ElaboraTagKit()
        {
            List<string> listKit = new List<string>();

            //bisogna fare 2 distinti cicli, il primo è di individuazione delle righe del kit
            //ottengo un elemento di mappatura "AltriDatiGestionali"
            XmlNodeList listMappature = documento.GetElementsByTagName("AltriDatiGestionali");
            for (int i = 0; i < listMappature.Count; i++)
            {
                //prendo il tag che mi indica il riferimento della riga (Tipo Dato)
                string riferimentoRiga = GetRiferimentoTestoDaTipoDato((XmlElement)listMappature.Item(i), "AswRifRiga");
                if (!string.IsNullOrEmpty(riferimentoRiga))
                {
                    // Contains is case-sensitive, and the label is the trimmed text between the
                    // first two '#'. If there is no '#' pair, the label is an empty string.
                    if (riferimentoRiga.Contains("KitPadre"))
                    {
                        //ottengo il testo etichetta di riferimento
                        string etichettaMappatura = EstraiTagDaSharp(riferimentoRiga);
                        // aggiungo alla lista dei Kit
                        listKit.Add(etichettaMappatura);
                    }
                }
            }

            //il secondo ciclo è di manipolazione per eliminare il Figlio Originale e riposizionarlo dopo il Padre
            foreach (string etichettaKit in listKit)
            {
                List<XmlElement> listElementKitFiglio = new List<XmlElement>();

                //individuo e cancello il "FiglioKit"
                XmlNodeList listDettaglioLinee = documento.GetElementsByTagName("DettaglioLinee");
                for (int i = 0; i < listDettaglioLinee.Count; i++)
                {
                    listMappature = ((XmlElement)listDettaglioLinee.Item(i)).GetElementsByTagName("AltriDatiGestionali");
                    for (int j = 0; j < listMappature.Count; j++)
                    {
                        //prendo il tag che mi indica il riferimento della riga (Tipo Dato)
                        string riferimentoRiga = GetRiferimentoTestoDaTipoDato((XmlElement)listMappature.Item(j), "AswRifRiga");
                        // A child must match "KitFiglio #label#" exactly and case-sensitively. The
                        // parent lookup further down ignores case.
                        if (riferimentoRiga.Equals("KitFiglio #" + etichettaKit + "#"))
                        {
                            // A line is listed once, even if several of its entries carry the
                            // child marker.
                            listElementKitFiglio.Add((XmlElement)listDettaglioLinee.Item(i));
                            break;
                        }
                    }
                }
                // All children are detached before the parent is searched, so the second query
                // sees the document without them.
                foreach (XmlElement element in listElementKitFiglio)
                {
                    element.ParentNode.RemoveChild(element);
                }

                // Re-inserendo il figlio rimosso nel punto corretto (dopo il Padre)
                XmlNodeList listDettaglioLinee2 = documento.GetElementsByTagName("DettaglioLinee");
                for (int i = 0; i < listDettaglioLinee2.Count; i++)
                {
                    listMappature = ((XmlElement)listDettaglioLinee2.Item(i)).GetElementsByTagName("AltriDatiGestionali");
                    for (int j = 0; j < listMappature.Count; j++)
                    {
                        //prendo il tag che mi indica il riferimento della riga (Tipo Dato)
                        string riferimentoRiga = GetRiferimentoTestoDaTipoDato((XmlElement)listMappature.Item(j), "AswRifRiga");
                        if (riferimentoRiga.Equals("KitPadre #" + etichettaKit + "#", StringComparison.OrdinalIgnoreCase))
                        {
                            // Inserting in reverse order, each time before the parent's next
                            // sibling, keeps the children in their original relative order. When
                            // the parent is the last node, NextSibling is null and InsertBefore
                            // appends at the end.
                            for (int k = listElementKitFiglio.Count - 1; k >= 0; k--)
                            {
                                listDettaglioLinee2.Item(i).ParentNode.InsertBefore(listElementKitFiglio[k], listDettaglioLinee2.Item(i).NextSibling);
                            }
                            break;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Used for Natura codes and kit labels, which are written between two '#' signs after some
        /// leading text.
        /// </summary>
        private string EstraiTagDaSharp(string testo)
        {
            string result = "";
            // This takes the trimmed text between the first two '#': "Testo #AB#" gives "AB". A
            // '#' at position 0, no '#' at all, or no second '#' after the first, gives "".
            if (testo.IndexOf("#") > 0 && testo.IndexOf("#", testo.IndexOf("#") + 1) > 0)
            {
                // Taking the text after the first '#' and then cutting at the next '#' leaves only
                // the text between the pair.
                result = testo.Substring(testo.IndexOf("#") + 1);
                result = result.Substring(0, result.IndexOf("#"));
                result = result.Trim();
            }
            return result;
        }

        /// <summary>
        /// Returns the first RiferimentoTesto that follows, in child order, a TipoDato equal to
        /// tipoDato, ignoring case. Otherwise it returns "". Once a matching TipoDato has been
        /// seen, the flag stays set, so a RiferimentoTesto after a later non-matching TipoDato is
        /// still taken.
        /// </summary>
        private string GetRiferimentoTestoDaTipoDato(XmlElement element, string tipoDato)
        {
            string result = "";
            bool fSearch = false;
            XmlNodeList listFigli = element.ChildNodes;
            for (int i = 0; i < listFigli.Count; i++)
            {
                if (listFigli.Item(i).Name.Equals("TipoDato", StringComparison.OrdinalIgnoreCase))
                {
                    if (this.GetTextContent(listFigli.Item(i)).Equals(tipoDato, StringComparison.OrdinalIgnoreCase))
                        fSearch = true;
                }
                // il nodo che cercavo è "AltriDatiGestionali/RiferimentoTesto"
                else if (fSearch == true && (listFigli.Item(i).Name.Equals("RiferimentoTesto", StringComparison.OrdinalIgnoreCase)))
                {
                    result = this.GetTextContent(listFigli.Item(i));
                    break;
                }
            }
            return result;
        }


        /// <summary>
        /// An element's own Value is null, so its first child's value is returned instead. This is
        /// the text for a leaf element, and it is why the document is normalized after loading.
        /// Attribute and text nodes return their own Value.
        /// </summary>
        private string GetTextContent(XmlNode node)
        {
            if (node == null) return "";
            if (node.Value == null)
            {
                //c'è il caso in cui FirstChild sia nullo di conseguenza metto una protezione
                if (node.FirstChild != null)
                    return node.FirstChild.Value;
                else
                    return "";
            }
            else
                return node.Value;
        }

        /// <summary>
        /// Removes each element named nomeNodo whose nearest one, two or three ancestors match the
        /// given names. The deepest non-empty name decides how many levels are checked, and with
        /// all names empty it removes the element everywhere. For example, ("Titolo", "Anagrafica",
        /// "DatiAnagrafici", "CedentePrestatore") removes only the seller's Titolo.
        /// </summary>
        private void EliminaNodo(string nomeNodo, string nomeNodoPadre1, string nomeNodoPadre2, string nomeNodoPadre3)
        {
            XmlNodeList listNodo = documento.GetElementsByTagName(nomeNodo);
            XmlElement element = null;
            bool fEliminaNodo = false;
            for (int i = 0; i < listNodo.Count; i++)
            {
                element = (XmlElement)listNodo.Item(i);

                fEliminaNodo = false;
                if (!string.IsNullOrEmpty(nomeNodoPadre3))
                {
                    // The first two ancestor names are compared ignoring case, while the third is
                    // compared case-sensitively.
                    if (element.ParentNode.Name.Equals(nomeNodoPadre1, StringComparison.OrdinalIgnoreCase) &&
                        element.ParentNode.ParentNode.Name.Equals(nomeNodoPadre2, StringComparison.OrdinalIgnoreCase) &&
                        element.ParentNode.ParentNode.ParentNode.Name.Equals(nomeNodoPadre3))
                        fEliminaNodo = true;
                }
                else if (!string.IsNullOrEmpty(nomeNodoPadre2))
                {
                    if (element.ParentNode.Name.Equals(nomeNodoPadre1, StringComparison.OrdinalIgnoreCase) &&
                        element.ParentNode.ParentNode.Name.Equals(nomeNodoPadre2, StringComparison.OrdinalIgnoreCase))
                        fEliminaNodo = true;
                }
                else if (!string.IsNullOrEmpty(nomeNodoPadre1))
                {
                    if (element.ParentNode.Name.Equals(nomeNodoPadre1, StringComparison.OrdinalIgnoreCase))
                        fEliminaNodo = true;
                }
                else
                    fEliminaNodo = true;

                if (fEliminaNodo == true)
                {
                    // After each removal the list is re-queried and the scan restarts at index 0,
                    // so every match is found despite the shifting list.
                    element.ParentNode.RemoveChild(element);
                    listNodo = documento.GetElementsByTagName(nomeNodo);
                    i = -1;
                }
            }
        }

        /// <summary>
        /// The note element has no namespace and becomes the root's last child, so the stylesheet
        /// receives it as part of its input. None of the EliminaNodo calls in this class target
        /// this element name.
        /// </summary>
        private void GeneraNodoTSNoteApplicativo(string nota)
        {
            XmlElement fatturaElement = documento.CreateElement("TSNoteApplicativo");
            fatturaElement.InnerText = nota;
            documento.DocumentElement.AppendChild(fatturaElement);
        }

        // il webservice del Lyfa
        public void GetPDFFromLyfaService(ref string fileCompletePath, ref string filePDFCompletePath, ref int modo, bool fScriviNote, ref string error)
        {
            try
            {
                WebProxy proxy = null;
                // Lettura URL File di configurazione del proxy
                string appDirectory = Path.GetDirectoryName(GetType().Assembly.Location);
                // The configuration is looked for next to this assembly. Each occurrence of
                // LOGISTIC in that directory path, matched case-sensitively, is replaced by
                // FRAMEWORK.
                appDirectory = appDirectory.Replace("LOGISTIC", "FRAMEWORK");
                if (System.IO.File.Exists(Path.Combine(appDirectory, "ProxyConfig.xml")))
                {
                    // Lettura file di configurazione del proxy
                    string configProxy = System.IO.File.ReadAllText(Path.Combine(appDirectory, "ProxyConfig.xml"));
                    XmlDocument xmlProxy = new XmlDocument();
                    xmlProxy.LoadXml(configProxy);

                    // Each of these nodes must exist, otherwise SelectSingleNode returns null and
                    // InnerText throws. The catch below then reports the error.
                    string type = xmlProxy.SelectSingleNode("proxyconfig/type").InnerText;
                    // Only these three type values set up a proxy. Any other type leaves proxy
                    // null.
                    if (type == "CURLPROXY_HTTP" || type == "CURLPROXY_HTTP_1_0" || type == "CURLPROXY_HTTPS")
                    {
                        string urlProxy = xmlProxy.SelectSingleNode("proxyconfig/url").InnerText;
                        if (!string.IsNullOrEmpty(urlProxy))
                        {
                            // The scheme is stripped because the WebProxy(host, port) constructor
                            // expects a bare host name.
                            urlProxy = urlProxy.Replace("http://", "").Replace("https://", "");
                        }

                        string strPortaProxy = xmlProxy.SelectSingleNode("proxyconfig/port").InnerText;
                        string userProxy = xmlProxy.SelectSingleNode("proxyconfig/user").InnerText;
                        string pwdProxy = xmlProxy.SelectSingleNode("proxyconfig/pwd").InnerText;

                        // An empty port defaults to 80. A non-numeric port throws a
                        // FormatException, which is reported through error.
                        proxy = new WebProxy(urlProxy, string.IsNullOrEmpty(strPortaProxy) ? 80 : int.Parse(strPortaProxy));
                        if (!string.IsNullOrEmpty(userProxy) && !string.IsNullOrEmpty(pwdProxy))
                        {
                            // The stored password is decoded from base64 and then passed to
                            // PasswordStorage.XORDecrypt. Credentials are set only when both the
                            // user and the password are present.
                            pwdProxy = DecodeBase64(pwdProxy);
                            PasswordStorage objPSP = new PasswordStorage();
                            proxy.Credentials = new NetworkCredential(userProxy, objPSP.XORDecrypt(pwdProxy));
                        }
                    }
                }


                // The endpoint comes from the VALLARIX_FPR2HTML_URI environment variable when it
                // is set, and from the built-in default otherwise.
                RestClient restClient = new RestClient(Environment.GetEnvironmentVariable("VALLARIX_FPR2HTML_URI") ?? "https://fpr2html-prod.example/Rest");
                restClient.Proxy = proxy;

                restClient.AddDefaultHeader("Content-Type", "application/json");
                // fScriviNote is sent as the text "True" or "False".
                restClient.AddDefaultHeader("X-ALBENIX-CALL", fScriviNote.ToString());

                var request = new RestRequest("fpr2html");
                request.Method = Method.POST;

                // StreamReader drops a UTF-8 byte order mark if present, and re-encoding with
                // Encoding.UTF8.GetBytes does not add one. The base64 payload therefore holds the
                // bare XML text.
                string xmlFattura = new StreamReader(fileCompletePath, Encoding.UTF8).ReadToEnd();
                string xmlFatturaBase64 = Convert.ToBase64String(Encoding.UTF8.GetBytes(xmlFattura));

                fpr2htmlRequestDTO requestBody = new fpr2htmlRequestDTO();
                requestBody.xmlFattura = xmlFatturaBase64;
                // The mode field is always SEMPLIFICATA. Only qualecontenuto depends on modo: 0
                // gives ADEPDF and every other value gives SOURCEPDF.
                requestBody.modo = "SEMPLIFICATA";
                if (modo == 0)
                    requestBody.qualecontenuto = "ADEPDF";
                else
                    requestBody.qualecontenuto = "SOURCEPDF";

                request.AddJsonBody(requestBody);

                int numTentativo = 0;
                bool fExe = false;
                IRestResponse response = null;
                // Makes up to ten attempts. The first is sent at once, and each later one first
                // waits a random 100 to 900 ms. A non-OK response on the tenth attempt throws an
                // exception with the status code and error message.
                while (fExe == false && numTentativo < 10)
                {
                    numTentativo = numTentativo + 1;
                    RitardoRandom(numTentativo);

                    response = restClient.Execute(request);
                    if (response.StatusCode != HttpStatusCode.OK)
                    {
                        if (numTentativo >= 10)
                        {
                            throw new Exception(string.Format("Errore nella richiesta: '{0}' => {1}", response.StatusCode, response.ErrorMessage));
                        }
                    }
                    else
                        fExe = true;
                }

                // conversione a oggetto        
                MemoryStream ms = new MemoryStream(Encoding.Unicode.GetBytes(response.Content));
                DataContractJsonSerializer deserializer = new DataContractJsonSerializer(typeof(fpr2htmlResponseDTO));
                fpr2htmlResponseDTO objResponse = (fpr2htmlResponseDTO)deserializer.ReadObject(ms);

                // conversion da base64 a PDF
                byte[] pdfBytes = Convert.FromBase64String(objResponse.html);

                // writing in a file
                File.WriteAllBytes(filePDFCompletePath, pdfBytes);
            }
            catch (Exception ex)
            {
                error = ex.ToString();
            }
        }

        /// <summary>
        /// No wait is made before the first attempt. Next(1, 10) returns 1 to 9, so later attempts
        /// sleep 100 to 900 ms; for example, a draw of 4 gives 400 ms. A new Random is created on
        /// each call.
        /// </summary>
        private static void RitardoRandom(int numTentativo)
        {
            if (numTentativo > 1)
            {
                int randomValue = (new Random()).Next(1,10) * 100;
                Thread.Sleep(randomValue);
            }
        }

        /// <summary>
        /// Decodes a base64 string and reads the bytes as UTF-8 text. Invalid base64 throws a
        /// FormatException, which the calling method's catch turns into the error text.
        /// </summary>
        private string DecodeBase64(string value)
        {
            byte[] valueBytes = Convert.FromBase64String(value);
            return Encoding.UTF8.GetString(valueBytes, 0, valueBytes.Length);
        }
    }
}
