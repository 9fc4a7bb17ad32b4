// Hand-written data contracts of the PrivacyAPI service (the generated proxy code was missing): the
// types IPrivacyAPI uses, with the members CyroMexUPLOAD reads and writes. The consultant, skill and
// treatment types are only named by operations nothing calls, so they carry no members.
using System;
using System.Runtime.Serialization;

namespace CyroMex.PrivacyAPIsvc
{
    [DataContract(Name = "XMLCategorieAnagraficaGetResponseCodiceEsito", Namespace = "http://schemas.datacontract.org/2004/07/")]
    internal enum XMLCategorieAnagraficaGetResponseCodiceEsito
    {
        [EnumMember] OK = 0,
        [EnumMember] Error = 1,
    }

    [DataContract(Name = "CategoriaAnagraficaType", Namespace = "http://schemas.datacontract.org/2004/07/")]
    internal class CategoriaAnagraficaType
    {
        [DataMember] internal string descrizioneField;
        [DataMember] internal string idCategoriaField;
    }

    [DataContract(Name = "XMLCategorieAnagraficaGetRequest", Namespace = "http://schemas.datacontract.org/2004/07/")]
    internal class XMLCategorieAnagraficaGetRequest
    {
        [DataMember] internal string codiceApplicativoField;
        [DataMember] internal string codiceFiscaleAziendaField;
        [DataMember] internal string securityTokenField;
        [DataMember] internal string versioneField;
    }

    [DataContract(Name = "XMLCategorieAnagraficaGetResponse", Namespace = "http://schemas.datacontract.org/2004/07/")]
    internal class XMLCategorieAnagraficaGetResponse
    {
        [DataMember] internal CategoriaAnagraficaType[] categoriaField;
        [DataMember] internal XMLCategorieAnagraficaGetResponseCodiceEsito codiceEsitoField;
        [DataMember] internal string messaggioEsitoField;
    }

    [DataContract(Name = "XMLCategorieAnagraficaUploadRequest", Namespace = "http://schemas.datacontract.org/2004/07/")]
    internal class XMLCategorieAnagraficaUploadRequest
    {
        [DataMember] internal string[] categoriaField;
        [DataMember] internal string codiceApplicativoField;
        [DataMember] internal string codiceFiscaleAziendaField;
        [DataMember] internal string securityTokenField;
        [DataMember] internal string versioneField;
    }

    [DataContract(Name = "XMLCategorieAnagraficaUploadResponse", Namespace = "http://schemas.datacontract.org/2004/07/")]
    internal class XMLCategorieAnagraficaUploadResponse
    {
        [DataMember] internal string messaggioEsitoField;
    }

    [DataContract(Name = "AnagraficaType", Namespace = "http://schemas.datacontract.org/2004/07/")]
    internal class AnagraficaType
    {
        [DataMember] internal string capField;
        [DataMember] internal string cellulareField;
        [DataMember] internal string cittaField;
        [DataMember] internal string cittaNascitaField;
        [DataMember] internal string codiceFiscaleField;
        [DataMember] internal string cognomeField;
        [DataMember] internal DateTime dataNascitaField;
        [DataMember] internal string emailField;
        [DataMember] internal string[] idCategoriaField;
        [DataMember] internal string indirizzoField;
        [DataMember] internal string nCivicoField;
        [DataMember] internal string nazioneField;
        [DataMember] internal string nazioneNascitaField;
        [DataMember] internal string nomeField;
        [DataMember] internal string noteField;
        [DataMember] internal string provinciaField;
        [DataMember] internal string provinciaNascitaField;
    }

    [DataContract(Name = "XMLAnagraficheUploadRequest", Namespace = "http://schemas.datacontract.org/2004/07/")]
    internal class XMLAnagraficheUploadRequest
    {
        [DataMember] internal AnagraficaType[] anagraficheField;
        [DataMember] internal string codiceApplicativoField;
        [DataMember] internal string codiceFiscaleAziendaField;
        [DataMember] internal string securityTokenField;
        [DataMember] internal string versioneField;
    }

    [DataContract(Name = "XMLAnagraficheUploadResponse", Namespace = "http://schemas.datacontract.org/2004/07/")]
    internal class XMLAnagraficheUploadResponse
    {
        [DataMember] internal string messaggioEsitoField;
    }

    [DataContract(Name = "XMLConsulenteRequestSkill", Namespace = "http://schemas.datacontract.org/2004/07/")]
    internal class XMLConsulenteRequestSkill
    {
    }

    [DataContract(Name = "XMLConsulenteResponse", Namespace = "http://schemas.datacontract.org/2004/07/")]
    internal class XMLConsulenteResponse
    {
    }

    [DataContract(Name = "XMLConsulenteSkill", Namespace = "http://schemas.datacontract.org/2004/07/")]
    internal class XMLConsulenteSkill
    {
    }

    [DataContract(Name = "XMLTrattamentiGetRequest", Namespace = "http://schemas.datacontract.org/2004/07/")]
    internal class XMLTrattamentiGetRequest
    {
    }

    [DataContract(Name = "XMLTrattamentiGetResponse", Namespace = "http://schemas.datacontract.org/2004/07/")]
    internal class XMLTrattamentiGetResponse
    {
    }
}
