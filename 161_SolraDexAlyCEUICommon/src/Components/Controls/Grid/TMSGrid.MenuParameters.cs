/*
 * Holds one grid command as plain values: an action code plus the column, band, row and group ids
 * and the footer calculation type it applies to. RowId is a long, while the other ids are int.
 */
using System;

namespace SolraDex.AlyCE.UI.Common.Components.Controls.Grid
{
    /// <summary>
    /// Marked Serializable, so instances can go through binary serialization; every member is a
    /// plain value, so nothing else needs to be handled.
    /// </summary>
    [Serializable]
    internal class MenuParameters
    {
        public MenuAction Action { get; set; }
        public int ColumnId { get; set; }
        public int BandId { get; set; }
        public long RowId { get; set; }
        public int GroupId { get; set; }
        public Columns.GridFooterCalc FooterType { get; set; }

        /// <summary>
        /// Only the Action appears in the text; the ids and the footer type are left out.
        /// </summary>
        public override string ToString()
        {
            return string.Format("Comand: {0}", Action);
        }

        /// <summary>
        /// None is the first member, so it is the Action of any instance whose Action was never
        /// set.
        /// </summary>
        internal enum MenuAction
        {
            None,
            PanelGroupingShow,
            PanelGroupingHide,
            FiltriAvanzatiEnabled,
            FiltriAvanzatiDisabled,
            FiltroAttiva,
            FiltroDisattiva,
            FiltroAttivaTutti,
            FiltroDisattivaTutti,
            FiltroPersonalize,
            AutoSearchEnabled,
            AutoSearchDisabled,
            PanelBandsShow,
            PanelBandsHide,
            ColumnAssignBand,
            BandFissaSinistra,
            BandFissaDestra,
            BandRename,
            BandRemove,
            BandAdd,
            BandHide,
            LayoutSalva,
            LayoutCarica,
            LayoutElimina,
            LayoutImpostaStandard,
            LayoutPersonalizza,
            NascondiColonna,
            ExpandLevel,
            CollapseLevel,
            ExpandRamo,
            CollapseRamo,
            ExpandAll,
            CollapseAll,
            FooterEnable,
            FooterDisable,
            FooterColumnDisable,
            FooterColumnEnabled,
            ExportExcelData,
            ExportExcelGrouped
        }
    }
}
