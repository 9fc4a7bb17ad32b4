/*
 * Models one node of a query tree built from entity metadata, plus the select-list entry that
 * wraps such a node. A QueryDescriptorNode computes its names, aliases, bracketed column text,
 * description and field type on every read. It does this by walking up its Parent chain and asking
 * the descriptor provider for entity and property metadata, so changing EntityName, PropertyName,
 * Type or a parent changes every derived string. Nodes round-trip through a nested XML element:
 * property nodes are leaves, while other node kinds carry children, a parameter and custom join
 * relations. QueryDescriptorSelectElement pairs a node with hidden and ordering settings, and
 * stores its alias on the node itself.
 */
using System;
using System.Runtime.Serialization;
using System.Collections.Generic;
using SolraDex.AlyCE.Query;
using System.Xml.Linq;
using SolraDex.AlyCE.Protocol;
using SolraDex.AlyCE.MetaData;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.Utilities;
using SolraDex.AlyCE.MetaData.DescriptorsProvider;
using System.Linq;
using SolraDex.AlyCE.Common.Diagnostics;
using SolraDex.AlyCE.Shared;
using SolraDex.AlyCE.Shared.Diagnostics;
using SolraDex.AlyCE.Common.Messages;
namespace SolraDex.AlyCE.Query
{
    ///QueryDescriptorNode
    ///<summary>origin class: SolraDex.AlyCE.Query.QueryDescriptorNode</summary>
    [DataContract]
    public class QueryDescriptorNode : TreeNode<QueryDescriptorNode>, IXmlSerializable
    {
        /// <summary>
        /// Shared framework logger; in the shown code it is used only by the Description setter, to
        /// trace writes of the obsolete text when debug logging is on.
        /// </summary>
        private static readonly ILogManager Logger = CommonLogManager.FrameworkInstance
                                                            ;
        // in alcuni contesti questa variabile può essere null
        private static readonly IMessageComposerWithCache Thesaurus = SessionMessageComposer.Current;
        /// <summary>
        /// Alias returned for every non-property node inside a Custom subtree, including the Custom
        /// node itself, so all of them point at the same generated table.
        /// </summary>
        public const string TabellaGenerataAlias = "Tabella_Generata";
        private const string SEPARATOR_DESCRIPTION = " / ";
        /// <summary>
        /// Joins path segments in Name and FullName; AliasSelect and Alias later replace it with
        /// "_" to turn a dotted path into one identifier.
        /// </summary>
        private const string SEPARATOR_PATH = ".";
        // riferimento all'alias utilizzato nella select
        private string _aliasSelect;
        // deprecated (utilizzare DescriptionIdThesaurus)        
        [System.Obsolete]
        private string _description;
        // il tipo del campo, è possibile forzarlo dall'esterno
        private Type _fieldType;
        // contenitore valore impostato in fase di estrazione da MetaData,
        // Il custom PropertyMapping può forzare l'impostazione di questo parametro
        internal QueryDataType? _queryDescDataType;
        /// <summary>
        /// Exposes only the alias set explicitly through AliasSelect, without the computed
        /// fallback; it is null or empty when none was set.
        /// </summary>
        internal string InternalAliasSelect
        {
            get
            {
                return _aliasSelect;
            }
        }

        #region QueryDescriptorNode Exposed Attributes
        ///DescriptionIdThesaurus
        ///<summary>origin attribute: SolraDex.AlyCE.Query.QueryDescriptorNode.DescriptionIdThesaurus</summary>
        public long? DescriptionIdThesaurus { get; set; }

        ///Type
        ///<summary>origin attribute: SolraDex.AlyCE.Query.QueryDescriptorNode.Type</summary>
        public QueryDescriptorNodeType Type { get; set; }

        /// Tipo reale del Campo
        ///FieldType
        ///<summary>origin attribute: SolraDex.AlyCE.query.QueryDescriptorNode.FieldType</summary>
        public Type FieldType
        {
            get
            {
                // A field type exists only for Property nodes; any other node type returns null,
                // even if a value was stored through the setter.
                if (this.Type == QueryDescriptorNodeType.Property)
                {
                    if (this._fieldType != null)
                        return this._fieldType;
                    // With no override, the type is resolved from the schema type name.
                    // Type.GetType yields null when that name cannot be resolved.
                    return System.Type.GetType(this.PropertyDescriptor.PropertyDomainInfo.SystemTypeName);
                }
                else
                    return null;
            }
            set
            {
                // Stored for any node type, but the getter honours it only on Property nodes; Copy
                // and ToXml likewise carry it only for Property nodes.
                this._fieldType = value;
            }
        }

        ///Tipo reale del Campo considerando lo stato di Mandatory del campo
        ///  Se il campo non è mandatory e dallo schema risulta di tipo value, allora il metodo lo converte
        ///  in tipo nullable.
        ///ActualFieldType
        ///<summary>origin attribute: SolraDex.AlyCE.query.QueryDescriptorNode.ActualFieldType</summary>
        public Type ActualFieldType
        {
            get
            {
                // Reads both PropertyDescriptor and FieldType, so the node must resolve to a
                // property of its entity. Example: a non-mandatory Int32 column gives
                // Nullable<Int32>, a mandatory one stays Int32, and a non-mandatory String stays
                // String because it is not a value type.
                if (this.PropertyDescriptor.Mandatory)
                    return this.FieldType;
                else if (this.FieldType.IsValueType)
                    return typeof(Nullable<>).MakeGenericType(this.FieldType);
                else
                    return this.FieldType;
            }
        }

