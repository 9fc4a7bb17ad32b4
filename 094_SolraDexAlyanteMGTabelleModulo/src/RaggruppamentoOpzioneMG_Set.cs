/*
 * Typed collection of RaggruppamentoOpzioneMG items that links each attached item to the
 * collection's parent entity when that parent is an OpzioneMG. It also declares an empty partial
 * validations class for the same type.
 */
using System.Collections.Generic;
using System.Runtime.Serialization;
using SolraDex.AlyCE.DomainModel;
using SolraDex.Alyante.CO_TabelleModulo;

namespace SolraDex.Alyante.MG_TabelleModulo
{
    #region Column Set Class

    [DataContract]
    public partial class RaggruppamentoOpzioneMGSet : EntityCollection<RaggruppamentoOpzioneMG>
    {
		#region Class Constructors

        public RaggruppamentoOpzioneMGSet() : base() { }

        public RaggruppamentoOpzioneMGSet(List<RaggruppamentoOpzioneMG> list) : base(list) { }

        public RaggruppamentoOpzioneMGSet(OpzioneMG entity) : base((IEntity)entity) { }

        public RaggruppamentoOpzioneMGSet(BaseEntity entity) : base((IEntity)entity) { }

        #endregion

        #region Collection Specific Methods

        protected sealed override void AttachEntity(RaggruppamentoOpzioneMG item)
        {
			// The as cast yields null instead of throwing when ParentEntity is missing or of
			// another type, such as a BaseEntity that is not an OpzioneMG.
			OpzioneMG root = ((IEntityCollection)this).ParentEntity as OpzioneMG;
			if (root != null)
				item.Parent = root;

		}

		#endregion

		#region Parent Entity
		#endregion
    }
	#endregion Set Columns
    #region Document Validations Class

    public partial class RaggruppamentoOpzioneMG_Validations
    {

        #region Object Validations
        #endregion Object Validations
    }
    #endregion 
}
