// The biz interfaces of PD_TabelleModulo, which BizFactory resolves through the metadata to the
// classes of SolraDex.Alyante.Biz.PD_TabelleModulo.
namespace SolraDex.Alyante.PD_TabelleModulo
{
    using SolraDex.AlyCE.Biz;

    /// <summary>
    /// The biz of the work shifts (PD09).
    /// </summary>
    public interface IAnagraficaTurnoPDBiz : ITypedBiz<AnagraficaTurnoPD, AnagraficaTurnoPD.AnagraficaTurnoPDKey, AnagraficaTurnoPDSet>
    {
    }

    /// <summary>
    /// The biz of the general activities (PD66_ATTIVITAGEN).
    /// </summary>
    public interface IAttivitaGeneralePDBiz : ITypedBiz<AttivitaGeneralePD, AttivitaGeneralePD.AttivitaGeneralePDKey, AttivitaGeneralePDSet>
    {
    }

    /// <summary>
    /// The biz of the job orders (PD25_COMMESSA).
    /// </summary>
    public interface ICommessaPDBiz : ITypedBiz<CommessaPD, CommessaPD.CommessaPDKey, CommessaPDSet>
    {
    }

    /// <summary>
    /// The biz of the reference costs (PD05_COSTIRIF).
    /// </summary>
    public interface ICostiRiferimentoPDBiz : ITypedBiz<CostiRiferimentoPD, CostiRiferimentoPD.CostiRiferimentoPDKey, CostiRiferimentoPDSet>
    {
    }

    /// <summary>
    /// The biz of the descriptions in other languages (PD0K_DESLINGUA).
    /// </summary>
    public interface IDescrizioneLinguaPDBiz : ITypedBiz<DescrizioneLinguaPD, DescrizioneLinguaPD.DescrizioneLinguaPDKey, DescrizioneLinguaPDSet>
    {
    }

    /// <summary>
    /// The biz of the employees (PD06_DIPENDENTI); a read attaches the employee's reference cost.
    /// </summary>
    public interface IDipendentePDBiz : ITypedBiz<DipendentePD, DipendentePD.DipendentePDKey, DipendentePDSet>
    {
    }

    /// <summary>
    /// The biz of the project nodes (PD0C_NODO).
    /// </summary>
    public interface INodoPDBiz : ITypedBiz<NodoPD, NodoPD.NodoPDKey, NodoPDSet>
    {
    }

    /// <summary>
    /// The biz of the projects (PD68_PROGETTI), published to the document archive.
    /// </summary>
    public interface IProgettoPDBiz : ITypedBiz<ProgettoPD, ProgettoPD.ProgettoPDKey, ProgettoPDSet>
    {
    }

    /// <summary>
    /// The biz of the qualifications (PD04).
    /// </summary>
    public interface IQualificaPDBiz : ITypedBiz<QualificaPD, QualificaPD.QualificaPDKey, QualificaPDSet>
    {
    }

    /// <summary>
    /// The biz of the departments (PD07_REPARTO).
    /// </summary>
    public interface IRepartoPDBiz : ITypedBiz<RepartoPD, RepartoPD.RepartoPDKey, RepartoPDSet>
    {
    }

    /// <summary>
    /// The biz of the sub-projects (PD69_SOTTOPROGETTI).
    /// </summary>
    public interface IRigaSottoProgettoPDBiz : ITypedBiz<RigaSottoProgettoPD, RigaSottoProgettoPD.RigaSottoProgettoPDKey, RigaSottoProgettoPDSet>
    {
    }

    /// <summary>
    /// The biz of the project expenses (PD64_SPESEACCESSORIE).
    /// </summary>
    public interface ISpesaAccessoriaPDBiz : ITypedBiz<SpesaAccessoriaPD, SpesaAccessoriaPD.SpesaAccessoriaPDKey, SpesaAccessoriaPDSet>
    {
    }

    /// <summary>
    /// The biz of the general expenses (PD65).
    /// </summary>
    public interface ISpesaGeneralePDBiz : ITypedBiz<SpesaGeneralePD, SpesaGeneralePD.SpesaGeneralePDKey, SpesaGeneralePDSet>
    {
    }

    /// <summary>
    /// The biz of the teams (PD10).
    /// </summary>
    public interface ISquadraPDBiz : ITypedBiz<SquadraPD, SquadraPD.SquadraPDKey, SquadraPDSet>
    {
    }

    /// <summary>
    /// The biz of the project states (PD1E).
    /// </summary>
    public interface IStatoProgettoPDBiz : ITypedBiz<StatoProgettoPD, StatoProgettoPD.StatoProgettoPDKey, StatoProgettoPDSet>
    {
    }

    /// <summary>
    /// The biz of the project types (PD1D).
    /// </summary>
    public interface ITipoProgettoPDBiz : ITypedBiz<TipoProgettoPD, TipoProgettoPD.TipoProgettoPDKey, TipoProgettoPDSet>
    {
    }

    /// <summary>
    /// The biz of the shifts of the employees and qualifications (PD1R_TURNIQUALDIP).
    /// </summary>
    public interface ITurnoLavoroDipendentePDBiz : ITypedBiz<TurnoLavoroDipendentePD, TurnoLavoroDipendentePD.TurnoLavoroDipendentePDKey, TurnoLavoroDipendentePDSet>
    {
    }
}
