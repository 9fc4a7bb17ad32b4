// A namespace that SearchGroupDTO.cs imports without using a type of it.
namespace SolraDex.AlyCE.Services.Internal
{
}
