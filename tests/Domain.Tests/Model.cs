// A small module written the way the generated modules are (entities, key, set, biz, dal), so the
// tests run the framework's own classes as a module joins them. Its names follow the rule of
// ApplicationFactory.AlyanteApplication for component "Test": the entities live in
// SolraDex.Alyante.Test, the biz and dal in SolraDex.Alyante.Biz.Test (TestSession maps both
// assembly names to this one).
using System;
using System.Runtime.Serialization;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.Dal;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.DomainModel.Validations;

namespace SolraDex.Alyante.Test
{
    [DataContract(IsReference = true)]
    public class Ordine : BaseOriginalValueTrackingEntity, IEntityWithTypedKey<Ordine.OrdineKey>
    {
        private decimal _numero;
        private string _cliente;
        private decimal? _totale;
        private RigaOrdineSet _righe;

        public Ordine()
        {
            Righe = new RigaOrdineSet(this);
        }

        [DataMember]
        [Mandatory]
        public decimal Numero
        {
            get { return _numero; }
            set { if (!Equals(value, _numero)) { OnPropertyChanging("Numero"); _numero = value; OnPropertyChanged("Numero"); } }
        }

        [DataMember]
        [Mandatory]
        public string Cliente
        {
            get { return _cliente; }
            set { if (!Equals(value, _cliente)) { OnPropertyChanging("Cliente"); _cliente = value; OnPropertyChanged("Cliente"); } }
        }

        [DataMember]
        [WellFormedNumber(5, 2)]
        public decimal? Totale
        {
            get { return _totale; }
            set { if (!Equals(value, _totale)) { OnPropertyChanging("Totale"); _totale = value; OnPropertyChanged("Totale"); } }
        }

        [InternalMultipleRelation]
        [DataMember]
        public RigaOrdineSet Righe
        {
            get { return _righe; }
            internal set
            {
                if (!Equals(value, _righe))
                {
                    OnPropertyChanging("Righe");
                    if (_righe != null) RemoveChildrenCollection(_righe);
                    _righe = value;
                    AddChildrenCollection(_righe);
                    OnPropertyChanged("Righe");
                }
            }
        }

        public new OrdineKey CurrentKey
        {
            get { return (OrdineKey)((IEntityWithKey)this).CurrentKey; }
        }

        public override bool Equals(object obj)
        {
            if (!base.Equals(obj)) return false;
            var other = (Ordine)obj;
            return Equals(Numero, other.Numero) && CustomEqualityEvaluationForAddedItems(other);
        }

        public override int GetHashCode()
        {
            return Numero.GetHashCode();
        }

        public override IEntityKey CreateKey()
        {
            return new OrdineKey();
        }

        public override IEntityKey CreateKey(IEntity currentEntity)
        {
            return new OrdineKey((Ordine)currentEntity);
        }

        [DataContract(IsReference = true)]
        public class OrdineKey : BaseKey
        {
            private decimal _numero;

            public OrdineKey() { }

            public OrdineKey(Ordine currentEntity) : base(currentEntity) { }

            [DataMember]
            public decimal Numero
            {
                get { return EntityOwner != null ? ((Ordine)EntityOwner).Numero : _numero; }
                set { _numero = value; if (EntityOwner != null) ((Ordine)EntityOwner).Numero = value; }
            }
        }
    }

    [DataContract(IsReference = true)]
    public class RigaOrdine : BaseEntity, IEntityWithTypedKey<RigaOrdine.RigaOrdineKey>
    {
        private decimal _numeroOrdine;
        private int _riga;
        private string _articolo;

        [DataMember]
        public decimal NumeroOrdine
        {
            get { return _numeroOrdine; }
            set { if (!Equals(value, _numeroOrdine)) { OnPropertyChanging("NumeroOrdine"); _numeroOrdine = value; OnPropertyChanged("NumeroOrdine"); } }
        }

        [DataMember]
        public int Riga
        {
            get { return _riga; }
            set { if (!Equals(value, _riga)) { OnPropertyChanging("Riga"); _riga = value; OnPropertyChanged("Riga"); } }
        }

        [DataMember]
        public string Articolo
        {
            get { return _articolo; }
            set { if (!Equals(value, _articolo)) { OnPropertyChanging("Articolo"); _articolo = value; OnPropertyChanged("Articolo"); } }
        }

        public new RigaOrdineKey CurrentKey
        {
            get { return (RigaOrdineKey)((IEntityWithKey)this).CurrentKey; }
        }

        public override bool Equals(object obj)
        {
            if (!base.Equals(obj)) return false;
            var other = (RigaOrdine)obj;
            return Equals(NumeroOrdine, other.NumeroOrdine) && Equals(Riga, other.Riga) && CustomEqualityEvaluationForAddedItems(other);
        }

        public override int GetHashCode()
        {
            return NumeroOrdine.GetHashCode() ^ Riga;
        }

        public override IEntityKey CreateKey()
        {
            return new RigaOrdineKey();
        }

        public override IEntityKey CreateKey(IEntity currentEntity)
        {
            return new RigaOrdineKey((RigaOrdine)currentEntity);
        }

        [DataContract(IsReference = true)]
        public class RigaOrdineKey : BaseKey
        {
            private decimal _numeroOrdine;
            private int _riga;

            public RigaOrdineKey() { }

            public RigaOrdineKey(RigaOrdine currentEntity) : base(currentEntity) { }

            [DataMember]
            public decimal NumeroOrdine
            {
                get { return EntityOwner != null ? ((RigaOrdine)EntityOwner).NumeroOrdine : _numeroOrdine; }
                set { _numeroOrdine = value; if (EntityOwner != null) ((RigaOrdine)EntityOwner).NumeroOrdine = value; }
            }

            [DataMember]
            public int Riga
            {
                get { return EntityOwner != null ? ((RigaOrdine)EntityOwner).Riga : _riga; }
                set { _riga = value; if (EntityOwner != null) ((RigaOrdine)EntityOwner).Riga = value; }
            }
        }
    }

    public class OrdineSet : EntityCollection<Ordine>
    {
        public OrdineSet() { }

        public OrdineSet(IEntity entity) : base(entity) { }
    }

    public class RigaOrdineSet : EntityCollection<RigaOrdine>
    {
        public RigaOrdineSet() { }

        public RigaOrdineSet(IEntity entity) : base(entity) { }
    }

    public interface IOrdineBiz : ITypedBiz<Ordine, Ordine.OrdineKey, OrdineSet>
    {
    }

    /// <summary>A service the biz layer activates by the assembly-name rule alone.</summary>
    public interface IStampaOrdiniService : IServiceActivation
    {
        string Stampa(decimal numero);
    }
}

namespace SolraDex.Alyante.Biz.Test
{
    using SolraDex.Alyante.Test;

    public class OrdineBiz : BaseBiz<Ordine, Ordine.OrdineKey, OrdineSet>, IOrdineBiz
    {
        protected override string MetaDataBizName
        {
            get { return "OrdineBiz"; }
        }
    }

    public class OrdineBizDal : BaseDal<Ordine, Ordine.OrdineKey, OrdineSet>
    {
        protected override string MetaDataBizName
        {
            get { return "OrdineBiz"; }
        }
    }
}