        ///RangeValueList
        ///<summary>origin attribute: SolraDex.AlyCE.Query.QueryDescriptorNode.RangeValueList</summary>
        public RangeValueCollection RangeValueList
        {
            get
            {
                // PropertyDescriptor runs a provider lookup on each access, so it is read once
                // here. The null-conditional check covers a missing descriptor, and any result
                // other than true leads to null.
                var propertyDescriptor = PropertyDescriptor;
                if (propertyDescriptor?.IsRangeValue == true)
                    return ((IDescriptorProvider)DescriptorProvider.Instance).GetRangeValueCollection(propertyDescriptor.PropertyDomainInfo.RangeName);
                return null;
            }
        }

        ///PropertyName
        ///<summary>origin attribute: SolraDex.AlyCE.Query.QueryDescriptorNode.PropertyName</summary>
        public string PropertyName { get; set; }

        /// il nome della property extension del nodo extesion.
        ///ExtensionPropertyName
        ///<summary>origin attribute: SolraDex.AlyCE.Query.QueryDescriptorNode.ExtensionPropertyName</summary>
        public string ExtensionPropertyName { get; set; }

        ///Description
        ///<summary>origin attribute: SolraDex.AlyCE.Query.QueryDescriptorNode.Description</summary>
        public string Description
        {
            get
            {
                // Priority is thesaurus code first, then explicit text, then metadata by node
                // type. Example: with DescriptionIdThesaurus = 42, the text comes from Thesaurus
                // even if _description holds a value.
                if (DescriptionIdThesaurus.HasValue)
                    return Thesaurus.GetDescriptionFromCode(DescriptionIdThesaurus.Value);
                else if (!String.IsNullOrEmpty(this._description))
                    return this._description;
                else
                    switch (this.Type)
                    {
                        // Property nodes describe themselves through their property metadata;
                        // Root, External, CustomExternal and Extension nodes use their entity's
                        // metadata; every other type, Custom included, gets an empty string.
                        case QueryDescriptorNodeType.Property:
                            return this.PropertyDescriptor.Descriptions.Description;
                        case QueryDescriptorNodeType.Root:
                        case QueryDescriptorNodeType.External:
                        case QueryDescriptorNodeType.CustomExternal:
                        case QueryDescriptorNodeType.Extension:
                            return this.EntityDescriptor.Descriptions.Description;
                        default:
                            return string.Empty;
                    }
            }
            set
            {
                // The level check keeps the format arguments (EntityName, PropertyName, value)
                // from being evaluated into a message when debug logging is off.
                if (Logger.IsDebugEnabled())
                    Logger.Debug("Settare la descrizione obsoleto  utilizzare DescriptionIdThesaurus: EntityName:'{0}' PropertyName:'{1}' Descrizione:'{2}'", EntityName, PropertyName, value);
                // Once a thesaurus code is set, writing plain text throws ArgumentException,
                // because the getter would never return that text.
                if (this.DescriptionIdThesaurus.HasValue)
                    throw new ArgumentException("Utilizzare l'id Thesaurus per cambiare la descizione");
                this._description = value;
            }
        }

        ///Nome dell'Entità associata al nodo
        ///EntityName
        ///<summary>origin attribute: SolraDex.AlyCE.Query.QueryDescriptorNode.EntityName</summary>
        [DataMember]
        public string EntityName { get; set; }

        /// Nome del EntityObject seguito da "Set" utilizzato per l'interrogazione del server
        ///EntitySetName
        ///<summary>origin attribute: SolraDex.AlyCE.Query.QueryDescriptorNode.EntitySetName</summary>
        public string EntitySetName
        {
            get
            {
                // The set name is EntityName plus "Set": "Order" gives "OrderSet", and a null
                // EntityName gives just "Set".
                return this.EntityName + "Set";
            }
        }

        /// Restituisce true se il campo è una chiave primaria
        ///IsKey
        ///<summary>origin attribute: SolraDex.AlyCE.Query.QueryDescriptorNode.IsKey</summary>
        public bool IsKey
        {
            get
            {
                // The && short-circuits, so the metadata lookup in PropertyDescriptor runs only
                // for Property nodes.
                return this.Type == QueryDescriptorNodeType.Property && PropertyDescriptor.IsKey;
            }
        }

        /// Relazioni custom sul join
        ///CustomRelation
        ///<summary>origin attribute: SolraDex.AlyCE.Query.QueryDescriptorNode.CustomRelation</summary>
        public CustomRelationItem[] CustomRelation
        {
            // Copy shallow-clones this array. ToXml writes it only for non-property nodes, while
            // FromXml reassigns it for every node, to an empty array when the XML has none.
            get;
            set;
        }

        /// ValoreFisico da impostare nel parameter
        ///ValueForNotMappedNode
        ///<summary>origin attribute: SolraDex.AlyCE.Query.QueryDescriptorNode.ValueForNotMappedNode</summary>
        public IQueryDescriptorParameter ValueForNotMappedNode { get; set; }
        #endregion QueryDescriptorNode Exposed Attributes

