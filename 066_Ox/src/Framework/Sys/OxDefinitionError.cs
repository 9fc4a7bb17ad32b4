/*
 * Wraps an exception as a serializable definition error that exposes an inner exception, a numeric
 * code, a detail string and a message. The abstract base only requires a non-null wrapped error.
 * The sealed subclass fills in the rest either from explicit arguments or, with code -1, from
 * helper lookups on the exceptions.
 */
using System;
using Ox.Framework.Sys;
using Ox.Framework.Sys.Utils;
using Ox.Framework.Sys.Interfaces;
using Ox.Framework.Sys.AOP;

namespace Ox.Framework.Sys
{
  [Serializable]
  public abstract class AbstractDefinitionError : PRISATROObject, IITCDefinitionError
  {
    private Exception error;

    public Exception Error
    {
      get { return error; }
    }

    public abstract Exception InnerException { get;}

    public abstract int Code { get;}

    public abstract string DetailException { get;}

    protected AbstractDefinitionError(Exception error)
    {
      if (error == null)
        throw new PRISATROArgNullException("error");

      this.error = error;
    }


    #region IITCDefinitionError Membres

    public abstract string ErrorMessage{get;}

    #endregion
  }

  [Serializable]
  public sealed class PRISATRODefinitionError:AbstractDefinitionError
  {
    private int code;
    private Exception _InnerException;
    private string detailError;


    public override Exception InnerException
    {
      get { return _InnerException; }
    }

    public override int Code
    {
      get { return code; }
    }

    public override string DetailException
    {
      get { return detailError; }
    }

    public PRISATRODefinitionError(Exception error, Exception innerException, int code, string details):base(error)
    {
      this._InnerException=innerException;
      this.detailError=details;
      this.code=code;
    }

    /// <summary>
    /// Details are the text of the given inner exception, and -1 is used because the caller
    /// supplies no code.
    /// </summary>
    public PRISATRODefinitionError(Exception error, Exception innerException):base(error)
    {
      this._InnerException=innerException;
      this.detailError=ErreursUtils.ExceptionToString(this._InnerException);
      this.code=-1;
    }

    public PRISATRODefinitionError(Exception error):base(error)
    {
      // Uses the inherited Error property, which the base constructor has already set and checked
      // for null, to locate the inner exception.
      this._InnerException = ErreursUtils.FindInnerException(Error);
      this.detailError=ErreursUtils.ExceptionToString(this._InnerException);
      this.code=-1;
    }

    #region IITCDefinitionError Membres

    public override string ErrorMessage
    {
      // The message comes from the inner exception, not from Error.
      get { return _InnerException.Message; }
    }


    #endregion


  }

}
