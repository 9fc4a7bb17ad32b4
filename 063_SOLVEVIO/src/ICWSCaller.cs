/*
 * Declares the late-bound COM contract of a caller that is set up with CWSCallerInitParameters,
 * submits an UploadRequestDTO, queries and downloads by a hub id string, converts binary content
 * to and from base64, and searches or adds signers. Most methods carry a ref string errori
 * parameter.
 */
using System;
using System.Runtime.InteropServices;

namespace SOLVEVIO
{
    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
    public interface ICWSCaller
    {
        // Methods
        string Token { get; }

        void Initialize(CWSCallerInitParameters initParameters, ref string errori);
        string SignDocumentAsync(UploadRequestDTO signDocumentAsyncParams, ref string errori);
        string DocumentStatus(string hubId, ref string errori);
        /// <summary>
        /// The content is a ref Object so that COM clients can exchange it as a VARIANT.
        /// </summary>
        void DownloadFile(string hubId, bool signedVersion, ref Object binaryFileContent, ref string errori);
        void EncodeBinaryFileToBase64(ref Object binaryFileContent, ref string base64String);
        void DecodeBase64ToBinaryFile(string base64String, ref Object binaryFileContent);
        /// <summary>
        /// Returns the result rows as Object and fills totalPages through its ref parameter.
        /// </summary>
        Object SignersSearch(string companyCF, string fullTextSearchString, int page, int itemsPerPage, ref int totalPages, ref string errori);
        void SignersAddFES(SignersAddFESDTO signerData, ref string errori);
        void Dispose();
    }
}