        #region QueryDescriptorNode Exposed Methods
        ///Name
        ///<summary>origin method: SolraDex.AlyCE.Query.QueryDescriptorNode.Name</summary>
        public string Name
        {
            get
            {
                // Root nodes append "Set" to PropertyName, not to EntityName. Children of an
                // External node extend the parent's Name, so dotted External paths accumulate.
                // Property children of an Extension node use ExtensionPropertyName. Nodes inside a
                // Custom subtree use the bare PropertyName. Every other node uses the parent's
                // Alias. Example: parent Alias "Order_Customer" and PropertyName "Name" give
                // "Order_Customer.Name".
                if (this.Parent == null)
                    return this.PropertyName + "Set";
                else if (this.Parent.Type == QueryDescriptorNodeType.External)
                    return this.Parent.Name + SEPARATOR_PATH + this.PropertyName;
                else if (this.Type == QueryDescriptorNodeType.Property && this.Parent.Type == QueryDescriptorNodeType.Extension)
                    return this.Parent.Alias + SEPARATOR_PATH + this.ExtensionPropertyName;
                else if (IsCustomRoot)
                    return this.PropertyName;
                else
                    return this.Parent.Alias + SEPARATOR_PATH + this.PropertyName;
            }
        }

        ///Nome assegnato all'alias della select, di default è uguale a this.FullName
        /// ma nel caso di campi con valore custom è personalizzabile
        ///AliasSelect
        ///<summary>origin method: SolraDex.AlyCE.query.QueryDescriptorNode.AliasSelect</summary>
        public string AliasSelect
        {
            get
            {
                // Only Property nodes appear in a select list, so every other node type has an
                // empty select alias.
                if (this.Type != QueryDescriptorNodeType.Property)
                    return string.Empty;
                // The alias can be set directly or through QueryDescriptorSelectElement.Alias;
                // assigning null or empty brings back the computed value below.
                if (!string.IsNullOrEmpty(_aliasSelect))  // ha priorità nei confronti del valore di default
                    return this._aliasSelect;

                // QueryDescDataType can be inherited from any ancestor. Under
                // SqlCustomWithColumnName the alias is the raw database column name, and an
                // unmapped property throws.
                if (this.QueryDescDataType == QueryDataType.SqlCustomWithColumnName && this.PropertyDescriptor != null)
                {
                    if (this.PropertyDescriptor == null || !this.PropertyDescriptor.IsDBMapped)
                        throw new ArgumentNullException(string.Format("colonna query non mappata nel db : {0}", this.PropertyName));
                    return this.PropertyDescriptor.PropertyDBMapDescriptor.FieldName;
                }
                // The computed fallback needs a parent, so a parentless Property node throws
                // ArgumentNullException carrying the property name.
                if (this.Parent == null)
                    throw new ArgumentNullException(string.Format("nodo senza parent : {0}", this.PropertyName));
                if (this.Type == QueryDescriptorNodeType.Extension)
                    // 2 Properties in join, l'alias deve essere fisso E UNIVOCO per disambiguare,
                    // schiantava con properties omogenee in entità differenti
                    return this.Parent.Alias + "_Extension" + this.PropertyName;
                // Default alias is the full path with dots turned into underscores. Example:
                // FullName "Order.Customer.Name" gives "Order_Customer_Name".
                return this.FullName.Replace(SEPARATOR_PATH, "_");
            }
            set
            {
                this._aliasSelect = value;
            }
        }

        ///Alias utilizzato per il riferimento al nodo
        ///  deve essere univoco per EntityName
        ///Alias
        ///<summary>origin method: SolraDex.AlyCE.query.QueryDescriptorNode.Alias</summary>
        public string Alias
        {
            get
            {
                // This test comes before the root test, so a Custom node that is itself the root
                // still gets the generated-table alias.
                if (IsCustomRoot && Type != QueryDescriptorNodeType.Property)
                    return TabellaGenerataAlias;
                // Root alias is its PropertyName. Name builds on parent aliases, so every
                // descendant alias grows from this one.
                if (this.Parent == null) //si sta trattando il nodo root
                    return this.PropertyName;
                // Example: parent Alias "Order" and PropertyName "Notes" give
                // "Order_ExtensionNotes". The fixed "_Extension" infix keeps same-named properties
                // in different joined entities apart.
                if (this.Type == QueryDescriptorNodeType.Extension)
                    // 2 Properties in join, l'alias deve essere fisso E UNIVOCO per disambiguare,
                    // schiantava con properties omogenee in entità differenti
                    return this.Parent.Alias + "_Extension" + this.PropertyName;
                // Property nodes inside a Custom subtree are aliased by their database column
                // name; a missing or unmapped property throws ArgumentNullException.
                if (IsCustomRoot)
                {
                    if (this.PropertyDescriptor == null || !this.PropertyDescriptor.IsDBMapped)
                        throw new ArgumentNullException(string.Format("colonna query non mappata nel db : {0}", this.PropertyName));
                    else
                        return this.PropertyDescriptor.PropertyDBMapDescriptor.FieldName;
                }
                // Name is built from the parent's Alias, so aliases compose recursively. Example:
                // Name "Order.Customer" gives "Order_Customer".
                return this.Name.Replace(".", "_");
            }
        }

