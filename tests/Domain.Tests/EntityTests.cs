using System;
using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;
using System.Linq;
using SolraDex.AlyCE.DomainModel;
using SolraDex.Alyante.Test;
using Xunit;

namespace Domain.Tests
{
    /// <summary>
    /// The entity base (132): state, original values, validation with the entity's attributes, and
    /// the key that compares and prints by value.
    /// </summary>
    [Collection("Session")]
    public class EntityTests : IDisposable
    {
        public EntityTests()
        {
            TestSession.Open();
        }

        public void Dispose()
        {
            TestSession.Close();
        }

        private static Ordine ReadOrdine()
        {
            // As the DAL leaves an entity it has read: filled, then Unchanged, then tracking.
            var ordine = new Ordine { Numero = 7, Cliente = "ROSSI", Totale = 12.5m };
            ordine.Righe.Add(new RigaOrdine { NumeroOrdine = 7, Riga = 1, Articolo = "VITE" });
            ordine.Righe[0].State = State.Unchanged;
            ordine.State = State.Unchanged;
            ((IEntity)ordine).InitializeWithDefaults();
            return ordine;
        }

        [Fact]
        public void Entity_TracksItsStateAndOriginalValues()
        {
            var nuovo = new Ordine { Numero = 1, Cliente = "X" };
            Assert.Equal(State.New, nuovo.State);

            var ordine = ReadOrdine();
            ordine.Cliente = "BIANCHI";
            ordine.Cliente = "VERDI";
            Assert.Equal(State.Modified, ordine.State);
            Assert.Equal("ROSSI", ordine.GetOriginalValue<string>("Cliente"));
            Assert.True(ordine.HasValueChanged("Cliente"));
            Assert.False(ordine.HasValueChanged("Totale"));

            // A change below an unchanged root shows in the root's State, not in its own.
            var other = ReadOrdine();
            other.Righe[0].Articolo = "DADO";
            Assert.Equal(State.Modified, other.Righe[0].State);
            Assert.Equal(State.Unchanged, other.InternalState);
            Assert.Equal(State.Modified, other.State);
            // A removed row is kept for the delete, and counts as a change too.
            var third = ReadOrdine();
            var riga = third.Righe[0];
            third.Righe.Remove(riga);
            Assert.Equal(State.Deleted, riga.State);
            Assert.Equal(State.Modified, third.State);
        }

        [Fact]
        public void Mapping_ARowInTheDeleteState_IsKeptForTheDelete()
        {
            var ordine = ReadOrdine();
            var riga = new RigaOrdine { NumeroOrdine = 7, Riga = 2, Articolo = "DADO" };
            riga.State = State.Delete;

            ((IEntityWithMappingCapabilities)ordine).IsInMapping = true;
            ordine.Righe.Add(riga);
            ((IEntityWithMappingCapabilities)ordine).IsInMapping = false;

            Assert.DoesNotContain(riga, ordine.Righe);
            Assert.Contains(riga, ordine.Righe.RemovedItems);
        }

        [Fact]
        public void Validate_AppliesTheEntitysAttributes()
        {
            var ordine = ReadOrdine();
            var results = new List<ValidationResult>();
            Assert.True(ordine.Validate(results));

            ordine.Cliente = null;
            ordine.Totale = 1234.56m;
            Assert.False(ordine.Validate(results));

            Assert.Equal(new[] { "Cliente", "Totale" }, results.SelectMany(r => r.MemberNames).OrderBy(n => n));
            Assert.False(ordine.ValidateProperty("Totale", new List<ValidationResult>()));
            Assert.True(ordine.ValidateProperty("Numero", new List<ValidationResult>()));
        }

        [Fact]
        public void Key_ReadsTheEntityComparesByValueAndPrints()
        {
            var ordine = ReadOrdine();
            var key = ordine.CurrentKey;
            Assert.Equal(7m, key.Numero);
            Assert.Equal(new Ordine.OrdineKey { Numero = 7 }, key);
            Assert.Equal(new Ordine.OrdineKey { Numero = 7 }.GetHashCode(), key.GetHashCode());
            Assert.Equal("OrdineKey[Numero=7]", key.ToString());

            // A clone keeps the values it had; the bound key follows the entity.
            var clone = (Ordine.OrdineKey)key.Clone();
            ordine.Numero = 8;
            Assert.Equal(7m, clone.Numero);
            Assert.NotEqual(clone, ordine.CurrentKey);
            Assert.NotEqual<object>(new RigaOrdine.RigaOrdineKey { NumeroOrdine = 8 }, ordine.CurrentKey);
            key.Numero = 9;
            Assert.Equal(9m, ordine.Numero);
            Assert.Equal(9m, ordine.CurrentKey.GetPropertyValue("Numero"));

            // Two new entities with the same key are still two entities.
            Assert.NotEqual(new Ordine { Numero = 1 }, new Ordine { Numero = 1 });
            Assert.Equal(ReadOrdine(), ReadOrdine());
        }
    }
}
