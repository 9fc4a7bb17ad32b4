using System;
using System.Collections.Generic;
using System.Data.Common;
using Ox.Framework.Sys;
using Ox.Framework.Sys.Interfaces;
using Ox.Framework.Sys.Utils;
using Ox.Sys.ModelException;
using Ox.Sys.JalsaLio.Ressources;
using Ox.Sys.Network;
using Ox.Sys.JalsaLio;
using Ox.Sys.JalsaLio.Contracts;
using System.Net.Sockets;

namespace Ox.Sys.ModelException
{
    /// <summary>
    /// Classe outils centralisant la gestion des messages d'erreur
    /// </summary>
    public static class OxErrorHelper
    {
        /// <summary>
        /// Serializable definition built only by this helper; GetResultError and GetDataResultError
        /// test for this exact type to reuse its stored message and inner exception instead of
        /// searching the chain again.
        /// </summary>
        [Serializable]
        private sealed class _OxDefinitionError : AbstractDefinitionError
        {
            ///<summary>
            ///Exception interne s'il y a des Exceptions imbriquées
            ///</summary>
            private Exception _InnerException;

            ///<summary>
            ///Détail de l'exception
            ///</summary>
            private String _DetailException;

            ///<summary>
            ///Message d'erreur
            ///</summary>
            private String _ErrorMessage;

            ///<summary>
            ///Code associé à l'exception
            ///</summary>
            private Int32 code;
            #region Constructeur

            /// <summary>
            /// Copies the error, details and status code from a result; GetDefinitionError rejects
            /// a null result or one with no Error before calling this.
            /// </summary>
            public _OxDefinitionError(IResult result)
                : base(result.Error)
            {

                this._InnerException = result.Error;
                this._ErrorMessage = result.ErrorDetails;
                this._DetailException = result.DetailsException;
                this.code = result.StatusCode;
            }
            #endregion
             #region Constructeur
            /// <summary>
            /// The base receives the outer exception while InnerException keeps the one found by
            /// the search, so the two can differ; the code is always 0 on this path.
            /// </summary>
            public _OxDefinitionError(Exception error, Exception innerException, string detailException, string errorMessage)
                : base(error)
            {
                this._InnerException = innerException;
                this._ErrorMessage = errorMessage;
                this._DetailException = detailException;
                this.code = 0;
            }
            #endregion
              #region IITCDefinitionError Membres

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
                get { return _DetailException; }
            }
             #endregion


            public override string ErrorMessage
            {
                get
                {
                    return _ErrorMessage;
                }
            }
        }



        /// <summary>
        /// Obtient le type des exceptions interne lors du parcourt des exceptions interne du contexte pour déterminer l'exception rencontrée.
        /// </summary>
        private static Type[] _InternalTypeExection;

        /// <summary>
        /// Informations retournés pour les partitions Local et Debug
        /// </summary>
        public const ExceptionMemberToString cst_SandboxLocal_ExceptionMemberToString = ExceptionMemberToString.ExceptionTypeName | ExceptionMemberToString.Message | ExceptionMemberToString.Stack | ExceptionMemberToString.Source | ExceptionMemberToString.TargetSiteName | ExceptionMemberToString.IncludeNumException;
        /// <summary>
        /// Information retournés pour les partitions Preprod et Prod;
        /// </summary>
        public const ExceptionMemberToString cst_Production_ExceptionMemberToString = ExceptionMemberToString.Message | ExceptionMemberToString.HelperLink | ExceptionMemberToString.IncludeNumException;

        /// <summary>
        /// The type list is set before the options so that any formatting call made after type
        /// initialisation already has both.
        /// </summary>
        static OxErrorHelper()
        {
            // Order matters: the search stops on the first exception in the chain whose type is
            // one of these.
            _InternalTypeExection = new Type[] { typeof(DbException), typeof(OxException), typeof(PRISATROException) };
            // Starts with the production options, so stacks and sources stay hidden until
            // ChangeEnvironment is called.
            _ExceptionMemberToString = init();
        }

