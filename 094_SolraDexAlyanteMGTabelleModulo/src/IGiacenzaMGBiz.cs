namespace SolraDex.Alyante.MG_TabelleModulo
{
    using SolraDex.AlyCE.Biz;

    /// <summary>
    /// The recalculation returns a whole GiacenzaMGSet, not a single number, even though the
    /// summary speaks of a value.
    /// </summary>
    public interface IGiacenzaMGBiz : ITypedBiz<GiacenzaMG, GiacenzaMG.GiacenzaMGKey, GiacenzaMGSet>
    {
        /// <summary>
        /// Ricalcola la giacenza dell'articolo definito nel parametro.
        /// </summary>
        /// <param name="params">Parametri per il ricalcolo della giacenza. Se un parametro vine settato a null, non
        /// verrà preso in considerazione nella query.
        /// Ad esempio, se <see cref="RicalcoloGiacenzaParams.CodiceMagazzino"/> viene impostato a null, il ricalcolo
        /// della giacenza restituirà la giacenza totale nel deposito interno di default dell'articolo.</param>
        /// <returns>Il valolre della giacenza</returns>
        GiacenzaMGSet RicalcoloGiacenza(RicalcoloGiacenzaParams @params);
    }
}
