// Namespaces that files of this part import without using a type of them.
namespace SolraDex.IO
{
}

namespace SolraDex.Common.Security
{
}

namespace SolraDex.Security.Cryptography
{
}

namespace SolnoVio.Core.Authorization
{
}

namespace SolnoVio.Core.Authentication.Application.DataBase
{
}

namespace SolnoVio.Core.Authentication.Application.Security
{
}

namespace SolnoVio.Core.Authentication.Infrastructure.Exceptions
{
}

namespace SolnoVio.Core.Authentication.Infrastructure.Security
{
}

namespace SolnoVio.Core.Authentication.Service.Model
{
}
