/*
 * Enumerates three model kinds: class, enum and struct.
 */
namespace SolraDex.AlyCE.COMWrapperGenerator
{
    public enum EnumModelType
    {
        ModelTypeClass,
        ModelTypeEnum,
        ModelTypeStruct
    };
}
