/*
 * Carries the outcome of a REST call and defines the error type for failures. A response typed
 * over string holds the raw body; the copy constructor turns it into a typed response,
 * deserializing the body with Newtonsoft only when the status is 200 or 201. The exception
 * constructor records statusCode -1 with the exception message. AlbenixRestException carries an
 * integer returnCode taken from its numbered constants.
 */
using Newtonsoft.Json;
using System;

namespace SolraDex.AlyCE.FW_LorbeZo
{
    public class AlbenixRestResponse<T>
    {
        public static int EXCEPTION = -1;
        private T _data;
        public AlbenixRestResponse()
        {

        }

        public AlbenixRestResponse(AlbenixRestResponse<string> restResponse)
        {
            statusCode = restResponse.statusCode;
            statusDescription = restResponse.statusDescription;
            contentType = restResponse.contentType;
            errorMessage = restResponse.errorMessage;
            // On any other status, data keeps default(T) and the body text is dropped, leaving
            // statusCode and errorMessage for the caller.
            if (restResponse.isOK())
            {
                data = JsonConvert.DeserializeObject<T>(restResponse.data);
            }
        }

        public AlbenixRestResponse(Exception e)
        {
            statusCode = EXCEPTION;
            errorMessage = e.Message;
        }
        public int statusCode { get; set; }
        public string statusDescription { get; set; }
        public string contentType { get; set; }
        public string errorMessage { get; set; }
        public T data
        {
            get { return _data; }
            set { _data = value; }
        }

        public bool isOK()
        {
            // Only 200 and 201 pass; 204, any 3xx and the exception marker -1 all return false.
            return statusCode == 200 || statusCode == 201;
        }

        public override string ToString()
        {
            // Drops nulls and defaults, so an exception response prints as
            // {"statusCode":-1,"errorMessage":"..."}, and a status of 0 would be omitted.
            return JsonConvert.SerializeObject(this, Formatting.None, 
                new JsonSerializerSettings() {
                    DefaultValueHandling = DefaultValueHandling.Ignore,
                    NullValueHandling = NullValueHandling.Ignore
                });
        }


    }


}

namespace SolraDex.AlyCE.FW_LorbeZo.Exceptions
{
    [Serializable]
    public class AlbenixRestException : Exception
    {
        public static int GENERIC_ERROR = 1;
        public static int AUTHENTICATION_ERROR = 2;
        public static int ENDPOINT_NOT_FOUND_EXCEPTION = 3;
        public static int CONNECT_FAILURE = 4;
        public static int FORBIDDEN = 5;
        public static int GENERIC_WEB_EXCEPTION = 6;
        public static int TOKEN_NON_VALIDO = 7;
        public static int BAD_REQUEST = 8;
        public static int PROVISIONING_SERVICE_ERROR = 9;
        public static int NAME_RESOLUTION_FAILURE = 10;

        public int returnCode { get; set; }
        /// <summary>
        /// String.Format with "{0}" passes the text through unchanged and turns a null message into
        /// an empty string.
        /// </summary>
        public AlbenixRestException(int returnCode, string message) : base(String.Format("{0}", message))
        {
            this.returnCode = returnCode;
        }
    }
}
