/*
 * Base for parsed server replies. UnknownResponse holds the raw text and the exception of a reply
 * that could not be parsed, and always reports failure.
 */
using System;

namespace Solradex.Alyante.Stats.Sender.Response
{
    public abstract class BaseResponse
    {

        public abstract bool IsSuccess();

    }

    public class UnknownResponse : BaseResponse
    {
        public string Content { get; set; }
        public Exception Exc { get; set; }

        public UnknownResponse()
        {
        }

        public UnknownResponse(string content, Exception e)
        {
            Content = content;
            Exc = e;
        }

        public override bool IsSuccess()
        {
            return false;
        }
    }
}
