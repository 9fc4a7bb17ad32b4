/*
 * Converts long-operation persistence rows to and from the engine's LongOperation objects. Reading
 * builds a full LongOperation and deserializes the user account, user configuration, startup
 * parameter and config strings from DataContractSerializer XML. Writing updates a given or new row
 * in place and keeps its Outputs in step with the object's list. Separate fast paths copy only
 * status, result and times, or build a light LongOperationInfo. SerializeObject and
 * DeserializeObject are the shared XML helpers on both sides.
 */
namespace SolraDex.AlyCE.Dal.LongOperationEngine
{
    using System;
    using System.Collections.Generic;
    using System.Diagnostics;
    using System.IO;
    using System.Linq;
    using System.Reflection;
    using System.Runtime.Serialization;
    using System.Text;
    using System.Xml;
    using AlyCE.Common.Authentication;
    using AlyCE.DomainModel;
    using AlyCE.LongOperationEngine;

    internal static partial class Mapper
    {
        /// <summary>
        /// Builds the full engine object; null gives null. Parameters and Outputs must be non-null
        /// or ArgumentException is thrown.
        /// </summary>
        internal static LongOperation EntityToDTO(FW_LongOperations source)
        {
            if (source == null) return null;

            string elabType = (source.ElaborationType ?? string.Empty);
            // A null type is treated as empty, and anything over five characters is rejected:
            // "ABCDE" passes, while "ABCDEF" throws.
            if (elabType.Length > 5) 
                throw new ArgumentException(string.Format("ElaborationType '{0}' too long: MAX 5 chars allowed", elabType), "source");

            // The user account and configuration columns are read back as UserAccount and
            // UserConfiguration, so their XML must have been written for those types. A missing
            // status or result becomes enum value 0.
            var converted = new LongOperation
            {
                Id = new LongOperationId { OperationId = source.Id },
                ElaborationType = elabType,
                Description = source.Description,
                StarterUserName = source.StarterUserName,
                ExecutorUserAccount = DeserializeObject(typeof(UserAccount), source.ExecutorUserAccount) as IUserAccount,
                ExecutorUserConfig = DeserializeObject(typeof(UserConfiguration), source.ExecutorUserConfig) as IUserConfiguration,
                BizName = source.BizName,
                RequestDateTime = source.RequestDateTime,
                IsReserved = source.IsReserved,
                ExecutingStatus = (ExecutingStatus)(source.ExecutingStatus.HasValue ? source.ExecutingStatus.Value : 0),
                OperationResult = (OperationResult)(source.OperationResult.HasValue ? source.OperationResult.Value : 0),
                StartedTime = source.StartedTime,
                EndedTime  = source.EndedTime,
                IsRunnable = source.IsRunnable,
                IsImmediate = source.IsImmediate,
                IsExclusiveExecutionRequest = source.IsExclusiveExecutionRequest,
                TreatAllWarningsAsError = source.TreatAllWarningsAsError
                
            };

            var pars = source.Parameters;
            if (pars == null) throw new ArgumentException("'Parameters' null", "source");

            // The startup parameter is rebuilt from its stored assembly and type name only when
            // serialized data is present.
            if (!string.IsNullOrWhiteSpace(pars.ParametersData))
            {
                var startupParameter = EntityToDTO(pars.AssemblyName, pars.OperationParamType, pars.ParametersData);
                converted.StartupParameter = startupParameter;
            }

            // Each non-blank config string is deserialized into its request type. A blank one,
            // such as the empty string DTOtoEntity stores for a null config, leaves the property
            // unset.
            if (!string.IsNullOrWhiteSpace(pars.OutputConfig))
            {
                var out_config = EntityToStartInfo<OutputConfigRequest>(pars.OutputConfig);
                converted.OutputConfig = out_config;
            }

            if (!string.IsNullOrWhiteSpace(pars.PrintConfig))
            {
                var p_config = EntityToStartInfo<PrintConfigRequest>(pars.PrintConfig);
                converted.PrintConfig = p_config;
            }

            if (!string.IsNullOrWhiteSpace(pars.QueryConfig))
            {
                var q_config = EntityToStartInfo<QueryConfigInfoRequest>(pars.QueryConfig);
                converted.QueryConfig = q_config;
            }

            var outputs = source.Outputs;
            if (outputs == null) throw new ArgumentException("'Outputs' null", "source");

            foreach (var output in outputs)
            {
                var outputData = EntityToDTO(output);
                converted.Outputs.Add(outputData);
            }

            return converted;
        }

