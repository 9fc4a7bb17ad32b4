namespace SolraDex.AlyCE.Dal.Exceptions
{
    using System;

    /// <summary>
    /// A data access failure: a statement that could not run or did not touch the rows expected.
    /// </summary>
    [Serializable]
    public class DalException : Exception
    {
        public DalException(string message)
            : base(message)
        {
        }

        public DalException(string message, Exception innerException)
            : base(message, innerException)
        {
        }
    }

    /// <summary>
    /// The row was changed by someone else since it was read (its row version no longer matches).
    /// </summary>
    [Serializable]
    public class DalConcurrencyException : DalException
    {
        public DalConcurrencyException(string message)
            : base(message)
        {
        }

        public DalConcurrencyException(string message, Exception innerException)
            : base(message, innerException)
        {
        }
    }
}
