using System;
using System.Linq;
using AutoMapper;
using SolraDex.Alyante.CO_Extendibility;
using SolraDex.AlyCE.Dal;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Protocol;
using SolraDex.AlyCE.Services.Common;
using SolraDex.FenriVia.CO_Extendibility.DTO;
using SolraDex.FenriVia.CO_Extendibility.Resolvers;
using Xunit;

namespace ModuleCO.Tests
{
    /// <summary>
    /// The workflow state of an entity (084 StatoAttualeCO) and its wire form (099's resolvers,
    /// 023's DTOs): the state moves only to one of the available states, and the web API sends the
    /// current and the available states with their codes, types and sequence.
    /// </summary>
    public class ExtendibilityTests
    {
        /// <summary>A web DTO of an entity with a workflow state (as the module DTOs hold one).</summary>
        public class DocumentoDTO : SolraDex.AlyCE.Services.Common.DTO.BaseDTO
        {
            public StatoAttualeDTO StatoAttualeCO { get; set; }
        }

        /// <summary>An entity with a workflow state.</summary>
        public class Documento : IWithStatoAttuale
        {
            public Guid Guid { get; set; }
            public StatoAttualeCO StatoAttualeCO { get; set; }
            public IStatoAttualeInfo Stato { get { return StatoAttualeCO; } }
            public event EventHandler<StatoAttualeEventArgs> OnStatoAttualePropertyChanged;
        }

        private static RangeValueState State(short id, byte tipo, int seq)
        {
            return new RangeValueState { Value = id.ToString(), IdFlusso = 4, IndTipoStato = tipo, Seq = seq, DataValidita = new DateTime(2024, 5, 1) };
        }

        private static StatoAttualeCO StatoIn(RangeValueItem actual, params RangeValueItem[] available)
        {
            var stato = new StatoAttualeCO();
            var states = new RangeValueCollection();
            states.AddRange(available);
            stato.SetPropertyValue("AvailableStates", states);
            stato.SetPropertyValue("ActualState", actual);
            return stato;
        }

        [Fact]
        public void SetFlussoStato_MovesOnlyToAnAvailableState()
        {
            var bozza = State(1, 0, 1);
            var approvato = State(3, 2, 3);
            var stato = StatoIn(bozza, bozza, approvato);

            Assert.False(stato.SetFlussoStato(State(9, 3, 9)));
            Assert.Same(bozza, stato.ActualState);

            Assert.True(stato.SetFlussoStato(approvato));
            Assert.Same(approvato, stato.ActualState);
            Assert.Equal((short)3, stato.GetPropertyValue("IdstatoCo4c"));
            Assert.Equal((short)4, stato.IdflussoCo4b);
            Assert.Equal(new DateTime(2024, 5, 1), stato.Datavalidita);
        }

        private static IMapper Mapper()
        {
            return new MapperConfiguration(c => c.CreateMap<Documento, DocumentoDTO>()
                .ForMember(d => d.StatoAttualeCO, e => e.MapFrom<StatoAttualeDTOResolver, StatoAttualeCO>(s => s.StatoAttualeCO)))
                .CreateMapper();
        }

        [Fact]
        public void StatoAttualeDTOResolver_SendsTheCurrentAndTheAvailableStates()
        {
            var documento = new Documento { Guid = Guid.NewGuid(), StatoAttualeCO = StatoIn(State(1, 0, 1), State(1, 0, 1), State(2, 1, 2)) };

            var dto = Mapper().Map<DocumentoDTO>(documento);

            Assert.Equal(1, dto.StatoAttualeCO.StatoCorrente.IdStato);
            Assert.Equal(new short[] { 1, 2 }, dto.StatoAttualeCO.StatiDisponibili.Select(s => s.IdStato));
            Assert.Equal((byte)1, dto.StatoAttualeCO.StatiDisponibili[1].IndTipoStato);
            Assert.Equal(2, dto.StatoAttualeCO.StatiDisponibili[1].Seq);
        }

        [Fact]
        public void StatoAttualeDTOResolver_StateWithoutFlow_IsRefused()
        {
            var documento = new Documento { StatoAttualeCO = StatoIn(new RangeValueItem { Value = "1" }) };

            var error = Assert.ThrowsAny<Exception>(() => Mapper().Map<DocumentoDTO>(documento));
            Assert.IsType<InvalidOperationException>(error.GetBaseException());
        }
    }
}
