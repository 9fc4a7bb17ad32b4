/*
 * Declares an import outcome that data contracts serialize as the strings OK and Error, whose
 * numeric values are 10 and 20.
 */
using System.Web.Services;
using System.Xml.Serialization;
using System.Runtime.Serialization;
namespace PELTEVIK.Models.ImportCO
{
    [DataContract(Namespace = "")]
    public enum ImportOperationResult
    {
        [EnumMember(Value = "OK")]
        OK = 10,
        [EnumMember(Value = "Error")]
        Error = 20
    }
}