        ///Percorso del nodo da root a quello corrente.
        ///FullName
        ///<summary>origin method: SolraDex.AlyCE.query.QueryDescriptorNode.FullName</summary>
        public string FullName
        {
            get
            {
                // Unlike Name, FullName uses PropertyName at every level whatever the node type.
                // Example: root "Order", child "Customer" and leaf "Name" give
                // "Order.Customer.Name".
                if (this.Parent == null) //si sta trattando il nodo root
                    return this.PropertyName;
                // The recursion runs once per ancestor, so each read costs time in proportion to
                // the node's depth.
                return string.Format("{0}{1}{2}",
                                this.parent.FullName,
                                SEPARATOR_PATH,
                                this.PropertyName);
            }
        }

        ///PropertyDescriptor
        ///<summary>origin method: SolraDex.AlyCE.Query.QueryDescriptorNode.PropertyDescriptor</summary>
        public IPropertyDescriptor PropertyDescriptor
        {
            get
            {
                // Nothing is cached: each access resolves EntityDescriptor again and searches its
                // properties by PropertyName.
                return this.EntityDescriptor.Properties.Find(this.PropertyName);
            }
        }

        ///EntityDescriptor
        ///<summary>origin method: SolraDex.AlyCE.Query.QueryDescriptorNode.EntityDescriptor</summary>
        public IEntityDescriptor EntityDescriptor
        {
            get
            {
                // A node without EntityName borrows its parent's descriptor, recursively up to the
                // first ancestor that names an entity. FromXml fills this name from the parent for
                // the same reason.
                if (string.IsNullOrEmpty(this.EntityName))
                    return this.parent.EntityDescriptor;
                return ((IDescriptorProvider)DescriptorProvider.Instance).FindDescriptorsFromEntityName(this.EntityName);
            }
        }

        ///TableDbName
        ///<summary>origin method: SolraDex.AlyCE.Query.QueryDescriptorNode.TableDbName</summary>
        public string TableDbName
        {
            get
            {
                // The table name is read from the first DB-mapped property of the entity. If no
                // property is mapped, First throws InvalidOperationException.
                return this.EntityDescriptor.Properties.First(p => p.IsDBMapped).PropertyDBMapDescriptor.TableName;
            }
        }

        /// Utilizzato anche per le properties extensions
        ///ColumnDbNameWithTableDbName
        ///<summary>origin method: SolraDex.AlyCE.Query.QueryDescriptorNode.ColumnDbNameWithTableDbName</summary>
        public string ColumnDbNameWithTableDbName
        {
            get
            {
                // Nodes inside a Custom subtree are referenced only by their bracketed select
                // alias, such as "[Order_Customer_Name]". Other nodes qualify the column with the
                // parent alias, such as "[Order_Customer].[FIELD]".
                if (IsCustomRoot)
                    return string.Format("[{0}]", this.AliasSelect);
                else
                    return string.Format("[{0}].[{1}]",
                                this.Parent.Alias,
                                this.PropertyDescriptor.PropertyDBMapDescriptor.FieldName);
            }
        }

        ///IsExtension
        ///<summary>origin method: SolraDex.AlyCE.query.QueryDescriptorNode.IsExtension</summary>
        public bool IsExtension
        {
            get
            {
                // The test is an ordinal, case-sensitive comparison, so it is true only when
                // EntityName is exactly "Extension".
                return this.EntitySetName.Equals("ExtensionSet");
            }
        }


        private bool IsCustomRoot
        {
            // True for a Custom node and for all of its descendants. Each read walks up the
            // ancestors until it finds a Custom node or reaches the root.
            get { return Type == QueryDescriptorNodeType.Custom || (Parent != null && Parent.IsCustomRoot); }
        }
        /// Recupera dal nodo o eventualmente dai suoi parent un query data type valido
        ///QueryDescDataType
        ///<summary>origin method: SolraDex.AlyCE.query.QueryDescriptorNode.QueryDescDataType</summary>
        private QueryDataType QueryDescDataType
        {
            get
            {
                // Example: a root set to SqlCustomWithColumnName makes every descendant without
                // its own value use that type; with no value anywhere up the chain, the result is
                // Standard.
                if (this._queryDescDataType.HasValue)   // Se quello del nodo è valorizzato utilizzo quello
                    return _queryDescDataType.Value;
                // sennò recursivamente fino al root in cerca di un valore valido
                if (parent != null)
                    return parent.QueryDescDataType;
                return QueryDataType.Standard; // se non ravvisato in nessun parent
            }
        }

        ///ToString
        ///<summary>origin method: SolraDex.AlyCE.Query.QueryDescriptorNode.ToString</summary>
        public override string ToString()
        {
            // Example output: "Name (Customer)". Building it triggers Description lookups on the
            // node and its parent, which may go to the thesaurus or the metadata.
            if (this.Parent != null)
                return string.Format("{0} ({1})", this.Description, this.Parent.Description);
            else
                return this.Description;
        }

