/*
 * Kinds of generated source, from ServerBiz and Dal to DTO, Controller and Metadata, each of which
 * IFileSystemStructure can map to a location.
 */
namespace SolraDex.AlyCE.ProjectGenerator.Model
{
    public enum SourceType
    {
        ServerBiz, 
        LongOperationBizServer ,
        Dal,
        LongOperationDal,
        ServerObjectParamInfo,
        Entity, 
        EDMX,
        Indicator,
        BizInterfaces,
        DTO, 
        Controller,
        Manager, 
        Profile,
        Metadata
    }
}
