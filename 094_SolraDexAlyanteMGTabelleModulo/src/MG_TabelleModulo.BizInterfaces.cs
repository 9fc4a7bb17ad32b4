// The biz interfaces of MG_TabelleModulo, which BizFactory resolves through the metadata to the
// classes of SolraDex.Alyante.Biz.MG_TabelleModulo.
namespace SolraDex.Alyante.MG_TabelleModulo
{
	using SolraDex.AlyCE.Biz;
	using SolraDex.AlyCE.Shared.Contracts.Biz;

	/// <summary>
	/// The biz of the agents.
	/// </summary>
	public interface IAgenteMGBiz : ITypedBiz<AgenteMG, AgenteMG.AgenteMGKey, AgenteMGSet>
	{
	}

	/// <summary>
	/// The biz of the multiple agents of a customer.
	/// </summary>
	public interface IAgentiMultipliMGBiz : ITypedBiz<AgentiMultipliMG, AgentiMultipliMG.AgentiMultipliMGKey, AgentiMultipliMGSet>
	{
	}

	/// <summary>
	/// The biz of the customer/supplier article codes.
	/// </summary>
	public interface IClienteFornitoreArticoloMGBiz : ITypedBiz<ClienteFornitoreArticoloMG, ClienteFornitoreArticoloMG.ClienteFornitoreArticoloMGKey, ClienteFornitoreArticoloMGSet>
	{
	}

	/// <summary>
	/// The biz of the price list codes for several articles.
	/// </summary>
	public interface ICodiceListinoPiuArticoliMGBiz : ITypedBiz<CodiceListinoPiuArticoliMG, CodiceListinoPiuArticoliMG.CodiceListinoPiuArticoliMGKey, CodiceListinoPiuArticoliMGSet>
	{
	}

	/// <summary>
	/// The biz of the sale and purchase price list codes.
	/// </summary>
	public interface ICodiceListinoVenditaAcquistoMGBiz : ITypedBiz<CodiceListinoVenditaAcquistoMG, CodiceListinoVenditaAcquistoMG.CodiceListinoVenditaAcquistoMGKey, CodiceListinoVenditaAcquistoMGSet>
	{
	}

	/// <summary>
	/// The biz of the contract types.
	/// </summary>
	public interface IContrattoMGBiz : ITypedBiz<ContrattoMG, ContrattoMG.ContrattoMGKey, ContrattoMGSet>
	{
	}

	/// <summary>
	/// The biz of the statistical groups 2.
	/// </summary>
	public interface IGruppoStatistico2MGBiz : ITypedBiz<GruppoStatistico2MG, GruppoStatistico2MG.GruppoStatistico2MGKey, GruppoStatistico2MGSet>
	{
	}

	/// <summary>
	/// The biz of the statistical groups 3.
	/// </summary>
	public interface IGruppoStatistico3MGBiz : ITypedBiz<GruppoStatistico3MG, GruppoStatistico3MG.GruppoStatistico3MGKey, GruppoStatistico3MGSet>
	{
	}

	/// <summary>
	/// The biz of the statistical groups 4.
	/// </summary>
	public interface IGruppoStatistico4MGBiz : ITypedBiz<GruppoStatistico4MG, GruppoStatistico4MG.GruppoStatistico4MGKey, GruppoStatistico4MGSet>
	{
	}

	/// <summary>
	/// The biz of the packing types.
	/// </summary>
	public interface IImballoMGBiz : ITypedBiz<ImballoMG, ImballoMG.ImballoMGKey, ImballoMGSet>
	{
	}

	/// <summary>
	/// The biz of the accounting indexes of customers and suppliers.
	/// </summary>
	public interface IIndiceContabileCliForMGBiz : ITypedBiz<IndiceContabileCliForMG, IndiceContabileCliForMG.IndiceContabileCliForMGKey, IndiceContabileCliForMGSet>
	{
	}

	/// <summary>
	/// The biz of the blocking levels.
	/// </summary>
	public interface ILivelloBloccoMGBiz : ITypedBiz<LivelloBloccoMG, LivelloBloccoMG.LivelloBloccoMGKey, LivelloBloccoMGSet>
	{
	}

	/// <summary>
	/// The biz of the brands.
	/// </summary>
	public interface IMarcaMGBiz : ITypedBiz<MarcaMG, MarcaMG.MarcaMGKey, MarcaMGSet>
	{
	}

	/// <summary>
	/// The biz of the fixed texts.
	/// </summary>
	public interface ITestoFissoMGBiz : ITypedBiz<TestoFissoMG, TestoFissoMG.TestoFissoMGKey, TestoFissoMGSet>
	{
	}

	/// <summary>
	/// The biz of the lot movement parameters.
	/// </summary>
	public interface IParametroMovimentazioneLottoMGBiz : ITypedBiz<ParametroMovimentazioneLottoMG, ParametroMovimentazioneLottoMG.ParametroMovimentazioneLottoMGKey, ParametroMovimentazioneLottoMGSet>
	{
	}

	/// <summary>
	/// The biz of the carriage terms.
	/// </summary>
	public interface IPortoMGBiz : ITypedBiz<PortoMG, PortoMG.PortoMGKey, PortoMGSet>
	{
	}

	/// <summary>
	/// The biz of the counterpart priorities.
	/// </summary>
	public interface IPrioritaContropartitaMGBiz : ITypedBiz<PrioritaContropartitaMG, PrioritaContropartitaMG.PrioritaContropartitaMGKey, PrioritaContropartitaMGSet>
	{
	}