        /// <summary>
        /// Copies the mapped fields into readeData when it is given, so an already loaded row is
        /// updated in place; otherwise a new row is created. A null operation gives null.
        /// ExecutorUserAccount and ExecutorUserConfig must be non-null, because their runtime types
        /// choose the serializer.
        /// </summary>
        internal static FW_LongOperations DTOtoEntity(LongOperation operation, FW_LongOperations readeData)
        {
            if (operation == null) return null;

            var converted = readeData;
            if (converted == null)
            {
                converted = new FW_LongOperations();
            }

            converted.Id = operation.Id.OperationId;
            converted.ElaborationType = operation.ElaborationType;
            converted.Description = operation.Description;
            converted.StarterUserName = operation.StarterUserName;
            converted.ExecutorUserAccount = SerializeObject(operation.ExecutorUserAccount, operation.ExecutorUserAccount.GetType());
            converted.ExecutorUserConfig = SerializeObject(operation.ExecutorUserConfig, operation.ExecutorUserConfig.GetType());
            converted.BizName = operation.BizName;
            converted.RequestDateTime = operation.RequestDateTime;
            converted.IsReserved = operation.IsReserved;
            converted.ExecutingStatus = (int) operation.ExecutingStatus;
            converted.OperationResult = (int) operation.OperationResult;
            converted.StartedTime = operation.StartedTime;
            converted.EndedTime  = operation.EndedTime;
            converted.IsRunnable = operation.IsRunnable;
            converted.IsImmediate = operation.IsImmediate;
            converted.IsExclusiveExecutionRequest = operation.IsExclusiveExecutionRequest;
            converted.TreatAllWarningsAsError = operation.TreatAllWarningsAsError;
            
            // Parameters is created on first write, so the config strings below always have a row
            // to go into.
            if (converted.Parameters == null) converted.Parameters  = new FW_LongOperationParameters();

            // A null config is stored as an empty string, which EntityToDTO reads back as unset.
            converted.Parameters.OutputConfig = DTOtoEntity(operation.OutputConfig);
            converted.Parameters.PrintConfig = DTOtoEntity(operation.PrintConfig);
            converted.Parameters.QueryConfig  = DTOtoEntity(operation.QueryConfig);
            // A null StartupParameter leaves the stored type, assembly and data as they were.
            DTOtoEntity(converted.Parameters, operation.StartupParameter);

            // Upserts outputs by OutputId: a match is overwritten, otherwise a new row bound to
            // this operation is added. A duplicate id finds the row just created for its first
            // occurrence, so the later entry wins.
            foreach (var operationOutput in operation.Outputs)
            {
                var outputToAdd = converted.Outputs.FirstOrDefault(t => t.OutputId.Equals(operationOutput.OutputId));
                if (outputToAdd == null)
                {
                    outputToAdd = new FW_LongOperationOutputs();
                    outputToAdd.LongOperationId = converted.Id;
                    converted.Outputs.Add(outputToAdd);
                }

                DTOtoEntity(outputToAdd, operationOutput);    
            }

            // cerco eventuali outputs di converted ma non in operation e li tolgo
            var toClean = new List<FW_LongOperationOutputs>();
            // Removals are collected first, because removing from the collection while enumerating
            // it would throw. Example: stored {A,B} and operation {B,C} give B updated, C added
            // and A removed, leaving {B,C}.
            foreach (var savedData in converted.Outputs)
            {
                var findIt = operation.Outputs.FirstOrDefault(t => t.OutputId.Equals(savedData.OutputId));
                if (findIt == null)
                {
                    toClean.Add(savedData);
                }
            }

            foreach (var fW_Output in toClean)
            {
               converted.Outputs.Remove(fW_Output);
            }

            return converted;
        }

        private static LongOperationOutput EntityToDTO(FW_LongOperationOutputs output)
        {
            return new LongOperationOutput
                       {
                           IsRelativePath = output.IsRelativePath,
                            OutputId = output.OutputId,
                            OutputPath = output.OutputPath,
                            OutputType = output.OutputType,
                       };
        }

        /// <summary>
        /// A null DTO leaves the row untouched. OutputId is copied too, which lets a freshly added
        /// row be matched by later duplicates.
        /// </summary>
        private static void DTOtoEntity(FW_LongOperationOutputs outputToAdd, LongOperationOutput operationOutput)
        {
            if (operationOutput == null) return;

            outputToAdd.IsRelativePath = operationOutput.IsRelativePath;
            outputToAdd.OutputId = operationOutput.OutputId;
            outputToAdd.OutputPath = operationOutput.OutputPath;
            outputToAdd.OutputType = operationOutput.OutputType;
        }

        /// <summary>
        /// Child goes through the full EntityToDTO, so a child row needs non-null Parameters and
        /// Outputs, and a null Child maps to null.
        /// </summary>
        private static LongOperationChild EntityToDTO(FW_LongOperationChild child)
        {
            return new LongOperationChild
                       {
                           Child = EntityToDTO(child.Child),
                           OrderIndex = child.OrderIndex,
                       };
        }

        /// <summary>
        /// The existing child row is passed as readeData, so an attached child is updated in place
        /// rather than replaced. A null DTO changes nothing.
        /// </summary>
        private static void DTOtoEntity(FW_LongOperationChild childToAdd, LongOperationChild operationChild)
        {
            if (operationChild == null) return;

            childToAdd.Child = DTOtoEntity(operationChild.Child, childToAdd.Child);
            childToAdd.OrderIndex = operationChild.OrderIndex;
        }

