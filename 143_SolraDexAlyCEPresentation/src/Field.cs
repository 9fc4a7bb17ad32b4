/*
 * Describes a presented field through a property descriptor and a relation descriptor. Each
 * descriptor is created empty on first read when unset, and the class derives a single name from
 * the two.
 */
using System.Linq.Expressions;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.MetaData.Descriptors;

namespace SolraDex.AlyCE.Presentation
{
    public class Field
    {
        #region Proprietà

        private bool _readOnly;
        /// <summary>
        /// Indica se la proprietà è in lettura.
        /// <para>Default: false.</para>
        /// </summary>		
        public bool ReadOnly
        {
            get { return _readOnly; }
            set { _readOnly = value; }
        }

        private SolraDex.AlyCE.MetaData.Descriptors.PropertyDescriptor _propertyDescriptor;
        public virtual SolraDex.AlyCE.MetaData.Descriptors.PropertyDescriptor PropertyDescriptor
        {
            get
            {
                // Creating the descriptor lazily means reads never return null; assigning null
                // makes the next read create a fresh one.
                if (_propertyDescriptor == null)
                    _propertyDescriptor = new SolraDex.AlyCE.MetaData.Descriptors.PropertyDescriptor();
                return _propertyDescriptor;
            }
            set { _propertyDescriptor = value; }
        }

        private SolraDex.AlyCE.MetaData.Descriptors.RelationDescriptor _relationDescriptor;
        public virtual SolraDex.AlyCE.MetaData.Descriptors.RelationDescriptor RelationDescriptor
        {
            get
            {
                if (_relationDescriptor == null)
                    _relationDescriptor = new SolraDex.AlyCE.MetaData.Descriptors.RelationDescriptor();
                return _relationDescriptor;
            }
            set { _relationDescriptor = value; }
        }

        public string PropertyOrRelationName
        {
            get
            {
                // The relation's principal navigation name wins whenever it is set, even if a
                // property name is set too; otherwise the property name is used. Reading
                // RelationDescriptor here also creates one when it is missing.
                if (RelationDescriptor.PrincipalNavigationPropertyName != null) return RelationDescriptor.PrincipalNavigationPropertyName;
                return PropertyDescriptor.PropertyName;
            }
        }

        public bool IsColumn
        {
            get
            {
                // Returns false whatever the descriptors hold.
                return false;
            }
        }

        private string _parentPath;
        public string ParentPath
        {
            get { return _parentPath; }
            set { _parentPath = value; }
        }
        #endregion
    }
}