        /// <summary>
        /// Obtient les options retournés en cas d'erreur
        /// </summary>
        public static ExceptionMemberToString ExceptionMemberToString
        {
            get { return _ExceptionMemberToString; }
        }

        /// <summary>
        /// Obtient les options retournés pour l'environnement courant;
        /// </summary>
        /// <returns></returns>
        static private ExceptionMemberToString init()
        {
            return cst_Production_ExceptionMemberToString;
        }

        /// <summary>
        /// Configure les options d'exceptions retournées et utilisées pour l'environnement courant.
        /// </summary>
        /// <param name="value">Options d'exceptions</param>
        public static void ChangeEnvironment(ExceptionMemberToString value)
        {
            // Locks on the type object so callers share one lock; readers of the property do not
            // take it, and they see either the old or the new value.
            lock (typeof(OxErrorHelper))
            {
                _ExceptionMemberToString = value;
            }
        }




        static private ExceptionMemberToString _ExceptionMemberToString;

        /// <summary>
        /// Retourne le message de l'exception (ou des exceptions interieures correspondant à <see cref="InternalTypeExection"/>)
        /// </summary>
        /// <param name="error">Exception étudiée</param>
        /// <param name="findInnerException">true pour indiquer de recherche parcourir les exceptions interne</param>
        /// <returns></returns>
        static public String ExceptionToString(Exception error, bool findInnerException)
        {
            return ExceptionToString(error, _ExceptionMemberToString, findInnerException);
        }

        /// <summary>
        /// Retourne le message de l'exception (ou des exceptions interieures correspondant à <see cref="InternalTypeExection"/>)
        /// </summary>
        /// <param name="error">Exception étudiée</param>
        /// <param name="findInnerException">true pour indiquer de recherche parcourir les exceptions interne</param>
        /// <param name="memberToString">Options de conversion en chaine</param>
        /// <returns></returns>
        static public String ExceptionToString(Exception error, ExceptionMemberToString memberToString, bool findInnerException)
        {
            // With findInnerException the outer exception is passed twice, once as start and once
            // as the value to fall back on, so the formatter always gets an exception.
            return ErreursUtils.ExceptionToString(findInnerException ? ErreursUtils.FindInnerException(error, error, _InternalTypeExection) : error, memberToString);
        }

        /// <summary>
        /// Obtient le type des exceptions interne lors du parcourt des exceptions interne du contexte pour déterminer l'exception rencontrée.
        /// </summary>
        static public Type[] InternalTypeExection
        {
            get { return _InternalTypeExection; }
        }

        /// <summary>
        /// Recherche dans la premiere exception celle qui depuis l'exception extérieure a avec une des exceptions internes un type compris dans
        /// <see cref="InternalTypeExection"/>.
        /// </summary>
        /// <param name="error">Exception à analyser</param>
        /// <returns>Une exception de type <see cref="InternalTypeExection"/>.
        ///</returns>
        static public Exception FindInnerException(Exception error)
        {
            return ErreursUtils.FindInnerException(error, error, _InternalTypeExection);
        }

        /// <summary>
        /// Obtient le message d'une exception
        /// </summary>
        /// <param name="error">Exception à analyser</param>
        /// <param name="findInnerException">true pour indiquer de rechercher les exceptions interne : <see cref="OxErrorHelper.FindInnerException(System.Exception)"/></param>
        /// <returns>Message de l'exception</returns>
        static public String GetMessageException(Exception error, bool findInnerException)
        {
            // The message comes from the exception that was found, not from the outer one, unless
            // findInnerException is false.
            Exception errordetail = findInnerException ? ErreursUtils.FindInnerException(error, error, InternalTypeExection) : error;
            return errordetail.Message;
        }

        /// <summary>
        /// Obtient le message d'une exception dont la recherche des exceptions internes basées sur <see cref="InternalTypeExection"/>
        /// </summary>
        /// <param name="error">Exception à analyser</param>
        /// <returns>Message de l'exception</returns>
        static public String GetMessageException(Exception error)
        {
            return GetMessageException(error, true);
        }

