/*
 * Checks a license number and an activation key held by an ILicenseInfo. The first eight
 * characters of the license number are read as a base-35 number written as decimal text, which
 * must pass a mod-10 check digit and carry CodLicenza in its digits 1 to 4. The first eight
 * characters of the activation key are read as a base-55 number with 14 decimal digits, from which
 * a demo flag, a seat count and a quantity are taken. These values and the license fields are
 * folded into a new eight-character key that must equal the given one. The lookup tables share one
 * symbol order, so decoding and encoding agree.
 */
using System;
using System.Globalization;
using System.Linq;
using SolraDex.AlyCE.Shared;

namespace SolraDex.AlyCE.Common.Authentication
{
    /// <summary>
    /// Fornisce metodi per la convalida di una numero seriale
    /// </summary>
    public static class LicenseHelper
    {
        /// <summary>
        /// Invariant culture keeps number-to-text conversions free of locale formats, since the
        /// digits are later compared and sliced as text.
        /// </summary>
        private static readonly CultureInfo IC = CultureInfo.InvariantCulture;

        #region Private
        /// <summary>
        /// Returns a symbol's digit value plus one: '0' to '9' give 1 to 10 and 'A' to 'Z' without
        /// 'O' give 11 to 35, so callers subtract 1. Any other character, lowercase included,
        /// throws ArgumentOutOfRangeException.
        /// </summary>
        private static long B35(char c)
        {
            switch (c)
            {
                case '0':
                    return 1;
                case '1':
                    return 2;
                case '2':
                    return 3;
                case '3':
                    return 4;
                case '4':
                    return 5;
                case '5':
                    return 6;
                case '6':
                    return 7;
                case '7':
                    return 8;
                case '8':
                    return 9;
                case '9':
                    return 10;
                case 'A':
                    return 11;
                case 'B':
                    return 12;
                case 'C':
                    return 13;
                case 'D':
                    return 14;
                case 'E':
                    return 15;
                case 'F':
                    return 16;
                case 'G':
                    return 17;
                case 'H':
                    return 18;
                case 'I':
                    return 19;
                case 'J':
                    return 20;
                case 'K':
                    return 21;
                case 'L':
                    return 22;
                case 'M':
                    return 23;
                case 'N':
                    return 24;
                case 'P':
                    return 25;
                case 'Q':
                    return 26;
                case 'R':
                    return 27;
                case 'S':
                    return 28;
                case 'T':
                    return 29;
                case 'U':
                    return 30;
                case 'V':
                    return 31;
                case 'W':
                    return 32;
                case 'X':
                    return 33;
                case 'Y':
                    return 34;
                case 'Z':
                    return 35;
                default:
                    throw new ArgumentOutOfRangeException("c", c, "invalid part");
            }
        }
        /// <summary>
        /// Same values as B35 for the first 35 symbols, then lowercase 'a' to 'k' and 'm' to 'u'
        /// (no 'l') give 36 to 55; any other character throws.
        /// </summary>
        private static long B55(char c)
        {
            switch (c)
            {
                case '0':
                    return 1;
                case '1':
                    return 2;
                case '2':
                    return 3;
                case '3':
                    return 4;
                case '4':
                    return 5;
                case '5':
                    return 6;
                case '6':
                    return 7;
                case '7':
                    return 8;
                case '8':
                    return 9;
                case '9':
                    return 10;
                case 'A':
                    return 11;
                case 'B':
                    return 12;
                case 'C':
                    return 13;
                case 'D':
                    return 14;
                case 'E':
                    return 15;
                case 'F':
                    return 16;
                case 'G':
                    return 17;
                case 'H':
                    return 18;
                case 'I':
                    return 19;
                case 'J':
                    return 20;
                case 'K':
                    return 21;
                case 'L':
                    return 22;
                case 'M':
                    return 23;
                case 'N':
                    return 24;
                case 'P':
                    return 25;
                case 'Q':
                    return 26;
                case 'R':
                    return 27;
                case 'S':
                    return 28;
                case 'T':
                    return 29;
                case 'U':
                    return 30;
                case 'V':
                    return 31;
                case 'W':
                    return 32;
                case 'X':
                    return 33;
                case 'Y':
                    return 34;
                case 'Z':
                    return 35;
                case 'a':
                    return 36;
                case 'b':
                    return 37;
                case 'c':
                    return 38;
                case 'd':
                    return 39;
                case 'e':
                    return 40;
                case 'f':
                    return 41;
                case 'g':
                    return 42;
                case 'h':
                    return 43;
                case 'i':
                    return 44;
                case 'j':
                    return 45;
                case 'k':
                    return 46;
                case 'm':
                    return 47;
                case 'n':
                    return 48;
                case 'o':
                    return 49;
                case 'p':
                    return 50;
                case 'q':
                    return 51;
                case 'r':
                    return 52;
                case 's':
                    return 53;
                case 't':
                    return 54;
                case 'u':
                    return 55;
                default:
                    throw new ArgumentOutOfRangeException("c", c, "invalid part");
            }
        }
        /// <summary>
        /// Inverse of B55: takes the decimal text of a value from 1 to 55 and returns its symbol;
        /// any other text returns an empty string, which would leave the built key shorter than
        /// eight characters.
        /// </summary>
        private static string ConvTable(string s)
        {
            switch (s)
            {
                case "1":
                    return "0";
                case "2":
                    return "1";
                case "3":
                    return "2";
                case "4":
                    return "3";
                case "5":
                    return "4";
                case "6":
                    return "5";
                case "7":
                    return "6";
                case "8":
                    return "7";
                case "9":
                    return "8";
                case "10":
                    return "9";
                case "11":
                    return "A";
                case "12":
                    return "B";
                case "13":
                    return "C";
                case "14":
                    return "D";
                case "15":
                    return "E";
                case "16":
                    return "F";
                case "17":
                    return "G";
                case "18":
                    return "H";
                case "19":
                    return "I";
                case "20":
                    return "J";
                case "21":
                    return "K";
                case "22":
                    return "L";
                case "23":
                    return "M";
                case "24":
                    return "N";
                case "25":
                    return "P";
                case "26":
                    return "Q";
                case "27":
                    return "R";
                case "28":
                    return "S";
                case "29":
                    return "T";
                case "30":
                    return "U";
                case "31":
                    return "V";
                case "32":
                    return "W";
                case "33":
                    return "X";
                case "34":
                    return "Y";
                case "35":
                    return "Z";
                case "36":
                    return "a";
                case "37":
                    return "b";
                case "38":
                    return "c";
                case "39":
                    return "d";
                case "40":
                    return "e";
                case "41":
                    return "f";
                case "42":
                    return "g";
                case "43":
                    return "h";
                case "44":
                    return "i";
                case "45":
                    return "j";
                case "46":
                    return "k";
                case "47":
                    return "m";
                case "48":
                    return "n";
                case "49":
                    return "o";
                case "50":
                    return "p";
                case "51":
                    return "q";
                case "52":
                    return "r";
                case "53":
                    return "s";
                case "54":
                    return "t";
                case "55":
                    return "u";
                default:
                    return string.Empty;
            }
        }
        #endregion
        #region Public
        /// <summary>
        /// Trasforma <paramref name="numLicenza"/>.
        /// </summary>
        /// <param name="numLicenza"></param>
        /// <returns></returns>
        public static string TrasfNumLic(string numLicenza)
        {
            // Null or empty input throws; input shorter than eight characters makes the indexer
            // below throw, and characters after the eighth are ignored.
            if (string.IsNullOrEmpty(numLicenza))
                throw new ArgumentNullException("numLicenza");
            decimal licenza;
            licenza = 0;
            // The first character is the least significant digit. Example: "10000000" gives (2 -
            // 1) * 35^0 = 1, padded to "00000000001".
            for (int i = 1; i <= 8; i++)
            {
                long x = B35(numLicenza[i - 1]) - 1;
                double pow = Math.Pow(35, i - 1);
                // Powers up to 35^7 are exact in double and the sum is kept in decimal, so no
                // digits are lost; values above 99999999999 (up to 35^8 - 1, 13 digits) come out
                // longer than 11 characters and then make CheckPI throw.
                licenza += x * Convert.ToDecimal(pow);
            }
            return Convert.ToString(licenza, CultureInfo.InvariantCulture).PadLeft(11, '0');
        }
        /// <summary>
        /// Trasforma <paramref name="keyAttivazione"/>.
        /// </summary>
        /// <param name="keyAttivazione"></param>
        /// <returns></returns>
        public static string TrasfKeyAtt(string keyAttivazione)
        {
            if (string.IsNullOrEmpty(keyAttivazione))
                throw new ArgumentNullException("keyAttivazione");
            decimal licenza;
            licenza = 0;
            // Same scheme in base 55; the largest value, 55^8 - 1, has 14 digits, so the padded
            // result is always exactly 14 characters.
            for (int i = 1; i <= 8; i++)
            {
                long x = B55(keyAttivazione[i - 1]) - 1;
                double pow = Math.Pow(55, i - 1);
                licenza = licenza + x * Convert.ToDecimal(pow);
            }
            return Convert.ToString(licenza, CultureInfo.InvariantCulture).PadLeft(14, '0');
        }
        /// <summary>
        /// Esegue un controllo "check-digit modulo 10".
        /// </summary>
        /// <param name="val"></param>
        /// <returns></returns>
        public static bool CheckPI(string val)
        {
            // Input must be exactly 11 characters, each a decimal digit; a non-digit makes
            // Convert.ToInt64 throw FormatException.
            if (string.IsNullOrEmpty(val))
                throw new ArgumentNullException("val");
            if (val.Length != 11)
                throw new ArgumentException("invalid length", "val");
            long dispari = 0;
            // Characters at indices 0, 2, 4, 6 and 8 are added as they are.
            for (int i = 1; i <= 10; i += 2)
            {
                long number = Convert.ToInt64(Convert.ToString(val[i - 1]));
                dispari += number;
            }
            long pari = 0;
            // Characters at indices 1, 3, 5, 7 and 9 are doubled and the digits of the result
            // added; e.g. 7 doubles to 14, adding 1 + 4 = 5.
            for (int i = 2; i <= 10; i += 2)
            {
                long number = Convert.ToInt64(Convert.ToString(val[i - 1])) * 2;
                pari += number / 10;
                pari += number % 10;
            }
            long somma = dispari + pari;
            // The check digit is what brings the sum up to the next multiple of 10, e.g. sum 23
            // gives 7; a sum already divisible by 10 gives 10, which the next line turns into 0.
            long verifica = 10 - somma % 10;
            if (verifica >= 10)
                verifica = verifica % 10;
            // The eleventh character is the check digit being verified.
            long number2 = Convert.ToInt64(Convert.ToString(val[10]));
            return verifica == number2;
        }
        /// <summary>
        /// Controlla se il numero di licenza indicato in <paramref name="licenseInfo"/> è valido.
        /// </summary>
        /// <param name="licenseInfo">Le informazioni relative alla licenza</param>
        /// <returns><b>true</b> se il numero di licenza è valido otherwise <b>false</b>.</returns>
        public static bool VerificaNumLicenza(ILicenseInfo licenseInfo)
        {
            if (licenseInfo == null)
                throw new ArgumentNullException("licenseInfo");
            // The license number is decoded to digits, the check digit verified, and then the four
            // digits at indices 1 to 4 must equal CodLicenza as numbers; e.g. "01234567890" gives
            // 1234.
            string s = TrasfNumLic(licenseInfo.NumLicenza);
            if (!CheckPI(s))
                return false;
            return Convert.ToInt64(s.Substring(1, 4)) == licenseInfo.CodLicenza;
        }
        /// <summary>
        /// Controlla se la chiave di attivazione indicata in <paramref name="licenseInfo"/> è valida.
        /// </summary>
        /// <param name="licenseInfo">Le informazioni relative alla licenza</param>
        /// <returns><b>true</b> se la chiave di attivazione è valida otherwise <b>false</b>.</returns>
        public static bool ValidaKeyAttivazione(ILicenseInfo licenseInfo)
        {
            // Only the boolean is needed here; the decoded values are discarded.
            int licenzaDemo;
            int numeroPostazioni;
            int quantita;
            return ValidaKeyAttivazioneAndRetriveInfo(licenseInfo, out licenzaDemo, out numeroPostazioni, out quantita);
        }
        private static bool ValidaKeyAttivazioneAndRetriveInfo(ILicenseInfo licenseInfo, out int licenzaDemo, out int numeroPostazioni, out int quantita)
        {
            if (licenseInfo == null)
                throw new ArgumentNullException("licenseInfo");
            string keyAttivazione = licenseInfo.KeyAttivazione;
            string s = TrasfKeyAtt(keyAttivazione);
            // The even indices of the 14-digit text carry plain data: index 0 the demo flag, 2 and
            // 4 the seat count, 6, 8, 10 and 12 the quantity; the odd indices hold computed
            // digits, as laid out by the interleaving in CalcolaChiaveAttivazioneNew.
            licenzaDemo = Convert.ToInt32(Convert.ToString(s[0], IC));
            numeroPostazioni = Convert.ToInt32(Convert.ToString(s[2], IC) + Convert.ToString(s[4], IC));
            quantita = Convert.ToInt32(Convert.ToString(s[6], IC) + Convert.ToString(s[8], IC) + Convert.ToString(s[10], IC) + Convert.ToString(s[12], IC));
            // The key is rebuilt from the decoded values and the license fields and compared
            // ordinally and case-sensitively with the stored key, so a change to any field or
            // embedded value breaks the match.
            string calcolata = CalcolaChiaveAttivazioneNew(licenseInfo, quantita, numeroPostazioni, licenzaDemo);
            return string.Equals(keyAttivazione, calcolata);
        }
        private static string CalcolaChiaveAttivazioneNew(ILicenseInfo licenseInfo, int quantita, int numeroPostazioni, int licenzaDemo)
        {
            if (licenseInfo == null)
                throw new ArgumentNullException("licenseInfo");
            // Builds a text of 8 date digits, the customer field padded to 16, the reseller field,
            // 1 demo digit, 4 quantity digits, 2 seat digits and the license number; the loop
            // below reads indices 0 to 49, so this text needs at least 50 characters or the
            // indexer throws.
            string calcolata = licenseInfo.DataRilascio.ToString("yyyyMMdd");
            string piCliente = licenseInfo.PartitaIvaCliente.PadRight(16);
            calcolata += piCliente;
            string piIntermediario = licenseInfo.PartitaIvaRivenditore;
            calcolata += piIntermediario;
            calcolata += Convert.ToString(licenzaDemo, IC);
            string licenze = quantita.ToString("0000");
            calcolata += licenze;
            string postazioni = numeroPostazioni.ToString("00");
            calcolata += postazioni;
            string numLicenza = licenseInfo.NumLicenza;
            calcolata += numLicenza;
            decimal prodotto = decimal.One;
            decimal precedente = decimal.One;
            // variabili di comodo
            string risultato;
            // Walks 25 pairs of characters. Each pair's two character codes are written as hex,
            // joined, parsed back and the last four decimal digits kept; e.g. "AB" gives "41" +
            // "42", 0x4142 = 16706, so 6706.
            for (int i = 1; i <= 49; i += 2)
            {
                int carattere = calcolata[i - 1];
                string esadecimale = carattere.ToString("X");
                carattere = calcolata[i];
                string stringa = Convert.ToString(int.Parse(esadecimale + carattere.ToString("X"), NumberStyles.HexNumber), IC);
                long parziale = Convert.ToInt64(stringa.Substring(Math.Max(stringa.Length - 4, 0), Math.Min(stringa.Length, 4)));
                // The running product is multiplied by the part and by a weight; only its last 15
                // digits are kept and trailing zeros stripped, which keeps it inside decimal
                // range.
                prodotto = prodotto * parziale * precedente;
                string stringaConv = Convert.ToString(prodotto, IC);
                stringaConv = stringaConv.Substring(Math.Max(stringaConv.Length - 15, 0), Math.Min(stringaConv.Length, 15));
                prodotto = Convert.ToDecimal(stringaConv);
                while (Convert.ToString(prodotto, IC).Last() == '0')
                    prodotto = prodotto / 10;
                // The weight cycles 1, 3, 7, 1, and so on across the pairs.
                if (precedente == decimal.One)
                    precedente = 3;
                else if (precedente == 3)
                    precedente = 7;
                else if (precedente == 7)
                    precedente = decimal.One;
            }
            // The product is padded to 15 digits and the seven digits at indices 6 to 12 become
            // the computed digits.
            risultato = Convert.ToString(prodotto, IC).PadLeft(15, '0');
            risultato = risultato.Substring(6, 7);
            // Builds 14 digits: the demo flag, then the computed digits alternating with the two
            // seat digits and the four quantity digits, the layout that
            // ValidaKeyAttivazioneAndRetriveInfo reads back.
            risultato = string.Concat(Convert.ToString(licenzaDemo, IC),
                Convert.ToString(risultato[0], IC), Convert.ToString(postazioni[0], IC),
                Convert.ToString(risultato[1], IC), Convert.ToString(postazioni[1], IC),
                Convert.ToString(risultato[2], IC), Convert.ToString(licenze[0], IC),
                Convert.ToString(risultato[3], IC), Convert.ToString(licenze[1], IC),
                Convert.ToString(risultato[4], IC), Convert.ToString(licenze[2], IC),
                Convert.ToString(risultato[5], IC), Convert.ToString(licenze[3], IC),
                Convert.ToString(risultato[6], IC));
            string chiave = string.Empty;
            // Writes that number in base 55, least significant symbol first, giving eight symbols
            // in the same order TrasfKeyAtt reads. Example: 56 = 1 + 1 * 55 gives remainders 1, 1,
            // then zeros, so the key is "11000000".
            for (int i = 1; i <= 8; i++)
            {
                // The value has at most 14 digits, well below 2^53, so double holds it exactly and
                // the division stays exact.
                double pd = Convert.ToDouble(risultato);
                long qu = (long)(pd / 55);
                // The remainder plus one is always 1 to 55, a range ConvTable covers.
                string resto = Convert.ToString(pd - qu * 55 + 1, IC);
                chiave = chiave + LicenseHelper.ConvTable(resto);
                risultato = Convert.ToString(qu, IC);
            }
            return chiave;
        }
        #endregion
    }
}
