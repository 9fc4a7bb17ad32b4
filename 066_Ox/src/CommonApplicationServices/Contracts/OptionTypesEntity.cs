/*
 * Declares an internal class with no fields, properties or methods.
 */
namespace Ox.CommonApplicationServices.Contracts
{

    internal class OptionTypesEntity
    {
    }
}
