// The EasyLink namespace that CompanyResponse.cs imports; nothing in it is used, and an empty
// namespace of the EasyLink library is not visible outside that library, so it is declared here.
namespace SolraDex.EasyCRM.EasyLink.Contracts.Users
{
}
