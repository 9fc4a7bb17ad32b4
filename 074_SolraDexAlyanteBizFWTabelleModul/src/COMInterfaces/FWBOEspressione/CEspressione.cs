/*
 * Declares the contract of an expression component. CEspressione takes an Expression string and
 * variables, returns its result from Value(), and reports failures through ErrorCode,
 * ErrorDescription, ErrorPos and VariabileErrore. CVariable is a name and value pair.
 */
using System;
using System.Collections;

namespace SolraDex.Alyante.Biz.FW_TabelleModulo.COMInterfaces.FWBOEspressione
{
    #region Enums

    /// <summary>
    /// Only expOK has an explicit value, and the other codes follow it as 1 to 5. Adding or
    /// reordering a member changes the numbers. expNoError is another name of expOK.
    /// </summary>
    public enum expErrorCode
    {
        expOK = 0,
        expSyntaxError,
        expUnknownFunction,
        expUnknownOperator,
        expWrongNumberOfArguments,
        expInvalidInputforFunction,
        expNoError = expOK
    }

    /// <summary>
    /// expTONull is 0 and the rest follow implicitly as 1 to 8, so reordering renumbers them;
    /// TipoOperatore reports one of these.
    /// </summary>
    public enum expTipoOperatore
    {
        expTONull = 0,
        expTOFondamentale,
        expTOConfronto,
        expTOLogico,
        expTOStringa,
        expTOData,
        expTODelimitatore,
        expTOCondizione,
        expTOParticolare
    }

    #endregion

    #region CEspressione

    public interface CEspressione : IDisposable 
	{
        Object DefaultValue { get; set; }
        Boolean RaiseErrors { get; set; }
        Boolean AutoCreateVariables { get; set; }
        /// <summary>
        /// A non-generic IDictionary, so keys and values come back as Object and need casts.
        /// </summary>
        IDictionary ElencoVariabili { get; set; }
        
        Object Value();
        void AddVariabile(String Codice, Object Valore);

        expErrorCode ErrorCode { get; }
        String ErrorDescription { get; }
        Int32 ErrorPos { get; }
        String VariabileErrore { get; }

        String Expression { get; set; }
        Int16 UltimoOperatore { get; }
        expTipoOperatore TipoOperatore { get; }
        ICollection ElencoCampiUtilizzati();
    }
    #endregion

    #region Struct

    public interface CVariable : IDisposable
	{
        String Name { get; set; }
        Object Value { get; set; }
    }
    #endregion
}
