/*
 * Shared base for the contract-failure exceptions; it passes its message on to Exception.
 */
using System;

namespace SolraDex.AlyCE.Presentation
{
    public abstract class DBCException : Exception
    {
        protected DBCException(string message)
            : base(message)
        {

        }
    }
}
