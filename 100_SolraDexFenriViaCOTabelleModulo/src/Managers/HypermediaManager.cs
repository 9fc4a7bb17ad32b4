/*
 * Defines the types the hypermedia operations exchange: GetHypermediaParams hands a media id and
 * the extra request parameters to BaseIdParams, and GetPathResult wraps a single path string whose
 * presence decides its status and content type.
 */
using System.Collections.Generic;
using System.Net;
using SolraDex.AlyCE.Services.Common.Params;
using SolraDex.AlyCE.Services.Common.Results;

namespace SolraDex.FenriVia.CO_TabelleModulo.Managers
{

    #region Params & Results

    public class GetHypermediaParams : BaseIdParams
    {
        public GetHypermediaParams(string id, IDictionary<string, string> additionalParams) : base(id, additionalParams)
        {
        }
    }

    public class GetPathResult : BaseResult
    {
        #region Fields
        private string result;
        #endregion

        #region Constructors
        public GetPathResult(string path)
        {
            Result = path;
        }
        #endregion

        #region Vars
        public string Result { get { return result; } private set { result = value; } }
        #endregion

        #region Methods

        /// <summary>
        /// A null or empty path means not found: GetPathResult("") reports 404, while any non-empty
        /// path reports 200.
        /// </summary>
        public override HttpStatusCode StatusCode
        {
            get
            {
                if (string.IsNullOrEmpty(Result))
                    return HttpStatusCode.NotFound;
                else
                    return HttpStatusCode.OK;
            }
        }

        /// <summary>
        /// Plain text is used only for a found path; a not-found result keeps the base class
        /// content type.
        /// </summary>
        public override string ContentType
        {
            get
            {
                if (StatusCode == HttpStatusCode.OK)
                    return "text/plain";
                else
                    return base.ContentType;
            }
        }

        /// <summary>
        /// The body is the raw path string itself, or null or empty when nothing was found.
        /// </summary>
        public string Content
        {
            get
            {
                return Result;
            }
        }
        #endregion
    }

    #endregion
}
