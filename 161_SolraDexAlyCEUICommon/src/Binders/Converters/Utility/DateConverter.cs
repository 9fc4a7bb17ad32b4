/*
 * Turns user input into a DateTime, reading day, month and year in the order set by the culture's
 * short date pattern. Input that contains the date separator is split into up to three parts.
 * Input without it must be an integer and is cut into fixed-width digit groups: four digits at the
 * year's position and two at the others. Missing parts take today's values, and years below 100
 * are moved into the current century. If separator-free input fails as a date, TryShortDate gives
 * it a second reading one digit at a time.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using SolraDex.AlyCE.UI.Common.Helpers;

namespace SolraDex.AlyCE.UI.Common.Binders.Converters.Utility {
    public class DateConverter {
        /// <summary>
        /// The three date slots, matched in turn to the pattern parts that contain d, m and y.
        /// </summary>
        enum Parte { Giorno, Mese, Anno }

        /// <summary>
        /// Null throws ArgumentNullException, and a DateTime is returned as it is. An empty
        /// ToString result throws FormatException. A null culture falls back to the current
        /// culture.
        /// </summary>
        public static object ConvertDateTime(object value, CultureInfo cultureInfo) {
            if (value == null) {
                throw new ArgumentNullException("value");
            }
            if (value is DateTime) {
                return value;
            }
            string valueString = value.ToString();
            if (string.IsNullOrEmpty(valueString)) {
                throw new FormatException(string.Format("value {0}", valueString));
            }
            var culture = cultureInfo ?? CultureInfo.CurrentCulture;
            string dateSeparator = culture.DateTimeFormat.DateSeparator.Trim();
            string dataPattern = culture.DateTimeFormat.ShortDatePattern;
            // With pattern dd/MM/yyyy and separator '/', the parts are dd, MM and yyyy, so day,
            // month and year get positions 0, 1 and 2. The letter search ignores case.
            List<string> patternParti = dataPattern.Split(new string[] { dateSeparator }, StringSplitOptions.RemoveEmptyEntries).ToList();
            Dictionary<Parte, int> posizioni = new Dictionary<Parte, int>();
            posizioni[Parte.Giorno]  = patternParti.FindIndex(r => r.ToLower().Contains("d"));
            posizioni[Parte.Mese]    = patternParti.FindIndex(r => r.ToLower().Contains("m"));
            posizioni[Parte.Anno]    = patternParti.FindIndex(r => r.ToLower().Contains("y"));
            // If a pattern has no part containing one of the three letters, it cannot be mapped,
            // and a plain Exception is thrown.
            if (posizioni.Values.Contains(-1)) {
                throw new Exception(string.Format("non sono in grado di trasformate la data in questo formato: {0}", dataPattern));
            }
            // Digit widths per position: four at the year's position and two elsewhere. For
            // dd/MM/yyyy this gives 2, 2, 4, and for yyyy/MM/dd it gives 4, 2, 2.
            int[] numCifreParti = new int[] { 2, 2, 2 };
            numCifreParti[posizioni[Parte.Anno]] = 4;
            string[] parti = new string[] { string.Empty, string.Empty, string.Empty };
            bool tokensPresenti = valueString.Contains(dateSeparator);
            string valueOfString = string.Format("value: {0}", valueString);
            if (tokensPresenti) {
                //il valore inizia con le tokens
                //ricavo le parti con le tokens da verificare
                string[] parti2 = valueString.Split(dateSeparator.ToCharArray());
                // Splitting '12/05' gives two parts and '12/05/24' gives three. More than three
                // parts throws FormatException. So does an empty first, second or supplied third
                // part, as in '12//24' or '12/05/'.
                if (parti2.Length > 3) {
                    throw new FormatException(valueOfString);
                }
                if (string.IsNullOrEmpty(parti2[0]) || string.IsNullOrEmpty(parti2[1])) {
                    throw new FormatException(valueOfString);
                }
                // When only two parts are given, the third stays empty and is filled from today's
                // date further on.
                parti[0] = parti2[0];
                parti[1] = parti2[1];
                if (parti2.Length > 2) {
                    if (string.IsNullOrEmpty(parti2[2])) {
                        throw new FormatException(valueOfString);
                    }
                    parti[2] = parti2[2];
                }
            }
            else {
                //il valore non inizia con le tokens senza separator
                //lo suddivido in parti numeriche in base alla lunghezza dei caratteri
                int val;
                // Input without separators must parse as an int; otherwise FormatException is
                // thrown.
                if (!int.TryParse(valueString, out val)) {
                    throw new FormatException(valueOfString);
                }
                int numCif = numCifreParti[0];
                // The first group takes the first two or four digits, depending on the position's
                // width. Shorter input is left-padded with zeros, so '5' becomes '05'.
                parti[0]   = valueString.PadLeft(numCif, '0').Substring(0, numCif);
                if (valueString.Length > numCif) {
                    int numCif2 = numCifreParti[1];
                    // The second group is also capped at its width and zero-padded when only one
                    // digit is left: with dd/MM/yyyy, '123' gives '12' and '03', and '120524'
                    // gives '12' and '05'.
                    parti[1]    = valueString.Substring(numCif).PadLeft(numCif2, '0').Substring(0, numCif2);
                    if (valueString.Length > numCif + numCif2) {
                        int numCif3 = numCifreParti[2];
                        // Above six digits, the third group uses its configured width, so
                        // '12052024' yields '2024'. Five or six digits take at most two characters
                        // from offset 4 whatever the layout, so '120524' yields '24' and '12052'
                        // yields '02'.
                        if (valueString.Length > 6) {
                            parti[2] = valueString.Substring(numCif + numCif2).PadLeft(numCif3, '0').Substring(0, numCif3);
                        }
                        else if (valueString.Length > 4) {
                            parti[2] = valueString.Substring(4).PadLeft(2, '0').Substring(0, 2);
                        }
                    }
                }
            }

            //ho ricomposto le parti...
            DateTime now   = DateTime.Today;
            // Each part left empty keeps today's value, so with dd/MM/yyyy '1205' means 12 May of
            // the current year.
            int      giorno = now.Day;
            int      mese   = now.Month;
            int      anno   = now.Year;
            //controlli vari
            bool datiTryParse = true;
            // Parts are parsed in day, month, year order, stopping at the first failure, such as
            // letters in a separated part. Any failure throws FormatException.
            if (parti[posizioni[Parte.Giorno]] != string.Empty) {
                datiTryParse = int.TryParse(parti[posizioni[Parte.Giorno]], out giorno);
            }
            if (datiTryParse && (parti[posizioni[Parte.Mese]] != string.Empty)) {
                datiTryParse &= int.TryParse(parti[posizioni[Parte.Mese]], out mese);
            }
            if (datiTryParse && (parti[posizioni[Parte.Anno]] != string.Empty)) {
                datiTryParse &= int.TryParse(parti[posizioni[Parte.Anno]], out anno);
            }
            if (!datiTryParse) {
                throw new FormatException(valueOfString);
            }
            // A valid date is returned at once. Input with separators gets no second attempt, so
            // '31/02' throws FormatException.
            if (CheckDate(giorno, mese, anno)) {
                return ReturnDate(anno, mese, giorno);
            }
            if (tokensPresenti) {
                throw new FormatException(string.Format("valueString {0}", valueString));
            }
            return TryShortDate(giorno, mese, anno, posizioni, valueString);
        }

        /// <summary>
        /// Start of the current century, computed once when the type is initialized: for the year
        /// 2024, '20' is padded to '2000', which gives 2000.
        /// </summary>
        private static readonly int FirstsYearNumber = int.Parse(DateTime.Now.Year.ToString().Substring(0, 2).PadRight(4, '0'));

        /// <summary>
        /// Reads separator-free input one digit at a time, by position: pos0, pos1 and pos2 are the
        /// slots found at positions 0, 1 and 2 of the pattern. Any slot not reassigned keeps the
        /// value from the first attempt.
        /// </summary>
        private static object TryShortDate(int giorno, int mese, int anno, IDictionary<Parte, int> posizioni, string valueString) {
            //se la data non è valida provo ad assegnare le parti in senso ordinale
            var dati = new Dictionary<Parte, int> {
                {Parte.Giorno, giorno}, 
                {Parte.Mese, mese},
                {Parte.Anno, anno}
            };
            var pos0 = posizioni.First(v => v.Value == 0).Key;
            var pos1 = posizioni.First(v => v.Value == 1).Key;
            var pos2 = posizioni.First(v => v.Value == 2).Key;
            // With two or three digits, the first digit fills the first slot and the rest fills
            // the second. With dd/MM/yyyy, '312' first fails as 31 February, then is retried as 3
            // December of the year already chosen.
            if(valueString.Length == 2 || valueString.Length==3) // formato ""g/m"
            {
                dati[pos0] = int.Parse(valueString.Substring(0,1));
                dati[pos1] = int.Parse(valueString.Substring(1));
                if (CheckDate(dati[Parte.Giorno], dati[Parte.Mese], dati[Parte.Anno]))
                    return ReturnDate(dati[Parte.Anno], dati[Parte.Mese], dati[Parte.Giorno]);
            }
            // If that fails, or for four or more digits, two single digits fill the first two
            // slots and the remainder fills the third. '1224' first fails as day 12 of month 24,
            // then becomes 1 February of year 24.
            if (valueString.Length > 2)
            {
                dati[pos0] = int.Parse(valueString.Substring(0, 1));
                dati[pos1] = int.Parse(valueString.Substring(1,1));
                dati[pos2] = int.Parse(valueString.Substring(2));
            }
            if (CheckDate(dati[Parte.Giorno], dati[Parte.Mese], dati[Parte.Anno])) {
                return ReturnDate(dati[Parte.Anno], dati[Parte.Mese], dati[Parte.Giorno]);
            }
            throw new FormatException(string.Format("valueString {0}", valueString));
        }

        /// <summary>
        /// Years below 100 are moved into the current century: 24 becomes 2024 when the century
        /// start is 2000.
        /// </summary>
        private static DateTime ReturnDate(int anno, int mese, int giorno) {
            if(anno<100)
                anno=FirstsYearNumber+anno;
            return new DateTime(anno, mese, giorno);
        }
        /// <summary>
        /// Validity is tested by constructing the DateTime, so any exception, such as for month 13
        /// or 30 February, counts as invalid.
        /// </summary>
        private static bool CheckDate(int giorno, int mese, int anno) {
            try {
                var checkDate = new DateTime(anno, mese, giorno);
            }
            catch {
                return false;
            }
            return true;
        }
    }
}