        ///CoreEquals
        ///<summary>origin method: SolraDex.AlyCE.query.QueryDescriptorNode.CoreEquals</summary>
        private bool CoreEquals(object obj)
        {
            // The cast assumes the caller has already checked the type. Alias, which depends on
            // the node's position in the tree, is compared first. FieldType,
            // ExtensionPropertyName, CustomRelation, ValueForNotMappedNode and the children are
            // not compared at all.
            var other = (QueryDescriptorNode)obj;
            if (!object.Equals(this.Alias, other.Alias))
                return false;
            if (!object.Equals(this.Type, other.Type)
                || !object.Equals(this.PropertyName, other.PropertyName)
                || !object.Equals(this._description, other._description)
                || !object.Equals(this.DescriptionIdThesaurus, other.DescriptionIdThesaurus)
                || !object.Equals(this.EntityName, other.EntityName))
                return false;
            return true;
        }

        ///Equals
        ///<summary>origin method: SolraDex.AlyCE.query.QueryDescriptorNode.Equals</summary>
        public override bool Equals(object obj)
        {
            if (obj == null)
                return false;
            // Any other type is unequal here, so the cast in CoreEquals only ever sees a
            // QueryDescriptorNode.
            if (!(obj is QueryDescriptorNode))
                return false;
            return CoreEquals(obj);
        }

        ///Equals
        ///<summary>origin method: SolraDex.AlyCE.Query.QueryDescriptorNode.Equals</summary>
        public bool Equals(QueryDescriptorNode obj)
        {
            // The cast to object avoids calling the overloaded == operator, which would recurse
            // back into equality.
            if ((object)obj == null)
                return false;
            return CoreEquals(obj);
        }

        ///GetHashCode
        ///<summary>origin method: SolraDex.AlyCE.Query.QueryDescriptorNode.GetHashCode</summary>
        public override int GetHashCode()
        {
            return base.GetHashCode();
        }

        ///op_Equality
        ///<summary>origin method: SolraDex.AlyCE.Query.QueryDescriptorNode.op_Equality</summary>
        public static bool operator ==(QueryDescriptorNode a, QueryDescriptorNode b)
        {
            // If both are null, or both are same instance, return true.
            if (System.Object.ReferenceEquals(a, b))
                return true;
            // If one is null, but not both, return false.
            if (((object)a == null) || ((object)b == null))
                return false;
            return a.CoreEquals(b);
        }

        ///op_Inequality
        ///<summary>origin method: SolraDex.AlyCE.Query.QueryDescriptorNode.op_Inequality</summary>
        public static bool operator !=(QueryDescriptorNode a, QueryDescriptorNode b)
        {
            // Defined through ==, so null and same-instance handling match the equality operator
            // exactly.
            return !(a == b);
        }


        ///NewInstance
        ///<summary>origin method: SolraDex.AlyCE.Query.QueryDescriptorNode.NewInstance</summary>
        protected override QueryDescriptorNode NewInstance()
        {
            // Factory that Copy() uses to create a fresh, unparented node of this class.
            return new QueryDescriptorNode();
        }

        ///Copy
        ///<summary>origin method: SolraDex.AlyCE.Query.QueryDescriptorNode.Copy</summary>
        public QueryDescriptorNode Copy()
        {
            // The copy has no parent and no children, so until it is attached, its derived values
            // (Alias, Name, FullName, EntityDescriptor) follow root rules instead of this node's
            // path.
            var other = NewInstance();
            Copy(other);
            return other;
        }

        ///Copy
        ///<summary>origin method: SolraDex.AlyCE.Query.QueryDescriptorNode.Copy</summary>
        public void Copy(QueryDescriptorNode where)
        {
            where.Type = Type;
            where.PropertyName = PropertyName;
            where.ExtensionPropertyName = ExtensionPropertyName;
            where._description = _description;
            where.DescriptionIdThesaurus = DescriptionIdThesaurus;
            where.EntityName = EntityName;
            where.ValueForNotMappedNode = ValueForNotMappedNode;
            // FieldType is copied only when a Property node has an explicit override; otherwise
            // the copy keeps resolving it from metadata. _aliasSelect and _queryDescDataType are
            // not copied.
            if (this.Type == QueryDescriptorNodeType.Property && this._fieldType != null)
                where.FieldType = FieldType;
            // Array Clone is shallow: the copy gets its own array, but the CustomRelationItem
            // objects in it are shared.
            if (CustomRelation != null)
                where.CustomRelation = (CustomRelationItem[])CustomRelation.Clone();
        }

        ///Clone
        ///<summary>origin method: SolraDex.AlyCE.Query.QueryDescriptorNode.Clone</summary>
        public override object Clone()
        {
            // The base clone runs first, then Copy overlays this class's own fields onto the
            // result.
            var clone = (QueryDescriptorNode)base.Clone();
            Copy(clone);
            return clone;
        }

        ///ToXml
        ///<summary>origin method: SolraDex.AlyCE.Query.QueryDescriptorNode.ToXml</summary>
        public XElement ToXml()
        {
            // The public form omits EntityName when it matches the parent's; WCF_Data calls the
            // private form with all set to true.
            return ToXml(false);
        }

