/*
 * Declares whether an import item is written or deleted, serialized as Write or Delete, with
 * numeric values 10 and 20.
 */
using System.Web.Services;
using System.Xml.Serialization;
using System.Runtime.Serialization;
namespace PELTEVIK.Models.ImportCO
{
    [DataContract(Namespace = "")]
    public enum ImportOperationType
    {
        [EnumMember(Value = "Write")]
        Write = 10,
        [EnumMember(Value = "Delete")]
        Delete = 20
    }
}
