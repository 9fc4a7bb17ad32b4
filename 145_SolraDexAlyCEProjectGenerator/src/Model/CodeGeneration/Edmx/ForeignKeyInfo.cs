namespace SolraDex.AlyCE.ProjectGenerator.Model.CodeGeneration.Edmx
{
    /// <summary>
    ///     Information about a foreign key constraint from a primary key and to other tables
    /// </summary>
    public class ForeignKeyInfo
    {
        /// <summary>
        ///     Name of the table the property is (directly) pointing to
        ///     e.g. if you have a /Parent/Child/Grandchild path and the property
        ///     belongs to Grandchild, the PrincipalTableName would be "Child" because
        ///     that's the table indicated by the foreign key constraint
        /// </summary>
        public string PrincipalTableName { get; set; }

        /// <summary>
        ///     The association name as recognized by the entity framework
        /// </summary>
        public string StoreAssociationName { get; set; }

        /// <summary>
        ///     Model association name
        /// </summary>
        public string ModelAssociationName { get; set; }
    }
}