        ///ToXml
        ///<summary>origin method: SolraDex.AlyCE.Query.QueryDescriptorNode.ToXml</summary>
        private XElement ToXml(bool all)
        {
            XElement ret = new XElement("QueryDescriptorNode");
            ret.SetAttribute("Type", this.Type);
            // EntityName is written when forced, at the root, or when it differs from the
            // parent's. FromXml fills a missing value back from the parent, so the compact form
            // round-trips.
            if (all || this.parent == null || this.parent.EntityName != this.EntityName)
                ret.SetAttribute("EntityName", this.EntityName);
            ret.SetAttribute("PropertyName", this.PropertyName);
            // At most one of idThes and Description is written, and the thesaurus code wins, just
            // as it does in the Description getter.
            if (DescriptionIdThesaurus.HasValue)
                ret.SetAttribute("idThes", DescriptionIdThesaurus.Value);
            else if (!String.IsNullOrEmpty(this._description))
                ret.SetAttribute("Description", this._description);

            // Property nodes are leaves holding only FieldType and ExtensionPropertyName; every
            // other node type carries its parameter, relations and children.
            if (this.Type == QueryDescriptorNodeType.Property)
            {
                if (_fieldType != null)
                    ret.SetAttribute("FieldType", this._fieldType);
                if (!String.IsNullOrEmpty(ExtensionPropertyName))
                    ret.SetAttribute("ExtensionPropertyName", this.ExtensionPropertyName);
            }
            else
            {
                if (this.ValueForNotMappedNode != null)
                    ret.Add(this.ValueForNotMappedNode.ToXml());
                if (CustomRelation != null && CustomRelation.Length > 0)
                {
                    ToXmlCustomRelations(ret);
                }
                // The Childs element is written only when there is at least one child;
                // FromXmlChilds leaves the existing list untouched when the element is missing.
                if (this.childs != null && this.childs.Count > 0)
                {
                    var eChilds = new XElement("Childs");
                    ret.Add(eChilds);
                    foreach (QueryDescriptorNode child in this.childs)
                    {
                        // Children go through the public overload with all false, so only the top
                        // element written by WCF_Data is forced to include EntityName.
                        eChilds.Add(child.ToXml());
                    }
                }
            }
            return ret;
        }

        ///ToXmlCustomRelations
        ///<summary>origin method: SolraDex.AlyCE.Query.QueryDescriptorNode.ToXmlCustomRelations</summary>
        private void ToXmlCustomRelations(XElement xml)
        {
            // Each relation becomes a CustomRelation element with ParentType and ChildType
            // attributes plus ParentProperty and ChildProperty child elements.
            // FromXmlCustomRelations reads this same layout back.
            var xrelations = new XElement("CustomRelations");
            xml.Add(xrelations);
            foreach (var el in CustomRelation)
            {
                // parent property					

                IXmlSerializable ix;
                // An operand that implements IXmlSerializable is nested as its own XML element;
                // any other operand becomes the element's content.
                object objParent = (ix = el.ParentProperty as IXmlSerializable) != null ? ix.ToXml() : el.ParentProperty;

                var xParentProperty = new XElement("ParentProperty", objParent);
                // child property
                object objChild = (ix = el.ChildProperty as IXmlSerializable) != null ? ix.ToXml() : el.ChildProperty;
                var xChildProperty = new XElement("ChildProperty", objChild);

                var xrelation = new XElement("CustomRelation",
                    new XAttribute("ParentType", el.ParentType),
                    new XAttribute("ChildType", el.ChildType));
                xrelation.Add(xParentProperty);
                xrelation.Add(xChildProperty);
                xrelations.Add(xrelation);
            }
        }


        ///FromXml
        ///<summary>origin method: SolraDex.AlyCE.Query.QueryDescriptorNode.FromXml</summary>
        public void FromXml(XElement xml)
        {
            // Parent must be set before this call, because a missing EntityName is filled from the
            // parent; FromXmlChilds sets Parent first for this reason.
            this.Type = xml.GetEnumAttribute<QueryDescriptorNodeType>("Type");
            this.PropertyName = xml.GetAttribute("PropertyName");
            this.EntityName = xml.GetAttribute("EntityName");
            if (parent != null && String.IsNullOrEmpty(EntityName))
                this.EntityName = this.parent.EntityName;
            long idThesaurus;
            // If idThes is missing or is not a valid long, the Description attribute is used
            // instead, which may leave _description null.
            if (long.TryParse(xml.GetAttribute("idThes"), out idThesaurus))
                this.DescriptionIdThesaurus = idThesaurus;
            else
                this._description = xml.GetAttribute("Description");

            if (this.Type == QueryDescriptorNodeType.Property)
            {
                // FieldType and ExtensionPropertyName are read only for Property nodes, matching
                // what ToXml writes for them.
                this.FieldType = xml.GetTypeAttribute("FieldType");
                this.ExtensionPropertyName = xml.GetAttribute("ExtensionPropertyName");
            }
            else
            {

                // The parameter element is found by the QueryDescriptorParameter type name and
                // becomes ValueForNotMappedNode.
                var xparam = xml.Element(typeof(QueryDescriptorParameter).Name);
                if (xparam != null)
                {
                    var param = new QueryDescriptorParameter();
                    param.FromXml(xparam);
                    ValueForNotMappedNode = param;
                }
            }
            // Reassigned on every call, so relations held before loading are replaced, by an empty
            // array when the XML has none.
            CustomRelation = FromXmlCustomRelations(xml);

            // Only non-property nodes load children, mirroring ToXml.
            if (this.Type != QueryDescriptorNodeType.Property)
                FromXmlChilds(xml);
        }

