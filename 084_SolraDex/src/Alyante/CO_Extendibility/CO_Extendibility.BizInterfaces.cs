// The biz interfaces of CO_Extendibility, which BizFactory resolves through the metadata to the
// classes of SolraDex.Alyante.Biz.CO_Extendibility.
namespace SolraDex.Alyante.CO_Extendibility
{
    using SolraDex.AlyCE.Biz;

    /// <summary>
    /// The biz of the workflow state registry (CO4C_STATI).
    /// </summary>
    public interface IAnagraficaStatoCOBiz : ITypedBiz<AnagraficaStatoCO, AnagraficaStatoCO.AnagraficaStatoCOKey, AnagraficaStatoCOSet>, IBizReaderWithCache
    {
    }

    /// <summary>
    /// The biz of the extended attribute registry (CO5B_ANAGATTRIBUTI).
    /// </summary>
    public interface IAttributiEstesiAnagCOBiz : ITypedBiz<AttributiEstesiAnagCO, AttributiEstesiAnagCO.AttributiEstesiAnagCOKey, AttributiEstesiAnagCOSet>, IBizReaderWithCache
    {
    }

    /// <summary>
    /// The biz of the extended attribute groups (CO5G_GRUPPIATTR).
    /// </summary>
    public interface IAttributiEstesiGruppiCOBiz : ITypedBiz<AttributiEstesiGruppiCO, AttributiEstesiGruppiCO.AttributiEstesiGruppiCOKey, AttributiEstesiGruppiCOSet>, IBizReaderWithCache
    {
    }

    /// <summary>
    /// The biz of the extended attribute subtypes (CO5H_SOTTOTIPIATTRIBUTI).
    /// </summary>
    public interface IAttributiEstesiSottotipiCOBiz : ITypedBiz<AttributiEstesiSottotipiCO, AttributiEstesiSottotipiCO.AttributiEstesiSottotipiCOKey, AttributiEstesiSottotipiCOSet>, IBizReaderWithCache
    {
    }

    /// <summary>
    /// The biz of the extended attribute types (CO5A_TIPIATTRIBUTI).
    /// </summary>
    public interface IAttributiEstesiTipiCOBiz : ITypedBiz<AttributiEstesiTipiCO, AttributiEstesiTipiCO.AttributiEstesiTipiCOKey, AttributiEstesiTipiCOSet>, IBizReaderWithCache
    {
    }

    /// <summary>
    /// The biz of the extended attribute values of the records (CO5L_ATTRIBUTIDEN).
    /// </summary>
    public interface IAttributiEstesiValoriCOBiz : ITypedBiz<AttributiEstesiValoriCO, AttributiEstesiValoriCO.AttributiEstesiValoriCOKey, AttributiEstesiValoriCOSet>, IBizReaderWithCache
    {
    }

    /// <summary>
    /// The biz of the links between extended attributes and subtypes.
    /// </summary>
    public interface IAttributoEstesoLinkedCOBiz : ITypedBiz<AttributoEstesoLinkedCO, AttributoEstesoLinkedCO.AttributoEstesoLinkedCOKey, AttributoEstesoLinkedCOSet>, IBizReaderWithCache
    {
    }

    /// <summary>
    /// The biz of the current publications in the document archive (HM38_GAMMADOCMAN).
    /// </summary>
    public interface IPubblicazioneAttualeCOBiz : ITypedBiz<PubblicazioneAttualeCO, PubblicazioneAttualeCO.PubblicazioneAttualeCOKey, PubblicazioneAttualeCOSet>, IBizReaderWithCache
    {
    }

    /// <summary>
    /// The biz of the current workflow states of the records (CO4H_STATIATTUALI).
    /// </summary>
    public interface IStatoAttualeCOBiz : ITypedBiz<StatoAttualeCO, StatoAttualeCO.StatoAttualeCOKey, StatoAttualeCOSet>, IBizReaderWithCache
    {
    }
}
