/*
 * A plain pair of name and value strings that extends no other interface.
 */
namespace Ox.CommonApplicationServices.Contracts
{
    public interface IReplaceFieldEntity
    {
        string Name { get; set; }
        string Value { get; set; }       
    }
}
