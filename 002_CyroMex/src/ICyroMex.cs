/*
 * Declares the COM-visible contract of the library: one sign-in call, calls that take category
 * codes and personal records as plain strings, upload calls, and two string getters, with each
 * action reporting its outcome only as a bool.
 */
using System;
using System.Runtime.InteropServices;
using System.Security.Cryptography;
using System.Security.Cryptography.X509Certificates;
using System.Net.Security;

namespace CyroMex
{
    /// <summary>
    /// COM clients find this interface by this fixed GUID, and as a dual interface its vtable
    /// follows member order, so changing the GUID or reordering members breaks existing callers.
    /// </summary>
    [Guid("FA40CA29-F1C3-4F5A-ACFF-9A45A72EAE19")]
    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface ICyroMex
    {
        string GetErrorMessage();

        string GetSecurityToken();

        bool Autenticazione(
            string parUsername,
            string parPassword,
            string parEndPoint,
            string parCodiceApplicativo,
            string parCodiceFiscaleAzienda,
            string parVersione,
            string parXmlConfig);

        bool AddCategoriaLista(String parCodCategoria);

        bool UploadListaCategorie();

        bool AddAnagrafica(
            string parNomeField,
            string parCognomeField,
            string parCodiceFiscaleField,
            string parCittaNascitaField,
            string parProvinciaNascitaField,
            string parDataNascita,
            string parCapField,
            string parIndirizzoField,
            string parCittaField,
            string parProvinciaField,
            string parEmailField,
            string parCellulareField);

        bool AddCategoriaAnagrafica(String parCodCategoria);

        bool UploadAnagrafica();
        
    }
}