        /// <summary>
        /// Loads the assembly by its stored simple name, resolves the stored type name in it, then
        /// deserializes. A result that is not a BaseEntity becomes null.
        /// </summary>
        private static BaseEntity EntityToDTO(string asssemblyName, string paramType, string serializedData)
        {
            var assembly = Assembly.Load(asssemblyName);
            return DeserializeObject(assembly.GetType(paramType),serializedData) as BaseEntity;
        }

        /// <summary>
        /// Null gives an empty string rather than null; otherwise the object is serialized as XML
        /// using its runtime type.
        /// </summary>
        private static string DTOtoEntity(BaseStartInfo operationParameter)
        {
            if (operationParameter == null) return "";
            return SerializeObject(operationParameter, operationParameter.GetType());
        }

        /// <summary>
        /// Stores what EntityToDTO needs to rebuild the object: the type's full name, the
        /// assembly's simple name and the XML. Example: type Ns.Params in assembly Lib is stored as
        /// "Ns.Params" and "Lib".
        /// </summary>
        private static void DTOtoEntity(FW_LongOperationParameters parameterToAdd, BaseEntity operationParameter)
        {
            if (operationParameter == null) return;

            parameterToAdd.OperationParamType = operationParameter.GetType().ToString();
            parameterToAdd.AssemblyName = operationParameter.GetType().Assembly.GetName().Name;
            parameterToAdd.ParametersData = SerializeObject(operationParameter, operationParameter.GetType());
        }

        public static string SerializeObject(object sourceEntityData, Type sourceType)
        {
            var serializer = new DataContractSerializer(sourceType);
            var sb = new StringBuilder();
            using (TextWriter textWriter = new StringWriter(sb))
            using (var xmlWriter = new XmlTextWriter(textWriter))
            {

                serializer.WriteObject(xmlWriter, sourceEntityData);
                // Flush pushes any buffered XML into the StringBuilder before the writers are
                // disposed.
                xmlWriter.Flush();
            }
            return sb.ToString();
        }


        /// <summary>
        /// Reads DataContractSerializer XML as sourceType with DTD processing prohibited and no
        /// resolver. A document containing a DTD raises XmlException, and no external resource is
        /// fetched.
        /// </summary>
        public static object DeserializeObject(Type sourceType, string serializedXml)
        {
            var serializer = new DataContractSerializer(sourceType);

            var destEntityData = serializer.ReadObject(new XmlTextReader(new StringReader(serializedXml)) { DtdProcessing = DtdProcessing.Prohibit, XmlResolver = null });
            // Checks the exact runtime type only in debug builds.
            Debug.Assert(destEntityData.GetType() == sourceType);
            return destEntityData;
        }

        /// <summary>
        /// Writes only status, result and times, leaving all other columns alone. A null time never
        /// clears a stored one: with StartedTime set and EndedTime null, only StartedTime changes.
        /// </summary>
        internal static void FastStatusDTOtoEntity(LongOperation operation, FW_LongOperations data)
        {
            if (operation.StartedTime.HasValue)
            {
                data.StartedTime = operation.StartedTime;
            }
            if (operation.EndedTime.HasValue)
            {
                data.EndedTime = operation.EndedTime;
            }
            data.ExecutingStatus = (int)operation.ExecutingStatus;
            data.OperationResult = (int)operation.OperationResult;
        }

        /// <summary>
        /// Refreshes status and result on the engine object from the row. The integers are
        /// converted without checking that they name a defined enum member.
        /// </summary>
        internal static void FastStatusEntityToDTO(LongOperation operation, FW_LongOperations data)
        {
            operation.ExecutingStatus = (ExecutingStatus)Enum.ToObject(typeof(ExecutingStatus), data.ExecutingStatus);
            operation.OperationResult = (OperationResult)Enum.ToObject(typeof(OperationResult), data.OperationResult);
        }

        internal static ExecutingStatus GetStatusEntityToDTO(FW_LongOperations data)
        {
            return (ExecutingStatus) Enum.ToObject(typeof (ExecutingStatus), data.ExecutingStatus);
        }

        /// <summary>
        /// Builds the light LongOperationInfo without reading parameters, outputs or serialized
        /// user data, and without checking ElaborationType's length. TreatAllWarningsAsError is not
        /// copied.
        /// </summary>
        internal static LongOperationInfo EntityToSmallDTO(FW_LongOperations source)
        {
            if (source == null) return null;

            var converted = new LongOperationInfo
            {
                Id = source.Id,
                ElaborationType = source.ElaborationType,
                Description = source.Description,
                StarterUserName = source.StarterUserName,
                BizName = source.BizName,
                RequestDateTime = source.RequestDateTime,
                IsReserved = source.IsReserved,
                ExecutingStatus = (ExecutingStatus)Enum.ToObject(typeof(ExecutingStatus), source.ExecutingStatus), 
                OperationResult = (OperationResult)Enum.ToObject(typeof(OperationResult), source.OperationResult),
                StartedTime = source.StartedTime,
                EndedTime = source.EndedTime,
                IsRunnable = source.IsRunnable,
                IsImmediate = source.IsImmediate,
                IsExclusiveExecutionRequest = source.IsExclusiveExecutionRequest
            };
            return converted;
        }

    }
}