        /// <summary>
        ///  Obtient le resultat de la fonction associé à une exception
        /// </summary>
        /// <param name="errorMessage">Message personnalisé</param>
        /// <param name="findInnerException">true pour rechercher les exceptions internes <see cref="OxErrorHelper.FindInnerException(System.Exception)"/></param>
        /// <param name="error">Exception associée au resultat</param>
        /// <returns>Interface permettant de retourner le resultat d'une méthode</returns>
        static public IResult GetResultError(String errorMessage, Exception error, bool findInnerException)
        {
            // Uses the two-argument search, unlike ExceptionToString, which passes the outer
            // exception as fallback.
            Exception err = findInnerException ? ErreursUtils.FindInnerException(error, InternalTypeExection) : error;
            return new ResultService(StatusCodeHelper.Error, errorMessage, err);
        }

        /// <summary>
        /// Obtient le resultat de la fonction associée à une exception en retournant les donnée d'entrée.
        /// </summary>
        /// <typeparam name="T">Type de données retournée</typeparam>
        /// <param name="error">Exception associée</param>
        /// <param name="findInnerException">true pour rechercher les exceptions internes <see cref="OxErrorHelper.FindInnerException(System.Exception)"/></param>
        /// <returns>Interface permettant de retourner le resultat d'une méthode</returns>
        static public IDataResult<T> GetDataResultError<T>(Exception error, bool findInnerException)
        {
            Exception err = findInnerException ? ErreursUtils.FindInnerException(error, InternalTypeExection) : error;
            // The message is always read from the outer exception, while the attached exception
            // may be the inner one that was found.
            return new DataResultService<T>(default(T), StatusCodeHelper.Error, GetMessageException(error, false), err);
        }

        /// <summary>
        /// Obtient le resultat de la fonction associé à une exception en retournant les donnée d'entrée.
        /// </summary>
        /// <typeparam name="T">Type de données retournée</typeparam>
        /// <param name="errorMessage">Message personnalisé</param>
        /// <param name="error">Exception associée</param>
        /// <param name="findInnerException">true pour rechercher les exceptions internes <see cref="OxErrorHelper.FindInnerException(System.Exception)"/></param>
        /// <returns>Interface permettant de retourner le resultat d'une méthode</returns>
        static public IDataResult<T> GetDataResultError<T>(String errorMessage, Exception error, bool findInnerException)
        {
            Exception err = findInnerException ? ErreursUtils.FindInnerException(error, InternalTypeExection) : error;
            return new DataResultService<T>(default(T), StatusCodeHelper.Error, errorMessage, err);
        }

        /// <summary>
        /// Obtient le resultat de la fonction associé à une exception
        ///  <see cref="InternalTypeExection"/>.
        /// </summary>
        /// <param name="errorMessage">Message personnalisé</param>
        /// <param name="error">Exception associée au resultat</param>
        /// <returns>Interface permettant de retourner le resultat d'une méthode</returns>
        static public IResult GetResultError(String errorMessage, Exception error)
        {
            return GetResultError(errorMessage, error, true);
        }

        /// <summary>
        /// Obtient le resultat de la fonction associée à une exception en retournant les donnée d'entrée. basé sur la recherche des exceptions internes via
        /// <see cref="InternalTypeExection"/>.
        /// </summary>
        /// <typeparam name="T">Type de données retournée</typeparam>
        /// <param name="errorMessage">Message personnalisé</param>
        /// <param name="error">Exception associée au resultat</param>
        /// <returns>Interface permettant de retourner le resultat d'une méthode</returns>
        static public IDataResult<T> GetDataResultError<T>(String errorMessage, Exception error)
        {
            return GetDataResultError<T>(errorMessage, error, true);
        }

