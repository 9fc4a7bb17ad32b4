// The biz interfaces of PD_LorreLor, which BizFactory resolves through the metadata to the
// classes of SolraDex.Alyante.Biz.PD_LorreLor.
namespace SolraDex.Alyante.PD_LorreLor
{
    using SolraDex.AlyCE.Biz;

    /// <summary>
    /// The biz of the bills of materials of the production orders (PLVW_DISBA_INPROD), read only.
    /// </summary>
    public interface IMcBillMaterialPDBiz : ITypedBiz<McBillMaterialPD, McBillMaterialPD.McBillMaterialPDKey, McBillMaterialPDSet>
    {
    }

    /// <summary>
    /// The biz of the departments (PLVW_REPARTI), read only.
    /// </summary>
    public interface IMcDepartmentPDBiz : ITypedBiz<McDepartmentPD, McDepartmentPD.McDepartmentPDKey, McDepartmentPDSet>
    {
    }

    /// <summary>
    /// The biz of the items (PLVW_ARTICOLI), read only.
    /// </summary>
    public interface IMcItemPDBiz : ITypedBiz<McItemPD, McItemPD.McItemPDKey, McItemPDSet>
    {
    }

    /// <summary>
    /// The biz of the machines (PLVW_MACCHINE), read only.
    /// </summary>
    public interface IMcMachinePDBiz : ITypedBiz<McMachinePD, McMachinePD.McMachinePDKey, McMachinePDSet>
    {
    }

    /// <summary>
    /// The biz of the operators (PLVW_OPERATORI), read only.
    /// </summary>
    public interface IMcOperatorPDBiz : ITypedBiz<McOperatorPD, McOperatorPD.McOperatorPDKey, McOperatorPDSet>
    {
    }

    /// <summary>
    /// The biz of the production orders (PLVW_ORDPROD), read only.
    /// </summary>
    public interface IMcProductionOrderPDBiz : ITypedBiz<McProductionOrderPD, McProductionOrderPD.McProductionOrderPDKey, McProductionOrderPDSet>
    {
    }

    /// <summary>
    /// The biz of the progress registrations (PL02_REGAVANZ).
    /// </summary>
    public interface IMcRegAvanzPDBiz : ITypedBiz<McRegAvanzPD, McRegAvanzPD.McRegAvanzPDKey, McRegAvanzPDSet>
    {
    }

    /// <summary>
    /// The biz of the material registrations (PL03_REGMAT).
    /// </summary>
    public interface IMcRegMatPDBiz : ITypedBiz<McRegMatPD, McRegMatPD.McRegMatPDKey, McRegMatPDSet>
    {
    }

    /// <summary>
    /// The biz of the stock per warehouse (PLVW_GIACENZE), read only.
    /// </summary>
    public interface IMcStockPDBiz : ITypedBiz<McStockPD, McStockPD.McStockPDKey, McStockPDSet>
    {
    }

    /// <summary>
    /// The biz of the stock per lot (PLVW_GIACENZE_LOTTI), read only.
    /// </summary>
    public interface IMcStockLotPDBiz : ITypedBiz<McStockLotPD, McStockLotPD.McStockLotPDKey, McStockLotPDSet>
    {
    }

    /// <summary>
    /// The biz of the stock per lot and serial number (PLVW_GIACENZE_LOTSN), read only.
    /// </summary>
    public interface IMcStockLotSerNumPDBiz : ITypedBiz<McStockLotSerNumPD, McStockLotSerNumPD.McStockLotSerNumPDKey, McStockLotSerNumPDSet>
    {
    }

    /// <summary>
    /// The biz of the stock per serial number (PLVW_GIACENZE_SN), read only.
    /// </summary>
    public interface IMcStockSerNumPDBiz : ITypedBiz<McStockSerNumPD, McStockSerNumPD.McStockSerNumPDKey, McStockSerNumPDSet>
    {
    }

    /// <summary>
    /// The biz of the work centres (PLVW_CENTRI), read only.
    /// </summary>
    public interface IMcWorkcenterPDBiz : ITypedBiz<McWorkcenterPD, McWorkcenterPD.McWorkcenterPDKey, McWorkcenterPDSet>
    {
    }

    /// <summary>
    /// The biz of the working cycles of the production orders (PLVW_CICLI_INPROD), read only.
    /// </summary>
    public interface IMcWorkingCyclePDBiz : ITypedBiz<McWorkingCyclePD, McWorkingCyclePD.McWorkingCyclePDKey, McWorkingCyclePDSet>
    {
    }
}
