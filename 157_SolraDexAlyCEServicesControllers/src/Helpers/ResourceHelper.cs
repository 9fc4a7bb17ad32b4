using System;
using System.IO;
using Nancy;
using Nancy.Helpers;
using Nancy.Responses;
using SolraDex.AlyCE.Shared.Diagnostics;

namespace SolraDex.AlyCE.Services.Controllers.Helpers
{
    /// <summary>
    /// Helper per la creazione di risposte con il contenuto di file.
    /// </summary>
    public static class ResourceHelper
    {
        #region Private

        /// <summary>
        /// Logger.
        /// </summary>
        private static readonly ILogManager Logger = FrameworkServices.FwLogger;
        #endregion

        /// <summary>
        /// Crea la risposta per un file
        /// </summary>
        /// <param name="fullPath">Percorso completo del file desiderato</param>
        /// <param name="context">Contesto</param>
        public static Response CreateFileResponse(string fullPath, NancyContext context)
        {
            if (string.IsNullOrEmpty(fullPath)) throw new ArgumentNullException("fullPath");
            if (context == null) throw new ArgumentNullException("context");

            // The file is read only for its metadata here. Its content is opened later, when the
            // body is written.
            var fileInfo = new FileInfo(fullPath);

            var lastModified = fileInfo.LastWriteTimeUtc;
            // The ETag is the last write time's ticks in hex. It changes whenever the file is
            // rewritten, even if the content is identical.
            var etag = lastModified.Ticks.ToString("x");

            // #9899. Almeno il bacino utilizza un'etag che e' tra virgolette doppie.
            var contentEtag = string.Format("\"{0}\"", etag);

            // Se le risorse e' 'cached' restituisco una risposta di 'NotModified'.
            if (CacheHelpers.ReturnNotModified(contentEtag, lastModified, context))
            {
                if (Logger.IsInfoEnabled()) Logger.Info("FileResponse.NotModified: ETag='{0}', Last-Modified='{1}'", contentEtag, lastModified);
                // A 304 response carries no body and no content type.
                return new Response { StatusCode = HttpStatusCode.NotModified, ContentType = null, Contents = Response.NoBody };
            }

            // Altrimenti creo una risposta con intestazione e contenuto
            var response = new Response();

            // Intestazione
            response.Headers["ETag"] = contentEtag;
            // "R" gives the RFC 1123 date format that HTTP date headers use.
            response.Headers["Last-Modified"] = lastModified.ToString("R");
            long length = fileInfo.Length;
            response.Headers["Content-Length"] = length.ToString();

            // Contenuto se occorre
            if (length > 0) response.Contents = GetFileContent(fullPath, length);

            // Tipo del contenuto
            var contentType = MimeTypes.GetMimeType(fullPath);

            if (Logger.IsDebugEnabled()) Logger.Debug("FileResponse.Valid: ETag='{0}', Last-Modified='{1}', Content-Length='{2}', MimeType='{3}'", contentEtag, lastModified, length, contentType);
            response.ContentType = contentType;
            response.StatusCode = HttpStatusCode.OK;
            return response;
        }

        /// <summary>
        /// Crea il delegato
        /// </summary>
        /// <param name="filePath">Percorso del file</param>
        /// <param name="length">Lunghezza da estrarre</param>
        /// <returns>Delegato</returns>
        private static Action<Stream> GetFileContent(string filePath, long length)
        {
            return stream =>
            {
                // The file is opened when the response is written, not when it is created. A file
                // removed in between fails at write time.
                using (var file = File.OpenRead(filePath))
                {
                    var bufferSize = GenericFileResponse.BufferSize;

                    // #6727. Se occorre usa la minima dimensione del buffer per definizione
                    int count = length < bufferSize ? (int) length : bufferSize;
                    file.CopyTo(stream, count);
                }
            };
        }
    }
}
