/*
 * Resolves hypermedia file paths for a media id through SQL scalar functions and turns them into
 * downloadable resources. GetDefaultPath and GetAllPaths each open a wrapped connection and call
 * one database function with the id. They return its text, or an empty string when the function
 * yields NULL. GetDefaultMedia and GetAllMedias build on those two: the first requires the default
 * file to exist, and the second either zips a '$'-separated list or checks a single path. A
 * missing file ends in a NotFoundException.
 */
using System;
using System.IO;
using System.Linq;
using SolraDex.FenriVia.CO_TabelleModulo.DTO;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Services.Common.Exceptions;
using SolraDex.AlyCE.Services.Common.Results;
using static SolraDex.AlyCE.Services.FrameworkServices;
using SolraDex.AlyCE.Services.Managers;
using SolraDex.AlyCE.Services.Managers.Services;
using SolraDex.Alyante.CO_TabelleModulo;

namespace SolraDex.FenriVia.CO_TabelleModulo.Managers
{
    /// <summary>
    /// Per funzionalità di Hypermedia.
    /// </summary>
    public class HypermediaManager : BaseManager<AgenziaCODTO>
    {
        /// <summary>
        /// Il nome dell'EntitàRoot.
        /// </summary>
        public override string RootEntityName => string.Empty;

        /// <summary>
        /// Recupero del path del documento di default associato ad una collegazione.
        /// </summary>
        /// <param name="params"> Parametri di;
        ///     Id: Id della collegazione;
        ///     AdditionalParms: non utilizzato qui.
        /// </param>
        /// <returns></returns>
        internal GetPathResult GetDefaultPath(GetHypermediaParams @params)
        {
            // The wrapper is disposed at the end of the using block, after the scalar has been
            // read.
            using (var wrapper = Session.ConnectionProvider.Wrap())
            {
                var connection = wrapper.Connection;
                var command = connection.CreateCommand();
                command.CommandText = "select dbo.FNHM_PathCompletoDocDefaultDaIdMedia(@id)";
                var idParameter = command.CreateParameter();
                idParameter.ParameterName = "@id";
                // A null Id is sent as DBNull.Value, the value ADO.NET uses for SQL NULL.
                idParameter.Value = (object)@params.Id ?? DBNull.Value;
                command.Parameters.Add(idParameter);
                var fileName = command.ExecuteScalar();

                string result = string.Empty;
                // A NULL from the function becomes an empty string, which the media methods then
                // report as not found.
                if (!DBNull.Value.Equals(fileName))
                    result = (string)fileName;

                return new GetPathResult(result);
            }
        }

        internal GetPathResult GetAllPaths(GetHypermediaParams @params)
        {
            using (var wrapper = Session.ConnectionProvider.Wrap())
            {
                var connection = wrapper.Connection;
                var command = connection.CreateCommand();
                command.CommandText = "select dbo.FNHM_PathCompletoDocsDaIdMedia(@id)";
                var idParameter = command.CreateParameter();
                idParameter.ParameterName = "@id";
                idParameter.Value = (object)@params.Id ?? DBNull.Value;
                command.Parameters.Add(idParameter);
                var fileNames = command.ExecuteScalar();

                string result = string.Empty;
                // Here the text may hold several paths separated by '$', which is the form
                // GetAllMedias splits on.
                if (!DBNull.Value.Equals(fileNames))
                    result = (string)fileNames;

                return new GetPathResult(result);
            }
        }

        internal GetResourcesResult GetDefaultMedia(GetHypermediaParams @params)
        {
            var filenameResult = GetDefaultPath(@params);

            // File.Exists is also false for an empty path, so a NULL from the database and a
            // missing file both give a NotFoundException.
            if (!File.Exists(filenameResult.Result))
                throw new NotFoundException($"Media con Id {@params.Id} non trovato");

            return new GetResourcesResult(filenameResult.Result);
        }

        internal GetResourcesResult GetAllMedias(GetHypermediaParams @params)
        {
            var fileNameResult = GetAllPaths(@params);
            var filename = string.Empty;
            // A '$' marks several paths. For example, "a.pdf$b.jpg" splits into two entries that
            // ZipArchiveService.Create packs into one archive, and the archive's file name is
            // returned. These entries are not checked for existence here, and a trailing '$'
            // leaves an empty last entry.
            if (!string.IsNullOrEmpty(fileNameResult.Result) && fileNameResult.Result.Contains('$'))
            {
                filename = ZipArchiveService.Create(fileNameResult.Result.Split('$'));
            }
            else
            {
                // A single path, or an empty result, must name an existing file.
                if (!File.Exists(fileNameResult.Result))
                    throw new NotFoundException($"Media con Id {@params.Id} non trovato");

                filename = fileNameResult.Result;
            }

            return new GetResourcesResult(filename);
        }
    }
}
