using System;
using System.Collections.Generic;
using Ox.Sys.ModelException;
using Ox.Sys.JalsaLio.Contracts;
using System.Diagnostics.CodeAnalysis;

namespace Ox.Sys.JalsaLio.Helpers
{
    /// <summary>
    /// Helper de gestion des services d'entités
    /// </summary>
    [SuppressMessage("Microsoft.StyleCop.CSharp.ReadabilityRules", "SA1636:FileHeaderCopyrightTextMustMatch", Justification = "Reviewed. Suppression is OK here.")]
    public static class ResultServiceHelper
    {
        /// <summary>
        /// Built once by the static constructor; NewResultMaintenance builds a new instance per
        /// call.
        /// </summary>
        private static IResult _ResultMaintenance;

        static ResultServiceHelper()
        {
            _ResultMaintenance = init();
        }

        /// <summary>
        /// Construction de résultat de maintenance
        /// </summary>
        private static IResult init()
        {
            return new ResultService(600, Ressources.SR.MaintenanceResultMessage);
        }

        /// <summary>
        /// Indique si le resultat correspond au filtre.
        /// </summary>
        public static bool IsGetResult(IResult result, BindingFlagsResult bindingFlags)
        {
            // Error is checked through IsError rather than status 500, so a result flagged as an
            // error with some other code still passes an Error filter.
            if (result.IsError && (bindingFlags & BindingFlagsResult.Error) == BindingFlagsResult.Error)
            {
                return true;
            }

            if (result.StatusCode == 200 && (bindingFlags & BindingFlagsResult.OK) == BindingFlagsResult.OK)
            {
                return true;
            }

            if (result.StatusCode == 300 && (bindingFlags & BindingFlagsResult.Warning) == BindingFlagsResult.Warning)
            {
                return true;
            }

            // Other matches any code outside 200, 300 and 500, so 600 (maintenance) and sub-codes
            // such as 1001 only pass with the Other flag.
            if (
                result.StatusCode != 200 &&
                result.StatusCode != 300 &&
                result.StatusCode != 500 &&
                (bindingFlags & BindingFlagsResult.Other) == BindingFlagsResult.Other)
            {
                return true;
            }

            // No matching flag (including an empty flag set) filters the result out.
            return false;
        }

        /// <summary>
        /// Filtre le resultat.
        /// </summary>
        public static IResult[] FilterResultService(IEnumerable<IResult> results, BindingFlagsResult bindingFlags)
        {
            // Input order is kept and duplicates are copied as they come; results must not be
            // null, since IsGetResult reads them without a check.
            List<IResult> lst = new List<IResult>();
            foreach (IResult result in results)
            {
                if (IsGetResult(result, bindingFlags))
                {
                    lst.Add(result);
                }
            }

            return lst.ToArray();
        }

        /// <summary>
        /// Converti un statuscode en bindingFlagsResult.
        /// </summary>
        public static BindingFlagsResult StatusCodeToBindingFlagsResult(int statusCode)
        {
            // Mirrors the codes used by the New* builders: 200 OK, 300 warning, 500 error,
            // anything else Other.
            switch (statusCode)
            {
                case 200:
                    return BindingFlagsResult.OK;
                case 300:
                    return BindingFlagsResult.Warning;
                case 500:
                    return BindingFlagsResult.Error;
                default:
                    return BindingFlagsResult.Other;
            }
        }

        /// <summary>
        /// Créer une nouvelle définition de message.
        /// </summary>
        public static KeyValuePair<string, object[]> NewFormatMessage(string message, params object[] values)
        {
            // Key is the format string and Value its arguments, as consumed by
            // FormatNewResultService.
            return new KeyValuePair<string, object[]>(message, values);
        }

