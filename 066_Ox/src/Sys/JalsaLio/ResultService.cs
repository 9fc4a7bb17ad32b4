// Written from the callers in this part (the original file is missing): the result of a
// service call (status, sub-status, messages and error) and the result that carries data.
using System;
using System.Text;
using System.Xml.Serialization;
using Ox.Framework.Sys.Utils;
using Ox.Sys.JalsaLio.Contracts;
using Ox.Sys.Network;

namespace Ox.Sys.JalsaLio
{
    /// <summary>
    /// The result of a service call. Status codes follow StatusCodeHelper: 200 ok, 300 warning,
    /// 500 to 599 error, 600 maintenance.
    /// </summary>
    [Serializable]
    [XmlRoot("ResultService")]
    public class ResultService : IResult, ISetResult
    {
        private int statusCode = StatusCodeHelper.OK;
        private int statusSubCode;
        private string errorDetails;
        [NonSerialized]
        private Exception error;

        public ResultService()
        {
        }

        public ResultService(int statusCode, string errorDetails)
            : this(statusCode, errorDetails, null)
        {
        }

        public ResultService(int statusCode, string errorDetails, Exception error)
        {
            this.statusCode = statusCode;
            this.errorDetails = errorDetails;
            this.error = error;
        }

        public ResultService(int statusCode, int statusSubCode, string errorDetails)
            : this(statusCode, errorDetails, null)
        {
            this.statusSubCode = statusSubCode;
        }

        /// <summary>A copy of the given result.</summary>
        public ResultService(IResult result)
        {
            if (result != null)
            {
                statusCode = result.StatusCode;
                statusSubCode = result.StatusSubCode;
                errorDetails = result.ErrorDetails;
                error = result.Error;
            }
        }

        public int StatusCode
        {
            get { return statusCode; }
            set { statusCode = value; }
        }

        public int StatusSubCode
        {
            get { return statusSubCode; }
            set { statusSubCode = value; }
        }

        public string ErrorDetails
        {
            get { return errorDetails; }
            set { errorDetails = value; }
        }

        [XmlIgnore]
        public Exception Error
        {
            get { return error; }
            set { error = value; }
        }

        [XmlIgnore]
        public string DetailsException
        {
            get { return error == null ? null : ErreursUtils.ExceptionToString(error); }
        }

        /// <summary>Whether the status is an error; setting it makes the status 500 (or 200 when cleared).</summary>
        [XmlIgnore]
        public bool IsError
        {
            get { return StatusCodeHelper.IsCodeError(statusCode); }
            set
            {
                if (value && !IsError)
                    statusCode = StatusCodeHelper.Error;
                else if (!value && IsError)
                    statusCode = StatusCodeHelper.OK;
            }
        }

        [XmlIgnore]
        public bool IsOk
        {
            get { return statusCode == StatusCodeHelper.OK; }
        }

        [XmlIgnore]
        public bool IsWarning
        {
            get { return statusCode == StatusCodeHelper.Warning; }
        }

        /// <summary>Removes the messages.</summary>
        public void Clear()
        {
            errorDetails = null;
        }

        /// <summary>Adds text to the messages, on the current line.</summary>
        public void Append(string message)
        {
            errorDetails = (errorDetails ?? string.Empty) + message;
        }

        /// <summary>Adds a line to the messages.</summary>
        public void AppendLine(string message)
        {
            if (string.IsNullOrEmpty(errorDetails))
                errorDetails = message;
            else
                errorDetails = errorDetails + Environment.NewLine + message;
        }

        /// <summary>
        /// Merges another result: its messages are added, and its status replaces this one when
        /// it is worse (an error over a warning, a warning over ok).
        /// </summary>
        public void SetResult(IResult result)
        {
            if (result == null)
                return;
            if (Rank(result.StatusCode) > Rank(statusCode))
            {
                statusCode = result.StatusCode;
                statusSubCode = result.StatusSubCode;
            }
            if (!string.IsNullOrEmpty(result.ErrorDetails))
                AppendLine(result.ErrorDetails);
            if (error == null)
                error = result.Error;
        }

        private static int Rank(int code)
        {
            if (StatusCodeHelper.IsCodeError(code))
                return 3;
            if (code == StatusCodeHelper.OK)
                return 0;
            if (code == StatusCodeHelper.Warning)
                return 1;
            return 2;
        }

        public override string ToString()
        {
            StringBuilder builder = new StringBuilder();
            builder.Append(statusCode);
            if (statusSubCode != 0)
                builder.Append('.').Append(statusSubCode);
            if (!string.IsNullOrEmpty(errorDetails))
                builder.Append(": ").Append(errorDetails);
            return builder.ToString();
        }

        public virtual void Dispose()
        {
        }
    }

    /// <summary>A result that carries the data of the call; the data may be disposed with it.</summary>
    [Serializable]
    [XmlRoot("ResultService")]
    public class DataResultService<T> : ResultService, IDataResult<T>
    {
        private T data;
        private readonly bool disposeData;

        public DataResultService()
        {
        }

        public DataResultService(T data)
        {
            this.data = data;
        }

        public DataResultService(bool disposeData, T data)
        {
            this.disposeData = disposeData;
            this.data = data;
        }

        public DataResultService(T data, IResult result)
            : base(result)
        {
            this.data = data;
        }

        public DataResultService(T data, int statusCode, string errorDetails)
            : base(statusCode, errorDetails)
        {
            this.data = data;
        }

        public DataResultService(T data, int statusCode, string errorDetails, Exception error)
            : base(statusCode, errorDetails, error)
        {
            this.data = data;
        }

        public DataResultService(int statusCode, int statusSubCode, string errorDetails)
            : base(statusCode, statusSubCode, errorDetails)
        {
        }

        public T Data
        {
            get { return data; }
            set { data = value; }
        }

        public override void Dispose()
        {
            if (disposeData)
            {
                IDisposable disposable = data as IDisposable;
                if (disposable != null)
                    disposable.Dispose();
                data = default(T);
            }
            base.Dispose();
        }

        /// <summary>A result of the same status and messages whose data is the data of the source seen as TOut.</summary>
        public static DataResultService<TOut> CopyAndCast<TIn, TOut>(IDataResult<TIn> source) where TIn : TOut
        {
            if (source == null)
                return null;
            return new DataResultService<TOut>(source.Data, source);
        }
    }

    /// <summary>The answer of a call that creates, changes or deletes an entity: the identifier (OxId) of the entity.</summary>
    [Serializable]
    [XmlRoot("ResultService")]
    public class ValnetiaIdResult : DataResultService<int>
    {
        public ValnetiaIdResult()
        {
        }
    }
}
