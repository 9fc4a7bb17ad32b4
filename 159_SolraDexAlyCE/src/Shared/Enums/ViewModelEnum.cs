/*
 * Enumerates view model kinds, numbered 0 to 3 with None first.
 */
namespace SolraDex.AlyCE.Shared.Enums
{
    public enum ViewModelEnum
    {
        None,
        BaseViewModel,
        BaseEntityViewModel,
        CommonView = 3
    }
}
