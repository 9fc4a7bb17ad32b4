/*
 * Defines named sets of fixed codes as static classes, one class per set. Each set is a group of
 * constants plus two stateless static methods. GetName returns the class's own name as a string
 * literal. GetDefault returns the set's default code: an int? for the integer sets, and a string
 * for RangeName. No state is shared and no call order matters, and no shown GetDefault returns
 * null. Because the members are const, their values are copied into calling code when it is
 * compiled, so changing a number needs the callers rebuilt as well.
 */
namespace SolraDex.Alyante.Indicators
{
    /// <summary>
    /// This is the only set whose codes are strings rather than ints, so RangeCode0 and RangeCode1
    /// are compared as text, and its GetDefault returns a plain string instead of int?.
    /// </summary>
    public class RangeName
    {
        public const string RangeCode0 = "0";
        public const string RangeCode1 = "1";
        /// <summary>
        /// The returned literal is spelled the same as the class name but is not tied to it, so
        /// renaming the class leaves this string unchanged and the two must be kept in step by
        /// hand; every other class in the namespace follows the same pattern.
        /// </summary>
        public static string GetName() {
            return "RangeName";
        }
        /// <summary>
        /// The default "0" is the same text as RangeCode0, so a caller comparing the default
        /// against the constant finds a match.
        /// </summary>
        public static string GetDefault() {
            return "0";
        }
    }
    /// <summary>
    /// The four codes form two pairs, and each Fest member is its base member plus 2: Ordinario 0
    /// gives OrdinarioFest 2, and Straord 1 gives StraordFest 3.
    /// </summary>
    public class FasciaOrariaVersamenti
    {
        public const int Ordinario = 0;
        public const int Straord = 1;
        public const int OrdinarioFest = 2;
        public const int StraordFest = 3;
        public static string GetName() {
            return "FasciaOrariaVersamenti";
        }
        /// <summary>
        /// The return type is nullable, as in every int set here, yet the method returns 0
        /// (Ordinario), so the null case never arises from this method.
        /// </summary>
        public static int? GetDefault() {
            return 0;
        }
    }
    /// <summary>
    /// This set uses the same numbers, 0 No through 3, as RiportaRigaArticoloMGInDocPrincipale, and
    /// only the names of the third and fourth members differ, so a code carries the same position
    /// in both sets.
    /// </summary>
    public class RiportaRigaArticoloInDocPrincipale
    {
        public const int No = 0;
        public const int Rigadescrittiva = 1;
        public const int Articolovalorizzato = 2;
        public const int Articolononvalorizzato = 3;
        public static string GetName() {
            return "RiportaRigaArticoloInDocPrincipale";
        }
        public static int? GetDefault() {
            return 0;
        }
    }
    /// <summary>
    /// InGaranzia and InAssistenza are 2 and 3 here but 1 and 2 in TipoDocumentoArticoloMG, so a
    /// code taken from one set cannot be stored in the other unchanged; 0 Nondefinito is the
    /// default.
    /// </summary>
    public class TipoAddebito
    {
        public const int Nondefinito = 0;
        public const int InFattura = 1;
        public const int InGaranzia = 2;
        public const int InAssistenza = 3;
        public static string GetName() {
            return "TipoAddebito";
        }
        public static int? GetDefault() {
            return 0;
        }
    }
    /// <summary>
    /// Here 0 is Inattesa and the default, while No is 2; in FlagSiNoCO No is 0 and Si is 1, so
    /// values of the two sets are not interchangeable even though both name Si and No.
    /// </summary>
    public class TipoGenerazioneDocumento
    {
        public const int Inattesa = 0;
        public const int Si = 1;
        public const int No = 2;
        public static string GetName() {
            return "TipoGenerazioneDocumento";
        }
        public static int? GetDefault() {
            return 0;
        }
    }
    /// <summary>
    /// 0 Nondefinito is the default, and the three real kinds take 1 to 3 with no gaps.
    /// </summary>
    public class TipoIntervento
    {
        public const int Nondefinito = 0;
        public const int Esterno = 1;
        public const int Interno = 2;
        public const int Telefonico = 3;
        public static string GetName() {
            return "TipoIntervento";
        }
        public static int? GetDefault() {
            return 0;
        }
    }
    /// <summary>
    /// Eleven contiguous codes run from 0 NessunaClassificazione, the default, to 10 AltroTipo, so
    /// the range 0 to 10 covers the whole set with no unused values inside it.
    /// </summary>
    public class TipologiaContoCI
    {
        public const int NessunaClassificazione = 0;
        public const int ContoCollegamento = 1;
        public const int ContoTransitorio = 2;
        public const int ContoCompetenza = 3;
        public const int ContoCosto = 4;
        public const int ContoLavProgetti = 5;
        public const int ContoMagImmobilizzi = 6;
        public const int ContoMarginiLordi = 7;
        public const int ContoMarginiNetti = 8;
        public const int ContoRisultato = 9;
        public const int AltroTipo = 10;
        public static string GetName() {
            return "TipologiaContoCI";
        }
        public static int? GetDefault() {
            return 0;
        }
    }
    /// <summary>
    /// 0 Nondefinito is the default, and the five visit kinds follow as 1 to 5 with no gaps.
    /// </summary>
    public class TipoVisitaPeriodica
    {
        public const int Nondefinito = 0;
        public const int Nuovainstallazione = 1;
        public const int Dismissione = 2;
        public const int Defiscalizzazione = 3;
        public const int Cessione = 4;
        public const int Verificaannuale = 5;
        public static string GetName() {
            return "TipoVisitaPeriodica";
        }
        public static int? GetDefault() {
            return 0;
        }
    }
    /// <summary>
    /// There are three codes, 0 to 2, and the default 0 is Agente, a real member rather than an
    /// undefined marker.
    /// </summary>
    public class TipoAgenteMG
    {
        public const int Agente = 0;
        public const int CapoZona = 1;
        public const int CapoArea = 2;
        public static string GetName() {
            return "TipoAgenteMG";
        }
        public static int? GetDefault() {
            return 0;
        }
    }
    /// <summary>
    /// This set is numbered the same as RiportaRigaArticoloInDocPrincipale: No 0 as the default,
    /// Rigadescrittiva 1, then the two ArticoloMG members 2 and 3.
    /// </summary>
    public class RiportaRigaArticoloMGInDocPrincipale
    {
        public const int No = 0;
        public const int Rigadescrittiva = 1;
        public const int ArticoloMGvalorizzato = 2;
        public const int ArticoloMGnonvalorizzato = 3;
        public static string GetName() {
            return "RiportaRigaArticoloMGInDocPrincipale";
        }
        public static int? GetDefault() {
            return 0;
        }
    }
    /// <summary>
    /// Normale 0 is the default, and the names shared with TipoAddebito, InGaranzia 1 and
    /// InAssistenza 2, sit one lower than there.
    /// </summary>
    public class TipoDocumentoArticoloMG
    {
        public const int Normale = 0;
        public const int InGaranzia = 1;
        public const int InAssistenza = 2;
        public static string GetName() {
            return "TipoDocumentoArticoloMG";
        }
        public static int? GetDefault() {
            return 0;
        }
    }
    /// <summary>
    /// No 0 is the default, and the three Omaggio members take 1 to 3.
    /// </summary>
    public class TipoOmaggioArticoloMG
    {
        public const int No = 0;
        public const int Omaggioconrivalsa = 1;
        public const int Omaggiosenzarivalsa = 2;
        public const int OmaggiocomescMerce = 3;
        public static string GetName() {
            return "TipoOmaggioArticoloMG";
        }
        public static int? GetDefault() {
            return 0;
        }
    }
    /// <summary>
    /// The default 0 is ArticoloMG and Descrittiva is 2, whereas in both RiportaRiga sets the
    /// descriptive member Rigadescrittiva is 1.
    /// </summary>
    public class TipoRigaArticoloMG
    {
        public const int ArticoloMG = 0;
        public const int ArticoloMGManuale = 1;
        public const int Descrittiva = 2;
        public static string GetName() {
            return "TipoRigaArticoloMG";
        }
        public static int? GetDefault() {
            return 0;
        }
    }
    /// <summary>
    /// This is one of two int sets here with no 0 code, the other being TipoQuantitaMG; values
    /// start at 1, and GetDefault returns 1 (Imponibile), so a stored 0 matches no member.
    /// </summary>
    public class TipologiaCodIvaCO
    {
        public const int Imponibile = 1;
        public const int Non_imponibile = 2;
        public const int Esente = 3;
        public const int Escluso = 4;
        public const int Fuori_campo_IVA = 5;
        public static string GetName() {
            return "TipologiaCodIvaCO";
        }
        public static int? GetDefault() {
            return 1;
        }
    }
    /// <summary>
    /// The default 0 is CodiceEDescrizione, while 1 SoloCodice and 2 SoloDescrizione each select
    /// one of the two.
    /// </summary>
    public class ConfigVarianteCodDescrMG
    {
        public const int CodiceEDescrizione = 0;
        public const int SoloCodice = 1;
        public const int SoloDescrizione = 2;
        public static string GetName() {
            return "ConfigVarianteCodDescrMG";
        }
        public static int? GetDefault() {
            return 0;
        }
    }
    /// <summary>
    /// Declaration order differs from value order here, since FissaConIntervallo is 2 but listed
    /// after 3 and 4; the codes in use are still 0 to 4 with none missing, and NonConcorre 0 is the
    /// default.
    /// </summary>
    public class ConfigVarianteComposizMG
    {
        public const int NonConcorre = 0;
        public const int AutomaticaAccodamento = 1;
        public const int AutomaticacliforAccodamento = 3;
        public const int AutomaticacliforInternaAccodamento = 4;
        public const int FissaConIntervallo = 2;
        public static string GetName() {
            return "ConfigVarianteComposizMG";
        }
        public static int? GetDefault() {
            return 0;
        }
    }
    /// <summary>
    /// As in ConfigVarianteComposizMG, the members are declared out of order: CliFornPref is 3 and
    /// FornitorePref is 2, so the codes run 0 to 3 with Automatica 0 as the default.
    /// </summary>
    public class ConfigVarianteComposizMGChild
    {
        public const int Automatica = 0;
        public const int ClientePref = 1;
        public const int CliFornPref = 3;
        public const int FornitorePref = 2;
        public static string GetName() {
            return "ConfigVarianteComposizMGChild";
        }
        public static int? GetDefault() {
            return 0;
        }
    }
    /// <summary>
    /// 0 NessunaAttribuzione is the default, and the two SubvariantePadre members are 1 and 2.
    /// </summary>
    public class ConfigVarianteDiBaMG
    {
        public const int NessunaAttribuzione = 0;
        public const int SubvariantePadreSeNonPresenteSuLegame = 1;
        public const int SubvariantePadreSempre = 2;
        public static string GetName() {
            return "ConfigVarianteDiBaMG";
        }
        public static int? GetDefault() {
            return 0;
        }
    }
    /// <summary>
    /// There are five codes, 0 to 4, with No 0 as the default; 1 is the only Livello1 member and 2
    /// to 4 are all Livello2 members, so any value of 2 or more names a Livello2 choice.
    /// </summary>
    public class ConfigVarianteGestGrigliaMG
    {
        public const int No = 0;
        public const int Livello1Dettaglio = 1;
        public const int Livello2SelezioneManuale = 2;
        public const int Livello2VisualizzazioneAutomatica = 3;
        public const int Livello2VariantiSuGriglia = 4;
        public static string GetName() {
            return "ConfigVarianteGestGrigliaMG";
        }
        public static int? GetDefault() {
            return 0;
        }
    }
    /// <summary>
    /// There are two codes, Alfanumerica 0, which is the default, and Numerica 1.
    /// </summary>
    public class ConfigVarianteNaturaMG
    {
        public const int Alfanumerica = 0;
        public const int Numerica = 1;
        public static string GetName() {
            return "ConfigVarianteNaturaMG";
        }
        public static int? GetDefault() {
            return 0;
        }
    }
    /// <summary>
    /// RighediCorpoAnalitiche 0 is the default, and 1 and 2 are the two UnicaRiga members, which
    /// differ only in SenzaMovProgressivi versus ConMovProgressivi.
    /// </summary>
    public class ConfigVarianteRigheCorpoMG
    {
        public const int RighediCorpoAnalitiche = 0;
        public const int UnicaRigaSenzaMovProgressivi = 1;
        public const int UnicaRigaConMovProgressivi = 2;
        public static string GetName() {
            return "ConfigVarianteRigheCorpoMG";
        }
        public static int? GetDefault() {
            return 0;
        }
    }
    /// <summary>
    /// No 0 is the default, and the other five members, 1 to 5, are the only lower-case member
    /// names in the namespace, so code that refers to them must use that casing.
    /// </summary>
    public class CumuloSpBolliIncassoMG
    {
        public const int No = 0;
        public const int mensili = 1;
        public const int quindicina = 2;
        public const int decade = 3;
        public const int settimana = 4;
        public const int giorno = 5;
        public static string GetName() {
            return "CumuloSpBolliIncassoMG";
        }
        public static int? GetDefault() {
            return 0;
        }
    }
    /// <summary>
    /// Non_Centro_Commerciale 0 is the default, and the other members run Grande 1, Media 2 and
    /// Piccola 3.
    /// </summary>
    public class DimensioneCentroCommercialeCO
    {
        public const int Non_Centro_Commerciale = 0;
        public const int Grande = 1;
        public const int Media = 2;
        public const int Piccola = 3;
        public static string GetName() {
            return "DimensioneCentroCommercialeCO";
        }
        public static int? GetDefault() {
            return 0;
        }
    }
    /// <summary>
    /// NonSpecificata 0 is the default; codes 1 to 21 follow the alphabetical order of the member
    /// names, with Bolzano 3 and Trento 18 as separate entries.
    /// </summary>
    public class ElencoRegioniCO
    {
        public const int NonSpecificata = 0;
        public const int Abruzzo = 1;
        public const int Basilicata = 2;
        public const int Bolzano = 3;
        public const int Calabria = 4;
        public const int Campania = 5;
        public const int EmiliaRomagna = 6;
        public const int FriuliVeneziaGiulia = 7;
        public const int Lazio = 8;
        public const int Liguria = 9;
        public const int Lombardia = 10;
        public const int Marche = 11;
        public const int Molise = 12;
        public const int Piemonte = 13;
        public const int Puglia = 14;
        public const int Sardegna = 15;
        public const int Sicilia = 16;
        public const int Toscana = 17;
        public const int Trento = 18;
        public const int Umbria = 19;
        public const int ValleDAosta = 20;
        public const int Veneto = 21;
        public static string GetName() {
            return "ElencoRegioniCO";
        }
        public static int? GetDefault() {
            return 0;
        }
    }
    /// <summary>
    /// There are four contiguous codes, 0 to 3, and Immediata 0 is the default.
    /// </summary>
    public class EsigibilitaIvaCO
    {
        public const int Immediata = 0;
        public const int DifferitaEntiPubblici = 1;
        public const int DifferitaAltreSocieta = 2;
        public const int EntiPubbliciArt17ter = 3;
        public static string GetName() {
            return "EsigibilitaIvaCO";
        }
        public static int? GetDefault() {
            return 0;
        }
    }
    /// <summary>
    /// This is a two-value flag with No 0 as the default and Si 1, so testing a value for equality
    /// with Si tells the two apart.
    /// </summary>
    public class FlagSiNoCO
    {
        public const int No = 0;
        public const int Si = 1;
        public static string GetName() {
            return "FlagSiNoCO";
        }
        public static int? GetDefault() {
            return 0;
        }
    }
    public class GestioneCodiceParlanteMG
    {
        public const int StrutturaLibera = 0;
        public const int StrutturaGerarchica = 1;
        public static string GetName() {
            return "GestioneCodiceParlanteMG";
        }
        public static int? GetDefault() {
            return 0;
        }
    }
    /// <summary>
    /// Tutti is 0, Lunedi is 1 and Domenica is 7. System.DayOfWeek numbers Sunday 0, Monday 1 and
    /// Saturday 6, so a plain cast from it maps Sunday to Tutti, Monday to Lunedi and Saturday to
    /// Sabato, and never yields Domenica.
    /// </summary>
    public class GiorniSettimanaPD
    {
        public const int Tutti = 0;
        public const int Lunedi = 1;
        public const int Martedi = 2;
        public const int Mercoledi = 3;
        public const int Giovedi = 4;
        public const int Venerdi = 5;
        public const int Sabato = 6;
        public const int Domenica = 7;
        public static string GetName() {
            return "GiorniSettimanaPD";
        }
        public static int? GetDefault() {
            return 0;
        }
    }
    /// <summary>
    /// Attivo 0 is the default and Dismesso is 1.
    /// </summary>
    public class IndDismessoPD
    {
        public const int Attivo = 0;
        public const int Dismesso = 1;
        public static string GetName() {
            return "IndDismessoPD";
        }
        public static int? GetDefault() {
            return 0;
        }
    }
    /// <summary>
    /// No 0 is the default, INTRA12 is 1 and INTRA13 is 2, so the digits in the names are not the
    /// stored codes.
    /// </summary>
    public class IndINTRA12o13CO
    {
        public const int No = 0;
        public const int INTRA12 = 1;
        public const int INTRA13 = 2;
        public static string GetName() {
            return "IndINTRA12o13CO";
        }
        public static int? GetDefault() {
            return 0;
        }
    }
    /// <summary>
    /// Standard 0 is the default and Personalizzato is 1.
    /// </summary>
    public class IndStandardPersonalizzatoMG
    {
        public const int Standard = 0;
        public const int Personalizzato = 1;
        public static string GetName() {
            return "IndStandardPersonalizzatoMG";
        }
        public static int? GetDefault() {
            return 0;
        }
    }
    /// <summary>
    /// Sempre 0 is the default and AttivatoCliForArt is 1.
    /// </summary>
    public class ModalitaCalcoloMG
    {
        public const int Sempre = 0;
        public const int AttivatoCliForArt = 1;
        public static string GetName() {
            return "ModalitaCalcoloMG";
        }
        public static int? GetDefault() {
            return 0;
        }
    }
    /// <summary>
    /// There are seven contiguous codes, 0 to 6, and NoPlafond 0 is the default.
    /// </summary>
    public class PlafondIvaCO
    {
        public const int NoPlafond = 0;
        public const int EsportazioniArt8 = 1;
        public const int AcquistiInterniArt8 = 2;
        public const int ImportazioniArt8 = 3;
        public const int AcquistiIntracomunitari = 4;
        public const int CessioniIntracomunitarie = 5;
        public const int CessioniArt8bis = 6;
        public static string GetName() {
            return "PlafondIvaCO";
        }
        public static int? GetDefault() {
            return 0;
        }
    }
    /// <summary>
    /// The codes are not contiguous: 0 to 10 are defined, 11 and 12 are not, and the list resumes
    /// at 13 ScaglFatturato up to 15 ListParametrici. A bounds check of 0 to 15 would therefore
    /// accept 11 and 12, which match no member.
    /// </summary>
    public class RegimeProvvigioniMG
    {
        public const int NoCalcoloProvvigioni = 0;
        public const int AgenteMG = 1;
        public const int Cliente = 2;
        public const int AnagArticoloMG = 3;
        public const int AnagArticoloMGAgenteMG = 4;
        public const int ListinoFisso = 5;
        public const int ListinoCliFor = 6;
        public const int ListinoFissoScagliScMagg = 7;
        public const int ListinoUtilizzato = 8;
        public const int ListinoUtilizSoloGest = 9;
        public const int ListinoUtilizProvList = 10;
        public const int ScaglFatturato = 13;
        public const int CondMultiple = 14;
        public const int ListParametrici = 15;
        public static string GetName() {
            return "RegimeProvvigioniMG";
        }
        public static int? GetDefault() {
            return 0;
        }
    }
    /// <summary>
    /// SingolaAttivita 0 is the default, and the two MultiAttivita members are 1 and 2.
    /// </summary>
    public class TipoAttivitaIvaCO
    {
        public const int SingolaAttivita = 0;
        public const int MultiAttivitaPiuAziende = 1;
        public const int MultiAttivitaSingolaAzienda = 2;
        public static string GetName() {
            return "TipoAttivitaIvaCO";
        }
        public static int? GetDefault() {
            return 0;
        }
    }
    /// <summary>
    /// No 0 is the default, and the two ContabilitaAnalitica members are 1 and 2.
    /// </summary>
    public class TipoContabilitaAnaliticaCO
    {
        public const int No = 0;
        public const int ContabilitaAnaliticaPartitaDoppia = 1;
        public const int ContabilitaAnaliticaPartitaSemplice = 2;
        public static string GetName() {
            return "TipoContabilitaAnaliticaCO";
        }
        public static int? GetDefault() {
            return 0;
        }
    }
    /// <summary>
    /// ClientiFornitori 0 is the default and ContoApposito is 1.
    /// </summary>
    public class TipoContoDiffCambioCO
    {
        public const int ClientiFornitori = 0;
        public const int ContoApposito = 1;
        public static string GetName() {
            return "TipoContoDiffCambioCO";
        }
        public static int? GetDefault() {
            return 0;
        }
    }
    /// <summary>
    /// Appalto 0 is the default and Subappalto is 1.
    /// </summary>
    public class TipoContrattoCO
    {
        public const int Appalto = 0;
        public const int Subappalto = 1;
        public static string GetName() {
            return "TipoContrattoCO";
        }
        public static int? GetDefault() {
            return 0;
        }
    }
    /// <summary>
    /// No 0 is the default, and Automatico, Manuale and Dinamico take 1 to 3.
    /// </summary>
    public class TipoCreditoIvaF24CO
    {
        public const int No = 0;
        public const int Automatico = 1;
        public const int Manuale = 2;
        public const int Dinamico = 3;
        public static string GetName() {
            return "TipoCreditoIvaF24CO";
        }
        public static int? GetDefault() {
            return 0;
        }
    }
    /// <summary>
    /// The codes are sparse: 0, 1, 3, 5 and 6 are defined while 2 and 4 are not. Differito is 5
    /// here but 2 in TipoECBanPNCO, so values with matching names differ between the two sets.
    /// </summary>
    public class TipoECBanCO
    {
        public const int No = 0;
        public const int DaPNTuttiMovAutomatico = 1;
        public const int DaPNInterattivo = 3;
        public const int Differito = 5;
        public const int Standalone = 6;
        public static string GetName() {
            return "TipoECBanCO";
        }
        public static int? GetDefault() {
            return 0;
        }
    }
    /// <summary>
    /// The codes run contiguously from 0 to 2: No 0 as the default, Automatico 1 and Differito 2.
    /// </summary>
    public class TipoECBanPNCO
    {
        public const int No = 0;
        public const int Automatico = 1;
        public const int Differito = 2;
        public static string GetName() {
            return "TipoECBanPNCO";
        }
        public static int? GetDefault() {
            return 0;
        }
    }
    /// <summary>
    /// Both members are Si options, so the default 0, SiSoloInTestatPN, is not an off value, and
    /// this set has no member meaning no.
    /// </summary>
    public class TipoGestioneSediCO
    {
        public const int SiSoloInTestatPN = 0;
        public const int SiSulleRigheContabili = 1;
        public static string GetName() {
            return "TipoGestioneSediCO";
        }
        public static int? GetDefault() {
            return 0;
        }
    }
    /// <summary>
    /// NessunaScelta 0 is the default, and PerImporto, PerScaduto and PerPagato take 1 to 3.
    /// </summary>
    public class TipoLiquidazioneMG
    {
        public const int NessunaScelta = 0;
        public const int PerImporto = 1;
        public const int PerScaduto = 2;
        public const int PerPagato = 3;
        public static string GetName() {
            return "TipoLiquidazioneMG";
        }
        public static int? GetDefault() {
            return 0;
        }
    }
    /// <summary>
    /// Consolidati 0 is the default, TempoReale is 1 and ConsolidatiPerAnno is 2, so the two
    /// Consolidati codes are not adjacent.
    /// </summary>
    public class TipoProgressivoMG
    {
        public const int Consolidati = 0;
        public const int TempoReale = 1;
        public const int ConsolidatiPerAnno = 2;
        public static string GetName() {
            return "TipoProgressivoMG";
        }
        public static int? GetDefault() {
            return 0;
        }
    }
    /// <summary>
    /// This set has no 0 code: Quantita1 is 1 and Quantita2 is 2, so the digit in each name equals
    /// its code, and GetDefault returns 1.
    /// </summary>
    public class TipoQuantitaMG
    {
        public const int Quantita1 = 1;
        public const int Quantita2 = 2;
        public static string GetName() {
            return "TipoQuantitaMG";
        }
        public static int? GetDefault() {
            return 1;
        }
    }
    /// <summary>
    /// There are two codes, and AllaUltimaRegistrazioneInserita 0 is the default.
    /// </summary>
    public class TipoSaldoContoCO
    {
        public const int AllaUltimaRegistrazioneInserita = 0;
        public const int AllaDataDiRegistrazione = 1;
        public static string GetName() {
            return "TipoSaldoContoCO";
        }
        public static int? GetDefault() {
            return 0;
        }
    }
    /// <summary>
    /// No 0 is the default, TutteLeCausali is 1 and CausaliAbilitate is 2.
    /// </summary>
    public class TipoSezMovContCO
    {
        public const int No = 0;
        public const int TutteLeCausali = 1;
        public const int CausaliAbilitate = 2;
        public static string GetName() {
            return "TipoSezMovContCO";
        }
        public static int? GetDefault() {
            return 0;
        }
    }
    /// <summary>
    /// Extracomunitario 0 is the default, so a value left at the default reads as that member,
    /// since the set has no unspecified code; Rep_San_Marino is 2.
    /// </summary>
    public class TipoStatoCO
    {
        public const int Extracomunitario = 0;
        public const int Intracomunitario = 1;
        public const int Rep_San_Marino = 2;
        public static string GetName() {
            return "TipoStatoCO";
        }
        public static int? GetDefault() {
            return 0;
        }
    }
    /// <summary>
    /// This set has the same shape as TipologiaDareAvereCG, with NessunTipo 0 as the default
    /// followed by two codes, 1 and 2.
    /// </summary>
    public class TipologiaAttivoPassivoCG
    {
        public const int NessunTipo = 0;
        public const int Attivo = 1;
        public const int Passivo = 2;
        public static string GetName() {
            return "TipologiaAttivoPassivoCG";
        }
        public static int? GetDefault() {
            return 0;
        }
    }
    /// <summary>
    /// Codes 0 to 8 are contiguous, then the set jumps to 98 and 99 for the two Rimanenze members.
    /// Values 9 to 97 match no member, and a loop over 0 to 8 would not reach RimanenzeIniziali or
    /// RimanenzeFinali.
    /// </summary>
    public class TipologiaContoCosvendCG
    {
        public const int NessunTipo = 0;
        public const int RicaviInerentiAttivita = 1;
        public const int RicaviDiversi = 2;
        public const int CostiMerciMatSuss = 3;
        public const int AltriCosti = 4;
        public const int Retribuzioni = 5;
        public const int ConsumiCarbLubrif = 6;
        public const int ConsumiEnergia = 7;
        public const int AltriConsumi = 8;
        public const int RimanenzeIniziali = 98;
        public const int RimanenzeFinali = 99;
        public static string GetName() {
            return "TipologiaContoCosvendCG";
        }
        public static int? GetDefault() {
            return 0;
        }
    }
    /// <summary>
    /// No 0 is the default, Ricavo is 1 and Costo is 2.
    /// </summary>
    public class TipologiaContoRicavoCG
    {
        public const int No = 0;
        public const int Ricavo = 1;
        public const int Costo = 2;
        public static string GetName() {
            return "TipologiaContoRicavoCG";
        }
        public static int? GetDefault() {
            return 0;
        }
    }
    /// <summary>
    /// The default 0 is ContoOrdine while Nessuno is 3, so a value left at the default reads as
    /// ContoOrdine, not as Nessuno.
    /// </summary>
    public class TipologiaContoRiclCG
    {
        public const int ContoOrdine = 0;
        public const int Patrimoniale = 1;
        public const int Economico = 2;
        public const int Nessuno = 3;
        public static string GetName() {
            return "TipologiaContoRiclCG";
        }
        public static int? GetDefault() {
            return 0;
        }
    }
    /// <summary>
    /// NessunTipo 0 is the default, Dare is 1 and Avere is 2, using the same numbering as
    /// TipologiaAttivoPassivoCG.
    /// </summary>
    public class TipologiaDareAvereCG
    {
        public const int NessunTipo = 0;
        public const int Dare = 1;
        public const int Avere = 2;
        public static string GetName() {
            return "TipologiaDareAvereCG";
        }
        public static int? GetDefault() {
            return 0;
        }
    }
    /// <summary>
    /// NessunValore 0 is the default, and the two Operazioni members are 1 and 2.
    /// </summary>
    public class TipologiaParticolareIvaCO
    {
        public const int NessunValore = 0;
        public const int OperazioniIVAEsposta = 1;
        public const int OperazioniImponibili = 2;
        public static string GetName() {
            return "TipologiaParticolareIvaCO";
        }
        public static int? GetDefault() {
            return 0;
        }
    }
    /// <summary>
    /// IVA 0 is the default, and the three Gestionale members take 1 to 3.
    /// </summary>
    public class TipologiaSezionaleCO
    {
        public const int IVA = 0;
        public const int GestionaleAreaMGAmministrativa = 1;
        public const int GestionaleAreaMGCommerciale = 2;
        public const int GestionaleAAmministrativaCommerciale = 3;
        public static string GetName() {
            return "TipologiaSezionaleCO";
        }
        public static int? GetDefault() {
            return 0;
        }
    }
}