        ///FromXmlCustomRelations
        ///<summary>origin method: SolraDex.AlyCE.Query.QueryDescriptorNode.FromXmlCustomRelations</summary>
        private static CustomRelationItem[] FromXmlCustomRelations(XElement xml)
        {
            // Each operand may be given either as an attribute or as a child element, and the
            // attribute wins. When both are missing, ArgumentNullException is thrown.
            var results = new List<CustomRelationItem>();
            XElement xrelations = xml.Element("CustomRelations");
            if (xrelations != null)
            {
                foreach (var xrelation in xrelations.Elements("CustomRelation"))
                {
                    object parent;
                    XAttribute att = xrelation.Attribute("ParentProperty");
                    if (att != null)
                        parent = att.Value;
                    else
                    {
                        var xParentProperty = xrelation.Element("ParentProperty");
                        if (xParentProperty == null)
                            throw new ArgumentNullException("ParentProperty");
                        // A nested parameter element is rebuilt as a QueryDescriptorParameter;
                        // otherwise the element's text is used. This reverses the two forms
                        // written by ToXmlCustomRelations.
                        var xparam = xParentProperty.Element(typeof(QueryDescriptorParameter).Name);
                        if (xparam != null)
                        {
                            var param = new QueryDescriptorParameter();
                            param.FromXml(xparam);
                            parent = param;
                        }
                        else
                            parent = xParentProperty.Value;
                    }
                    object child;
                    att = xrelation.Attribute("ChildProperty");
                    if (att != null)
                        child = att.Value;
                    else
                    {
                        var xChild = xrelation.Element("ChildProperty");
                        if (xChild == null)
                            throw new ArgumentNullException("xmlChild");
                        var xparam = xChild.Element(typeof(QueryDescriptorParameter).Name);
                        if (xparam != null)
                        {
                            var param = new QueryDescriptorParameter();
                            param.FromXml(xparam);
                            child = param;
                        }
                        else
                            child = xChild.Value;
                    }
                    // The constructor receives CompareToField for both types; the object
                    // initializer then overwrites them with the ChildType and ParentType
                    // attributes.
                    results.Add(new CustomRelationItem(
                        parent,
                        child,
                        QueryDescriptorElementTypes.CompareToField,
                        QueryDescriptorElementTypes.CompareToField)
                    {
                        ChildType = xrelation.GetEnumAttribute<QueryDescriptorElementTypes>("ChildType"),
                        ParentType = xrelation.GetEnumAttribute<QueryDescriptorElementTypes>("ParentType")
                    });
                }
            }
            // Returns an empty array, never null, when there are no relations.
            return results.ToArray();
        }

        ///FromXmlChilds
        ///<summary>origin method: SolraDex.AlyCE.Query.QueryDescriptorNode.FromXmlChilds</summary>
        private void FromXmlChilds(XElement xml)
        {
            var xChilds = xml.Element("Childs");
            if (xChilds != null)
            {
                // A fresh list replaces any existing children, so loading into a node that already
                // has children discards them.
                Childs = new ChildsList<QueryDescriptorNode>(this);
                foreach (var xChild in xChilds.Elements("QueryDescriptorNode"))
                {
                    // Parent is assigned before FromXml so the child can inherit EntityName and
                    // resolve its path during loading.
                    QueryDescriptorNode child = new QueryDescriptorNode { Parent = this };
                    child.FromXml(xChild);
                    Childs.Add(child);
                }
            }
        }
        #endregion QueryDescriptorNode Exposed Methods

        #region QueryDescriptorNode Excluded Attributes

        ///<summary>origin (excluded) attribute: SolraDex.AlyCE.Query.QueryDescriptorNode.WCF_Data</summary>
        [DataMember]
        [Obsolete("WCF", true)]
        internal XElement WCF_Data
        {
            // The data contract exchanges the node as XML: the getter writes EntityName on the top
            // element, and the setter rebuilds the node through FromXml. Obsolete with error set
            // to true blocks direct use from code while the serializer can still reach it.
            get { return ToXml(true); }
            set { FromXml(value); }
        }

        #endregion  QueryDescriptorNode Excluded Attributes

        #region QueryDescriptorNode Excluded Methods
        #endregion  QueryDescriptorNode Excluded Methods

    }

    ///QueryDescriptorSelectElement
    ///<summary>origin class:  SolraDex.AlyCE.Query.QueryDescriptorSelectElement</summary>
    [DataContract]
    public class QueryDescriptorSelectElement : IQueryDescriptorNodeElement
    {
        /// <summary>
        /// The wrapped node. Alias, ToString and equality all go through it, so a null node makes
        /// them fail.
        /// </summary>
        [DataMember]
        private global::SolraDex.AlyCE.Query.QueryDescriptorNode _element;

        [DataMember]
        private bool _hidden;

        /// <summary>
        /// Ordering direction and priority are normally set together through SetOrder.
        /// </summary>
        [DataMember]
        private OrderTypes _orderType;

        [DataMember]
        private int _orderPriority;

        #region QueryDescriptorSelectElement Exposed Attributes

        ///Node
        ///<summary>origin attribute: SolraDex.AlyCE.Query.QueryDescriptorSelectElement.Node</summary>
        public global::SolraDex.AlyCE.Query.QueryDescriptorNode Node
        {
            get
            {
                return this._element;
            }
            set
            {
                this._element = value;
            }
        }

        ///Hidden
        ///<summary>origin attribute: SolraDex.AlyCE.Query.QueryDescriptorSelectElement.Hidden</summary>
        public bool Hidden
        {
            get
            {
                return this._hidden;
            }
            set
            {
                this._hidden = value;
            }
        }

