// A namespace that BaseManagerTests.cs imports without using a type of it.
namespace SolraDex.AlyCE.Services.ModelBinders
{
}
