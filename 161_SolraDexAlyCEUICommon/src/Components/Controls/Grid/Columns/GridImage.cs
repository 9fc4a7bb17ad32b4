/*
 * Holds named image keys for grid cells as public static strings. The All property reads their
 * current values back through reflection.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;

namespace SolraDex.AlyCE.UI.Common.Components.Controls.Grid.Columns
{
    [Obsolete("usare direttamente la stringa")]
    public static class GridImage
    {
        public static string None = "";
        public static string Lookup = "lookup";
        public static string Elimina = "elimina";
        public static string Modifica = "modifica";
        public static string Informazioni = "info";
        public static string Selezionato = "check2";
        public static string GestioneCollegata = "menu2";
        public static string Filtro = "filtro";

        [Obsolete("usare direttamente le stringhe")]
        public static IEnumerable<string> All
        {
            get
            {
                // Public static fields are read with GetValue(null) at call time, so a reassigned
                // field shows up here with its new value. Reflection does not guarantee the order
                // of the returned fields.
                return typeof(GridImage).GetFields(BindingFlags.Public | BindingFlags.Static | BindingFlags.FlattenHierarchy).Select(d => d.GetValue(null).ToString());
            }
        }
    }
}
