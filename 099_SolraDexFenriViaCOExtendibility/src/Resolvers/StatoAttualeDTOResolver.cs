/*
 * AutoMapper value resolver that fills a StatoAttualeDTO from a StatoAttualeCO. The current state
 * and every available state go through the same static conversion into StatoDTO. An existing
 * destination object is filled in place; otherwise a new one is created.
 */
using System;
using System.Linq;
using AutoMapper;
using SolraDex.Alyante.CO_Extendibility;
using SolraDex.FenriVia.CO_Extendibility.DTO;
using SolraDex.AlyCE.Dal;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Protocol;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Shared.Diagnostics;

namespace SolraDex.FenriVia.CO_Extendibility.Resolvers
{
    /// <summary>
    /// Per la valorizzazione del campo compost <see cref="StatoAttualeDTO"/> 
    /// mediante la libreria di Automapper.
    /// </summary>
    public class StatoAttualeDTOResolver : IMemberValueResolver<IWithStatoAttuale, IDTO, StatoAttualeCO, StatoAttualeDTO>
	{
		public StatoAttualeDTO Resolve(IWithStatoAttuale entity, IDTO dto, StatoAttualeCO statoAttualeEntity, StatoAttualeDTO statoAttualeDto, ResolutionContext context)
		{
			#region Guard
            if (entity == null) throw new ArgumentNullException("entity");
            if (dto == null) throw new ArgumentNullException("dto");
            // A missing source member yields null, so the destination member is set to null rather
            // than left as it was.
            if (statoAttualeEntity == null) return null;
			#endregion

			if (statoAttualeDto == null)
			    statoAttualeDto = new StatoAttualeDTO();

            if (context == null) throw new ArgumentNullException("context");

		    statoAttualeDto.StatoCorrente = InternalConvert(statoAttualeEntity.ActualState);

            // A null collection of available states becomes an empty array, so StatiDisponibili is
            // never null once this point is reached.
            var availableStates = statoAttualeEntity.AvailableStates ?? new RangeValueCollection();
            statoAttualeDto.StatiDisponibili = availableStates.Select(InternalConvert).ToArray();

			return statoAttualeDto;
		}

        //.----------------------------------------------------------
        //.Utility private

        private static StatoDTO InternalConvert(RangeValueItem source)
        {
            if (source == null)
            {
                return null;
            }

            // Every item must be a RangeValueState; any other subtype is logged and throws, which
            // aborts the whole mapping, including when it occurs in just one available state.
            var sourceCasted = source as RangeValueState;
            if (sourceCasted == null)
            {
                if (Logger.IsErrorEnabled())
                {
                    Logger.Error("StatoAttualeDTOResolver.InternalConvert: {0}", "Expected 'RangeValueState' but was 'RangeValueItem'");
                }
                throw new InvalidOperationException("Expected 'RangeValueState' but was 'RangeValueItem'");
            }

            // Convert.ToInt16 throws OverflowException when Value falls outside -32768 to 32767;
            // for example, 40000 fails here.
            return new StatoDTO
            {
                IdStato = Convert.ToInt16(sourceCasted.Value),
                IndTipoStato = sourceCasted.IndTipoStato,
                Seq = sourceCasted.Seq
            };
        }


        //.----------------------------------------------------------
        //.Private fields

        /// <summary>
        /// Classe di supporto del logging
        /// </summary>
        private static readonly ILogManager Logger = FrameworkServices.Logger;
	}
}