        /// <summary>
        /// Obtient le resultat de la fonction associée à une exception en retournant les donnée d'entrée. basé sur la recherche des exceptions internes via
        /// <see cref="InternalTypeExection"/>.
        /// </summary>
        /// <typeparam name="T">Type de données retournée</typeparam>
        /// <param name="defError">défintion d'erreur</param>
        /// <returns>Interface permettant de retourner le resultat d'une méthode</returns>
        static public IDataResult<T> GetDataResultError<T>(IITCDefinitionError defError)
        {
            // A definition made here already holds the resolved exception and a custom message, so
            // it is passed on without a new search.
            if (defError is OxErrorHelper._OxDefinitionError)
                return GetDataResultError<T>(defError.ErrorMessage, defError.InnerException, false);
            else
            {
                // Any other definition is searched from its Error, and the message of the
                // exception found becomes the result message.
                Exception err = FindInnerException(defError.Error);
                return GetDataResultError<T>(err.Message, err, false);
            }
        }

        /// <summary>
        /// Obtient le resultat de la fonction associé à une exception dont la recherche des exceptions internes basées sur <see cref="InternalTypeExection"/>
        /// </summary>
        /// <param name="defError">défintion d'erreur</param>
        /// <returns>Interface permettant de retourner le resultat d'une méthode</returns>
        static public IResult GetResultError(IITCDefinitionError defError)
        {
            if (defError is OxErrorHelper._OxDefinitionError)
                return GetResultError(defError.ErrorMessage, defError.InnerException, false);
            else
            {
                Exception err = FindInnerException(defError.Error);
                return GetResultError(err.Message, err, false);
            }
        }

        /// <summary>
        /// Crée une défintion d'erreur
        /// </summary>
        /// <param name="errorMessage">Le message de l'erreur</param>
        /// <param name="error">Exception associée</param>
        /// <param name="findInnerException">true pour rechercher les exceptions internes à partir de l'exception <paramref name="error"/></param>
        /// <returns>Interface permettant de retourner la défintion d'une erreur</returns>
        static public IITCDefinitionError GetDefinitionError(String errorMessage, Exception error, bool findInnerException)
        {
            Exception err = findInnerException ? ErreursUtils.FindInnerException(error, InternalTypeExection) : error;
            // The definition keeps the outer exception as Error and the found one as
            // InnerException; the detail text is built from the found one without searching again.
            return new _OxDefinitionError(error, err, OxErrorHelper.ExceptionToString(err, false), errorMessage);
        }

        /// <summary>
        /// Crée une défintion d'erreur
        /// </summary>
        /// <param name="result">défintion d'erreur à partie d'un résultat de méthode</param>
        /// <returns>Interface permettant de retourner la défintion d'une erreur</returns>
        static public IITCDefinitionError GetDefinitionError(IResult result)
        {
            if (result == null)
                throw new OxArgumentNullException("result");
            if (result.Error == null)
                throw new OxArgumentException("result not Exception");
            return new _OxDefinitionError(result);
        }


        /// <summary>
        /// Recursion follows InnerException until it is null, so a chain of n exceptions gives n
        /// nested wrappers and a null input gives null.
        /// </summary>
        private static OxWrapException WrapInnerException(Exception error)
        {
            if (error != null)
                return new OxWrapException(error, WrapInnerException(error.InnerException));
            else
                return null;
        }
        /// <summary>
        /// Encapsule une exception pour être serializable
        /// </summary>
        /// <param name="error">Exception à serializer</param>
        /// <returns>Une exception serializable</returns>
        /// <param name="includeInner">true pour indiquer de l'exception interne est aussi serializee</param>
        /// <exception cref="Ox.Sys.ModelException.OxArgumentNullException">
        /// une proprité requise n'est pas definit
        /// </exception>
        public static OxWrapException WrapExceptionToSerialize(Exception error, bool includeInner)
        {
            if (error == null)
                throw new OxArgumentNullException("error");
            // Only this path wraps the whole chain; otherwise just the outer exception is wrapped.
            if (includeInner)
                return WrapInnerException(error);
            return new OxWrapException(error);
        }
    }
}