        /// <summary>
        /// Créer un resultat avec les formats de message spécifié et le statuscode.
        /// </summary>
        /// <param name="statusCode">Status code</param>
        /// <param name="formatMessages">Formate message des messages à ajouter</param>
        public static IResult FormatNewResultService(int statusCode, params KeyValuePair<string, object[]>[] formatMessages)
        {
            string[] messages;
            // A null or empty set of formats yields a result with the status code and no message
            // lines.
            if (Framework.Sys.Utils.CollectionUtils.IsElementArray(formatMessages))
            {
                List<string> lst = new List<string>(formatMessages.Length);
                foreach (KeyValuePair<string, object[]> value in formatMessages)
                {
                    // Each pair becomes one message line, in the order given.
                    lst.Add(Framework.Sys.Utils.STRUtils.Format(value.Key, value.Value));
                }

                messages = lst.ToArray();
            }
            else
            {
                messages = Framework.Sys.Utils.CollectionUtils.EmptyArray<string>();
            }

            return NewResultService(statusCode, messages);
        }

        /// <summary>
        /// Créer un nouveau résultat d'erreur avec les formats de message spécifié.
        /// </summary>
        public static IResult FormatNewError(params KeyValuePair<string, object[]>[] formatMessages)
        {
            return FormatNewResultService(500, formatMessages);
        }

        /// <summary>
        /// Créer un nouveau résultat d'avertissement avec les formats de message spécifié.
        /// </summary>
        public static IResult FormatNewWarning(params KeyValuePair<string, object[]>[] formatMessages)
        {
            return FormatNewResultService(300, formatMessages);
        }

        /// <summary>
        /// Créer un nouveau résultat OK avec les formats de message spécifié.
        /// </summary>
        public static IResult FormatNewResultOK(params KeyValuePair<string, object[]>[] formatMessages)
        {
            return FormatNewResultService(200, formatMessages);
        }

        /// <summary>
        /// Créer un resultat avec le format de message spécifié et le statuscode.
        /// </summary>
        /// <param name="statusCode">Status code</param>
        /// <param name="message">Formate message à ajouter</param>
        /// <param name="values">Valeurs à formater</param>
        public static IResult FormatNewResultService(int statusCode, string message, params object[] values)
        {
            // Exactly one line is appended even when values is empty.
            string formatMessage = Framework.Sys.Utils.STRUtils.Format(message, values);
            return NewResultService(statusCode, new string[] { formatMessage });
        }

        /// <summary>
        /// Créer un nouveau résultat de warning avec le format de message spécifié.
        /// </summary>
        public static IResult FormatNewWarning(string message, params object[] values)
        {
            return FormatNewResultService(300, message, values);
        }

        /// <summary>
        /// Créer un nouveau résultat d'erreur le format de message spécifié.
        /// </summary>
        public static IResult FormatNewError(string message, params object[] values)
        {
            return FormatNewResultService(500, message, values);
        }

        /// <summary>
        /// Créer un nouveau résultat OK le format de message spécifié.
        /// </summary>
        public static IResult FormatNewResultOK(string message, params object[] values)
        {
            return FormatNewResultService(200, message, values);
        }

        /// <summary>
        /// Créer un resultat avec le message spécifié et le statuscode.
        /// </summary>
        /// <param name="statusCode">Status code</param>
        /// <param name="messages">Liste des messages à ajouter</param>
        public static IResult NewResultService(int statusCode, params string[] messages)
        {
            ResultService result = new ResultService();
            result.StatusCode = statusCode;
            // One AppendLine per message, in order; messages must not be null here.
            foreach (string message in messages)
            {
                result.AppendLine(message);
            }

            return result;
        }

        /// <summary>
        /// Créer un nouveau résultat de warning avec les messages spécifié.
        /// </summary>
        public static IResult NewWarning(params string[] messages)
        {
            return NewResultService(300, messages);
        }

        /// <summary>
        /// Créer un nouveau résultat d'erreur avec les messages spécifié.
        /// </summary>
        public static IResult NewError(params string[] messages)
        {
            return NewResultService(500, messages);
        }

