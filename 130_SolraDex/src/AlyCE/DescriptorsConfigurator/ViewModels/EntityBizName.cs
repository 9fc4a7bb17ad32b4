namespace SolraDex.AlyCE.DescriptorsConfigurator.ViewModels
{
    /// <summary>
    /// Class that defines the association between an entity and its BizName
    /// </summary>
    public class EntityBizName
    {
        public string EntityName { get; set; }
        public string BizName { get; set; }
        public RelationPropertyInfoViewModel.Relation_Type Type { get; set; }
        public MetaData.Descriptors.IEntityDescriptor Entity { get; set; }
    }
}
