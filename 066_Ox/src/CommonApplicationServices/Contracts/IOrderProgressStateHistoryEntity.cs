/*
 * One entry of progress-state history, as listed by IOrderProgressStateLogsEntity.
 */
using System;
using Ox.Sys.JalsaLio.Entity;
using Ox.Sys.JalsaLio.OxIO;
using Ox.Sys.JalsaLio.Contracts;

namespace Ox.CommonApplicationServices.Contracts
{
    #region IOrderProgressStateHistoryEntity

    public interface IOrderProgressStateHistoryEntity: IValnetiaEntity
    {
        string Comment { get; set; }
        DateTime Date { get; set; }
        string FileAttachment { get; set; }
        int OrderID { get; set; }
        /// <summary>
        /// The state name is held once and again in EN, ES and IT variants; nothing here chooses
        /// between them.
        /// </summary>
        string ProgressStateName { get; set; }
        string ProgressStateNameEN { get; set; }
        string ProgressStateNameES { get; set; }
        string ProgressStateNameIT { get; set; }
        bool Published { get; set; }
        string Color { get; set; }
    }

    #endregion 
}