	/// <summary>
	/// The biz of the parametric price list priorities.
	/// </summary>
	public interface IPrioritaListiniParametriciMGBiz : ITypedBiz<PrioritaListiniParametriciMG, PrioritaListiniParametriciMG.PrioritaListiniParametriciMGKey, PrioritaListiniParametriciMGSet>
	{
	}

	/// <summary>
	/// The biz of the warehouse progressives per lot.
	/// </summary>
	public interface IProgressivoMagazzinoPerLottoMGBiz : ITypedBiz<ProgressivoMagazzinoPerLottoMG, ProgressivoMagazzinoPerLottoMG.ProgressivoMagazzinoPerLottoMGKey, ProgressivoMagazzinoPerLottoMGSet>
	{
	}

	/// <summary>
	/// The biz of the groupings 1.
	/// </summary>
	public interface IRaggruppamento1MGBiz : ITypedBiz<Raggruppamento1MG, Raggruppamento1MG.Raggruppamento1MGKey, Raggruppamento1MGSet>
	{
	}

	/// <summary>
	/// The biz of the groupings 2.
	/// </summary>
	public interface IRaggruppamento2MGBiz : ITypedBiz<Raggruppamento2MG, Raggruppamento2MG.Raggruppamento2MGKey, Raggruppamento2MGSet>
	{
	}

	/// <summary>
	/// The biz of the groupings 3.
	/// </summary>
	public interface IRaggruppamento3MGBiz : ITypedBiz<Raggruppamento3MG, Raggruppamento3MG.Raggruppamento3MGKey, Raggruppamento3MGSet>
	{
	}

	/// <summary>
	/// The biz of the customer/supplier groupings.
	/// </summary>
	public interface IRaggruppamentoCliForMGBiz : ITypedBiz<RaggruppamentoCliForMG, RaggruppamentoCliForMG.RaggruppamentoCliForMGKey, RaggruppamentoCliForMGSet>
	{
	}

	/// <summary>
	/// The biz of the risk classes.
	/// </summary>
	public interface IRischioMGBiz : ITypedBiz<RischioMG, RischioMG.RischioMGKey, RischioMGSet>
	{
	}

	/// <summary>
	/// The biz of the article subfamilies.
	/// </summary>
	public interface ISottoFamigliaMGBiz : ITypedBiz<SottoFamigliaMG, SottoFamigliaMG.SottoFamigliaMGKey, SottoFamigliaMGSet>
	{
	}

	/// <summary>
	/// The biz of the article subgroups.
	/// </summary>
	public interface ISottoGruppoArticoliMGBiz : ITypedBiz<SottoGruppoArticoliMG, SottoGruppoArticoliMG.SottoGruppoArticoliMGKey, SottoGruppoArticoliMGSet>
	{
	}

	/// <summary>
	/// The biz of the forwarding agents.
	/// </summary>
	public interface ISpedizioniereMGBiz : ITypedBiz<SpedizioniereMG, SpedizioniereMG.SpedizioniereMGKey, SpedizioniereMGSet>
	{
	}

	/// <summary>
	/// The biz of the sundry expenses.
	/// </summary>
	public interface ISpesaVariaMGBiz : ITypedBiz<SpesaVariaMG, SpesaVariaMG.SpesaVariaMGKey, SpesaVariaMGSet>
	{
	}

	/// <summary>
	/// The biz of the agent types.
	/// </summary>
	public interface ITipoAgenteMGBiz : ITypedBiz<TipoAgenteMG, TipoAgenteMG.TipoAgenteMGKey, TipoAgenteMGSet>
	{
	}

	/// <summary>
	/// The biz of the parametric price list types.
	/// </summary>
	public interface ITipoListinoParametricoMGBiz : ITypedBiz<TipoListinoParametricoMG, TipoListinoParametricoMG.TipoListinoParametricoMGKey, TipoListinoParametricoMGSet>
	{
	}

	/// <summary>
	/// The biz of the shipment types.
	/// </summary>
	public interface ITipoSpedizioneMGBiz : ITypedBiz<TipoSpedizioneMG, TipoSpedizioneMG.TipoSpedizioneMGKey, TipoSpedizioneMGSet>
	{
	}

	/// <summary>
	/// The biz of the PA offices of customers.
	/// </summary>
	public interface IUfficioPAMGBiz : ITypedBiz<UfficioPAMG, UfficioPAMG.UfficioPAMGKey, UfficioPAMGSet>
	{
	}

	/// <summary>
	/// The biz of the customer/supplier view.
	/// </summary>
	public interface IVClienteFornitoreMGBiz : ITypedBiz<VClienteFornitoreMG, VClienteFornitoreMG.VClienteFornitoreMGKey, VClienteFornitoreMGSet>
	{
	}

	/// <summary>
	/// The biz of the carriers.
	/// </summary>
	public interface IVettoreMGBiz : ITypedBiz<VettoreMG, VettoreMG.VettoreMGKey, VettoreMGSet>
	{
	}

	/// <summary>
	/// The biz of the zones.
	/// </summary>
	public interface IZonaMGBiz : ITypedBiz<ZonaMG, ZonaMG.ZonaMGKey, ZonaMGSet>
	{
	}

	/// <summary>
	/// The biz of the warehouse parameters; GetParametriMagazzino gives those of the current company.
	/// </summary>
	public interface IParametroMagazzinoMGBiz : ITypedBiz<ParametroMagazzinoMG, ParametroMagazzinoMG.ParametroMagazzinoMGKey, ParametroMagazzinoMGSet>, IParametroMagazzinoBizContract
	{
	}
}