        /// <summary>
        /// Créer un nouveau résultat OK avec les messages spécifié.
        /// </summary>
        public static IResult NewResultOK(params string[] messages)
        {
            return NewResultService(200, messages);
        }

        /// <summary>
        /// Converti un tableau d'objet IResult en resultat unique.
        /// </summary>
        public static ResultType ArrayResultToResult<ResultType>(ResultType resultRef, params IResult[] results) where ResultType : IResult
        {
            // resultRef is both the target and the return value, so it is filled in place rather
            // than copied.
            if (resultRef == null)
            {
                throw new OxArgumentNullException("resultRef");
            }

            // Results are applied in array order, so with SetResult the later ones act on what the
            // earlier ones left; a null or empty array returns resultRef untouched.
            if (Framework.Sys.Utils.CollectionUtils.IsElementArray(results))
            {
                foreach (IResult result in results)
                {
                    resultRef.SetResult(result);
                }
            }

            return resultRef;
        }

        /// <summary>
        /// Récupére un resultat de maintenance.
        /// </summary>
        public static IResult NewResultMaintenance()
        {
            // A new instance with status 600 on each call, so callers may modify it freely.
            return init();
        }

        /// <summary>
        /// vérifie si l'objet resultat est reconnu en erreur.
        /// </summary>
        public static bool IsError(IResult result)
        {
            // A null result counts as not in error.
            return (result != null && result.IsError);
        }

        /// <summary>
        /// Créer un resultat depuis un autre resultat.
        /// </summary>
        public static IResult NewResult(IResult result)
        {
            return new ResultService(result);
        }

        /// <summary>
        /// Créer un resulat contenant des informations de data et de traitement métier.
        /// </summary>
        public static IDataResult<T> NewDataResult<T>(T data, IResult result, bool disposeData)
        {
            DataResultService<T> dataResult = new DataResultService<T>(disposeData, data);
            dataResult.SetResult(result);
            return dataResult;
        }

        /// <summary>
        /// Créer un resultat en reprenant les informations de traitement métier.
        /// </summary>
        public static IDataResult<T> NewDataResult<T>(T data, IResult result)
        {
            return new DataResultService<T>(data, result);
        }

        /// <summary>
        /// Créer un resultat en reprenant les informations de traitements métier.
        /// </summary>
        public static IDataResult<T> NewDataResultEmpty<T>(IResult result)
        {
            // Data is default(T): null for reference types, zero for value types.
            return new DataResultService<T>(default(T), result);
        }

        /// <summary>
        /// Créer un resultat avec les valeurs spécifiées.
        /// </summary>
        public static IDataResult<T> NewDataResultOk<T>(T data)
        {
            return new DataResultService<T>(data);
        }

        /// <summary>
        /// Créer un resultat avec les valeurs spécifiées.
        /// </summary>
        public static IDataResult<T> NewDataResultOk<T>(T data, bool disposeData)
        {
            return new DataResultService<T>(disposeData, data);
        }

        /// <summary>
        /// Créer un resultat OK sans data.
        /// </summary>
        public static IDataResult<T> NewDataResultEmptyOk<T>(params string[] messages)
        {
            // Sub-code 0 is used by the builders that take no specific sub-code.
            return NewDataResultEmpty<T>(200, 0, messages);
        }

        /// <summary>
        /// Créer un resultat
        /// </summary>
        public static IDataResult<T> NewDataResultEmptyError_RecordNotFound<T>(params string[] messages)
        {
            // Sub-codes 1001 to 1004 all carry status 500; note that DuplicateId is 1003 and
            // DuplicateData 1004.
            return NewDataResultEmptyError<T>(1001, messages);
        }

        /// <summary>
        /// Créer un resultat
        /// </summary>
        public static IDataResult<T> NewDataResultEmptyError_InvalidData<T>(params string[] messages)
        {
            return NewDataResultEmptyError<T>(1002, messages);
        }