        ///<summary>origin attribute: SolraDex.AlyCE.query.QueryDescriptorSelectElement.Alias</summary>
        public string Alias
        {
            get
            {
                // The alias lives on the wrapped node, so every select element and query part that
                // shares this node sees the same value.
                return Node.AliasSelect;
            }
            set
            {
                // Writes straight into the node; null or empty brings back the node's computed
                // select alias.
                Node.AliasSelect = value;
            }
        }


        ///OrderType
        ///<summary>origin attribute: SolraDex.AlyCE.Query.QueryDescriptorSelectElement.OrderType</summary>
        public OrderTypes OrderType
        {
            get
            {
                return this._orderType;
            }
            set
            {
                this._orderType = value;
            }
        }

        ///OrderPriority
        ///<summary>origin attribute: SolraDex.AlyCE.Query.QueryDescriptorSelectElement.OrderPriority</summary>
        public int OrderPriority
        {
            get
            {
                return this._orderPriority;
            }
            set
            {
                this._orderPriority = value;
            }
        }

        #endregion QueryDescriptorSelectElement Exposed Attributes

        #region QueryDescriptorSelectElement Exposed Methods
        ///SetOrder
        ///<summary>origin method: SolraDex.AlyCE.Query.QueryDescriptorSelectElement.SetOrder</summary>
        public void SetOrder(OrderTypes type, int priority)
        {
            // Sets direction and priority in one call so they stay consistent.
            OrderType = type;
            OrderPriority = priority;
        }

        #endregion QueryDescriptorSelectElement Exposed Methods

        #region QueryDescriptorSelectElement Excluded Methods

        ///Constructor:QueryDescriptorSelectElement
        ///<summary>origin method: SolraDex.AlyCE.query.QueryDescriptorSelectElement.QueryDescriptorSelectElement</summary>
        public QueryDescriptorSelectElement(QueryDescriptorNode element, string alias, bool hidden)
            : this(element, hidden)
        {
            // Chaining runs the other constructor first, so Node is assigned before the Alias
            // setter writes into it.
            Alias = alias;
        }

        ///Constructor:QueryDescriptorSelectElement
        ///<summary>origin method: SolraDex.AlyCE.query.QueryDescriptorSelectElement.QueryDescriptorSelectElement</summary>
        public QueryDescriptorSelectElement(QueryDescriptorNode element, bool hidden)
        {
            Node = element;
            Hidden = hidden;
        }

        ///CoreEquals
        ///<summary>origin method: SolraDex.AlyCE.query.QueryDescriptorSelectElement.CoreEquals</summary>
        private bool CoreEquals(object obj)
        {
            // Two select elements are equal when their nodes are equal under the node's
            // CoreEquals; Hidden, OrderType and OrderPriority are not compared.
            return Node.Equals(((QueryDescriptorSelectElement)obj).Node);
        }

        ///Equals
        ///<summary>origin method: SolraDex.AlyCE.query.QueryDescriptorSelectElement.Equals</summary>
        public override bool Equals(object obj)
        {
            if (obj == null)
                return false;
            // Any other type is unequal here, so the cast in CoreEquals is always valid.
            if (!(obj is QueryDescriptorSelectElement))
                return false;
            return CoreEquals(obj);
        }

        ///Equals
        ///<summary>origin method: SolraDex.AlyCE.Query.QueryDescriptorSelectElement.Equals</summary>
        public bool Equals(QueryDescriptorSelectElement obj)
        {
            // The cast to object avoids calling the overloaded == operator and recursing.
            if ((object)obj == null)
                return false;
            return CoreEquals(obj);
        }

        ///GetHashCode
        ///<summary>origin method: SolraDex.AlyCE.Query.QueryDescriptorSelectElement.GetHashCode</summary>
        public override int GetHashCode()
        {
            return base.GetHashCode();
        }

        ///op_Equality
        ///<summary>origin method: SolraDex.AlyCE.Query.QueryDescriptorSelectElement.op_Equality</summary>
        public static bool operator ==(QueryDescriptorSelectElement a, QueryDescriptorSelectElement b)
        {
            // If both are null, or both are same instance, return true.
            if (System.Object.ReferenceEquals(a, b))
                return true;
            // If one is null, but not both, return false.
            if (((object)a == null) || ((object)b == null))
                return false;
            return a.CoreEquals(b);
        }

        ///op_Inequality
        ///<summary>origin method: SolraDex.AlyCE.Query.QueryDescriptorSelectElement.op_Inequality</summary>
        public static bool operator !=(QueryDescriptorSelectElement a, QueryDescriptorSelectElement b)
        {
            // Defined through ==, so null handling is the same as for equality.
            return !(a == b);
        }

        ///ToString
        ///<summary>origin method: SolraDex.AlyCE.query.QueryDescriptorSelectElement.ToString</summary>
        public override string ToString()
        {
            // Reading Alias may compute the node's select alias, and that can throw for a
            // parentless property node.
            return String.Format("Alias: {0}, Hidden: {1}, OrderType: {2}, OrderPriority: {3}", Alias, Hidden, OrderType, OrderPriority);
        }
        #endregion QueryDescriptorSelectElement Excluded Methods
    }
}
