// The namespace that WebApiClientListsProxy imports; it holds no type of its own.
namespace SolraDex.EasyCRM.EasyLink.Utils.JsonSerialization
{
}
