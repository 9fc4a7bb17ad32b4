/*
 * Applies the current state from a StatoAttualeDTO to the entity's StatoAttualeCO during
 * AutoMapper mapping. Only the id of StatoCorrente is used, and it is pushed through
 * SetFlussoStato; StatiDisponibili is not read.
 */
namespace SolraDex.FenriVia.CO_Extendibility.Resolvers
{
    using System;

    using SolraDex.FenriVia.CO_Extendibility.DTO;

    using SolraDex.AlyCE.Services;
    using SolraDex.AlyCE.Services.Common;
    using SolraDex.AlyCE.DomainModel;
    using SolraDex.AlyCE.Shared.Diagnostics;
    using SolraDex.Alyante.CO_Extendibility;

    /// <summary>
    /// Risolve il valore dello stato attuale.
    /// </summary>
    public class StatoAttualeCOResolver : AutoMapper.IMemberValueResolver<IDTO, IWithStatoAttuale, StatoAttualeDTO, StatoAttualeCO>
    {
        private static readonly ILogManager Logger = FrameworkServices.Logger;

        public StatoAttualeCO Resolve(IDTO dto, IWithStatoAttuale entity, StatoAttualeDTO statoAttualeDto, StatoAttualeCO statoAttualeEntity, AutoMapper.ResolutionContext context)
        {
            if (dto == null)
            {
                throw new ArgumentNullException("dto");
            }

            if (entity == null)
            {
                throw new ArgumentNullException("entity");
            }

            if (statoAttualeDto == null)
            {
                // A missing state in the DTO resolves the member to null.
                return null;
            }

            if (statoAttualeEntity == null)
            {
                throw new ArgumentNullException("statoAttualeEntity");
            }

            if (context == null)
            {
                throw new ArgumentNullException("context");
            }

            var statoCorrente = statoAttualeDto.StatoCorrente;
            if (statoCorrente == null)
            {
                // No current state leaves the existing entity state untouched; an id of 0 does the
                // same below.
                return statoAttualeEntity;
            }

            // Convert.ToInt16 turns a null IdStato into 0 and throws OverflowException outside
            // -32768..32767; for example, 5 or "5" becomes 5.
            short idStato = Convert.ToInt16(statoCorrente.IdStato);
            
            if (idStato == 0)
                return statoAttualeEntity;

            // SetFlussoStato reports rejection with false. That result is turned into a logged
            // InvalidOperationException, so a rejected state aborts the mapping instead of being
            // ignored.
            if (statoAttualeEntity.SetFlussoStato(idStato))
            {
                return statoAttualeEntity;
            }
            else
            {
                if (Logger.IsErrorEnabled())
                {
                    Logger.Error("StatoAttualeCOResolver.Resolve: {0}", "'SetFlussoStato' failed");
                }

                throw new InvalidOperationException("'SetFlussoStato' failed");
            }
        }
    }
}
