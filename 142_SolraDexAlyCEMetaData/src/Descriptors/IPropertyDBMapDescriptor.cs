/*
 * Maps a property to a database column: table and field name, key and nullability flags, the
 * database type name and the store type.
 */
using SolraDex.AlyCE.Common.Interfaces;
using SolraDex.AlyCE.MetaData.Resources;
using SolraDex.AlyCE.RepositoryModel;

namespace SolraDex.AlyCE.MetaData.Descriptors {
  public interface IPropertyDBMapDescriptor {
    string TableName { get; set; }

    string FieldName { get; set; }

    bool IsDbKey { get; set; }

    bool AllowDBNull { get; set; }

    string DbTypeName { get; set; }

    FieldStoreType FieldStoreType { get; set; }
  }
}
