#pragma warning disable CS1591
using System;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Shared.Contracts.DomainModel;

namespace SolraDex.Alyante.CG_TabelleModulo
{
    /// <summary>
    /// Business logic per l'entità GruppoPdcCG.
    /// </summary>
    public interface IGruppoPdcCGBiz : global::SolraDex.AlyCE.Biz.ITypedBiz<GruppoPdcCG, GruppoPdcCG.GruppoPdcCGKey, GruppoPdcCGSet>
    {
        /// <inheritdoc />
        [global::System.Obsolete("Usare 'ReadGruppoPDCForAzienda'")]
        IGruppoPDCContract Read(global::System.Int32 azienda);
        
        /// <inheritdoc />
        IGruppoPDCContract ReadGruppoPDCForAzienda(global::System.Int32 azienda);
        
        /// <inheritdoc />
        IGruppoPDCContract ReadGruppoPDCForAziendaCorrente();
   }
}
#pragma warning restore CS1591