        /// <summary>
        /// Créer un resultat
        /// </summary>
        public static IDataResult<T> NewDataResultEmptyError_DuplicateData<T>(params string[] messages)
        {
            return NewDataResultEmptyError<T>(1004, messages);
        }

        /// <summary>
        /// Créer un resultat
        /// </summary>
        public static IDataResult<T> NewDataResultEmptyError_DuplicateId<T>(params string[] messages)
        {
            return NewDataResultEmptyError<T>(1003, messages);
        }

        /// <summary>
        /// Créer un resultat en erreur sans data.
        /// </summary>
        public static IDataResult<T> NewDataResultEmptyError<T>(int subcode, params string[] messages)
        {
            return NewDataResultEmpty<T>(500, subcode, messages);
        }

        /// <summary>
        /// Créer un resultat en erreur sans data.
        /// </summary>
        public static IDataResult<T> NewDataResultEmptyError<T>(params string[] messages)
        {
            return NewDataResultEmpty<T>(500, 0, messages);
        }

        /// <summary>
        /// Créer un resultat en warning sans data.
        /// </summary>
        public static IDataResult<T> NewDataResultEmptyWarning<T>(params string[] messages)
        {
            return NewDataResultEmpty<T>(300, 0, messages);
        }

        /// <summary>
        /// Créer un resultat sans data avec le statut spécifié.
        /// </summary>
        public static IDataResult<T> NewDataResultEmpty<T>(int status, int subcode, params string[] messages)
        {
            // No data is passed; status and sub-code are stored as given.
            DataResultService<T> dataResult = new DataResultService<T>(status, subcode, null);
            foreach (string message in messages)
            {
                dataResult.AppendLine(message);
            }

            return dataResult;
        }

        /// <summary>
        /// Indique si le mode du status du resultat est 200 ou 300
        /// </summary>
        public static bool IsOkOrWarningMode(IResult result)
        {
            // A null result counts as OK, unlike IsWarningMode and the maintenance checks, which
            // treat null as false.
            return (result == null || result.StatusCode == 200 || result.StatusCode == 300);
        }

        /// <summary>
        /// Indique si le mode du status du resultat est  200
        /// </summary>
        public static bool IsOkMode(IResult result)
        {
            return (result == null || result.StatusCode == 200);
        }

        /// <summary>
        /// Indique si le mode du status du resultat est 300
        /// </summary>
        public static bool IsWarningMode(IResult result)
        {
            return (result != null && result.StatusCode == 300);
        }

        /// <summary>
        /// Indique si le mode du status du resultat corresspond à l'erreur ou à la maintenance du service
        /// </summary>
        public static bool IsMaintenanceOrErrorMode(IResult result)
        {
            // Maintenance is status 600, which IsGetResult only matches under the Other flag.
            return (result != null && (result.StatusCode == 600 || result.IsError));
        }

        /// <summary>
        /// Indique si le mode du status du resultat correspond à la maintenance du service
        /// </summary>
        public static bool IsMaintenanceMode(IResult result)
        {
            return (result != null && result.StatusCode == 600);
        }

        /// <summary>
        /// Retourne un resultOX en erreur.
        /// </summary>
        public static IDataResult<T> GetDataResultError<T>(Exception error)
        {
            return GetDataResultError<T>(null, error);
        }

        /// <summary>
        /// Retourne un resultOX en erreur.
        /// </summary>
        public static IDataResult<T> GetDataResultError<T>(string errorMessage, Exception error)
        {
            // Without a caller message, the text is taken from the exception itself.
            if (Framework.Sys.Utils.STRUtils.IsNullOrEmpty(errorMessage))
            {
                errorMessage = OxErrorHelper.GetMessageException(error);
            }

            return OxErrorHelper.GetDataResultError<T>(errorMessage, error);
        }
    }
}
