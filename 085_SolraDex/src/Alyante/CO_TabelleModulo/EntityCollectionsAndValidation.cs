/*
 * Defines, for four entity types, a typed collection marked with DataContract and a companion
 * validations class. Each collection adds no members of its own. Its three constructors pass an
 * empty start, an existing list or a single entity straight to the EntityCollection base, so all
 * storage and behaviour live there. The validations classes hold only a parameterless constructor
 * and no rules.
 */
using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;
using System.Runtime.Serialization;
using System.Xml.Serialization;
using SolraDex.AlyCE.DomainModel;

namespace SolraDex.Alyante.CO_TabelleModulo
{
    #region ConfigStoricoCOSet


    /// <summary>
    /// The attribute lets DataContractSerializer handle this type; the class itself declares no
    /// data members.
    /// </summary>
    [global::System.Runtime.Serialization.DataContractAttribute()]
    public class ConfigStoricoCOSet : EntityCollection<ConfigStoricoCO>
    {
        public ConfigStoricoCOSet() : base() { }
        public ConfigStoricoCOSet(List<ConfigStoricoCO> list) : base(list) { }
        /// <summary>
        /// Casting the BaseEntity to IEntity makes the call bind to the base constructor overload
        /// that takes an IEntity.
        /// </summary>
        public ConfigStoricoCOSet(BaseEntity entity) : base((IEntity)entity) { }
    }


    #endregion
    #region ConfigStoricoCO_Validations
    /// <summary>
    /// Holds no rules, so it adds no checks for ConfigStoricoCO.
    /// </summary>
    public class ConfigStoricoCO_Validations
    {
        public ConfigStoricoCO_Validations() { }
    }
    #endregion
    #region DescrizioneLinguaCOSet


    [global::System.Runtime.Serialization.DataContractAttribute()]
    public class DescrizioneLinguaCOSet : EntityCollection<DescrizioneLinguaCO>
    {
        public DescrizioneLinguaCOSet() : base() { }
        public DescrizioneLinguaCOSet(List<DescrizioneLinguaCO> list) : base(list) { }
        public DescrizioneLinguaCOSet(BaseEntity entity) : base((IEntity)entity) { }
    }


    #endregion
    #region DescrizioneLinguaCO_Validations
    public class DescrizioneLinguaCO_Validations
    {
        public DescrizioneLinguaCO_Validations() { }
    }
    #endregion
    #region LinguaCOSet


    /// <summary>
    /// Same constructor pattern as ConfigStoricoCOSet, applied to LinguaCO items.
    /// </summary>
    [global::System.Runtime.Serialization.DataContractAttribute()]
    public class LinguaCOSet : EntityCollection<LinguaCO>
    {
        public LinguaCOSet() : base() { }
        public LinguaCOSet(List<LinguaCO> list) : base(list) { }
        public LinguaCOSet(BaseEntity entity) : base((IEntity)entity) { }
    }


    #endregion
    #region LinguaCO_Validations
    public class LinguaCO_Validations
    {
        public LinguaCO_Validations() { }
    }
    #endregion
    #region NaturaGiuridicaCOSet


    [global::System.Runtime.Serialization.DataContractAttribute()]
    public class NaturaGiuridicaCOSet : EntityCollection<NaturaGiuridicaCO>
    {
        public NaturaGiuridicaCOSet() : base() { }
        public NaturaGiuridicaCOSet(List<NaturaGiuridicaCO> list) : base(list) { }
        /// <summary>
        /// As in the other sets, the cast to IEntity selects the base overload.
        /// </summary>
        public NaturaGiuridicaCOSet(BaseEntity entity) : base((IEntity)entity) { }
    }


    #endregion
    #region NaturaGiuridicaCO_Validations
    public class NaturaGiuridicaCO_Validations
    {
        public NaturaGiuridicaCO_Validations() { }
    }
    #endregion
}
