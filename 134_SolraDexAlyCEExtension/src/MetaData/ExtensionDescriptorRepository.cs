/*
 * Reads, inserts and deletes extension registrations kept in FW_ExtensionDetails, joined to
 * FW_ExtensibleKnownInterfaces. Each method wraps its own connection from ServerSession.Current.
 * Both find methods select the same twelve columns and map them through MapItem, so the column
 * positions must stay aligned with it. They drop rows flagged IsRemoved on either table and sort
 * by Priority from highest to lowest. RegisterExtension checks the extension type, resolves its
 * known interface by name, builds a descriptor with a new Guid and passes it to PublishExtension
 * for the INSERT. DeleteExtension removes the row itself and does not set IsRemoved.
 */
namespace SolraDex.AlyCE.Extension.MetaData
{
    using System;
    using System.Collections.Generic;
    using System.Data;
    using System.Linq;
    using Common;
    using Common.Authentication;
    using Common.Diagnostics;
    using Shared.Diagnostics;

    internal static class ExtensionDescriptorRepository
    {
        /// <summary>
        /// Shared by all methods, but only the two find methods log, and only at error level.
        /// </summary>
        private static readonly ILogManager Logger = CommonLogManager.FrameworkInstance;

        /// <summary>
        /// Matches rows whose TargetType and ExtendedInterfaceFullName equal the ToString() forms
        /// of the two types, which is the same form RegisterExtension stores. The result is a fully
        /// read List, so the connection is already released when the caller enumerates it.
        /// </summary>
        internal static IEnumerable<ExtensionDescriptor> FindRegisteredExtensions(
            Type extendedInterface,
            Type targetType)
        {
            if (extendedInterface == null) throw new ArgumentNullException("extendedInterface");
            if (targetType == null) throw new ArgumentNullException("targetType");

            try
            {
                // The wrapper is disposed when the block exits, including when the mismatch check
                // below throws.
                using (var wrapper = ServerSession.Current.ConnectionProvider.Wrap())
                {
                    var command = wrapper.Connection.CreateCommand();
                    command.CommandText = @"
SELECT
	ed.[Id]
   ,ed.[ExtendedInterfaceFullName]
   ,ed.[TargetType]
   ,ed.[AssemblyName]
   ,ed.[FullClassName]
   ,ed.[ExtensibleKnownInterfaceId]
   ,ed.[Priority]
   ,ed.[IsRemoved]
   ,eki.[Id]
   ,eki.[ObjectTypeId]
   ,eki.[InterfaceFullName]
   ,eki.[TargetGroupCode]
FROM [FW_ExtensionDetails] ed
INNER JOIN [FW_ExtensibleKnownInterfaces] eki
    ON eki.[Id] = ed.[ExtensibleKnownInterfaceId]
    AND eki.[IsRemoved] = 0
WHERE ed.[TargetType] = @TargetType
AND ed.[ExtendedInterfaceFullName] = @ExtendedInterfaceFullName
AND ed.[IsRemoved] = 0
ORDER BY ed.[Priority] DESC
;
";
                    var p1 = command.CreateParameter();
                    p1.ParameterName = "TargetType";
                    // For a generic type, ToString() includes the type arguments, so IX<A> and
                    // IX<B> are stored and matched as different targets.
                    p1.Value = targetType.ToString();
                    command.Parameters.Add(p1);

                    var p2FullName = extendedInterface.ToString();
                    var p2 = command.CreateParameter();
                    p2.ParameterName = "ExtendedInterfaceFullName";
                    p2.Value = p2FullName;
                    command.Parameters.Add(p2);

                    IList<ExtensionDescriptor> extensions = new List<ExtensionDescriptor>();

                    using (var reader = command.ExecuteReader())
                    {
                        while (reader.Read())
                        {
                            var extension = MapItem(reader);

                            var fullName = extension.ExtendedInterfaceFullName;
                            // string.Equals is ordinal and case-sensitive. A row that the database
                            // matched under a looser comparison, such as one ignoring case, makes
                            // the whole call throw instead of being silently returned.
                            if (!string.Equals(fullName, p2FullName))
                            {
                                string s = string.Format("Expected: '{0}' but was '{1}'", p2FullName, fullName);

                                if (Logger.IsErrorEnabled())
                                {
                                    Logger.Error(s);
                                }

                                throw new InvalidOperationException(s);
                            }

                            extensions.Add(extension);
                        }
                    }

                    // Rows come back in the ORDER BY order, highest Priority first.
                    return extensions;
                }
            }
            catch (Exception ex)
            {
                if (Logger.IsErrorEnabled())
                {
                    Logger.Error("ExtensionDescriptorRepository.FindRegisteredExtensions failure");
                    Logger.Error(ex);
                }

                // A bare throw rethrows the original exception with its stack trace; the logging
                // only adds to it.
                throw;
            }
        }

        /// <summary>
        /// Finds the registered extensions by id.
        /// </summary>
        /// <param name="extensionsId">The extensions id.</param>
        /// <returns></returns>
        internal static IEnumerable<ExtensionDescriptor> FindRegisteredExtensionsById(
            IEnumerable<Guid> extensionsId)
        {
            // A null or empty id list returns an empty array without opening a connection or
            // building an IN () clause with nothing in it.
            if (extensionsId == null) return new ExtensionDescriptor[0];

            // Reuses the array when one is passed, and otherwise enumerates the sequence only
            // once, so the names and values below come from the same snapshot.
            var requestedId = extensionsId as Guid[] ?? extensionsId.ToArray();
            if (requestedId.Length == 0) return new ExtensionDescriptor[0];

            try
            {
                using (var wrapper = ServerSession.Current.ConnectionProvider.Wrap())
                {
                    var command = wrapper.Connection.CreateCommand();
                    // Builds one placeholder per id: for three ids this gives "@P0,@P1,@P2" inside
                    // IN (...).
                    var paramNames = Enumerable.Range(0, requestedId.Length).Select(i => string.Format("@P{0}", i)).ToArray();
                    command.CommandText = string.Format(@"
SELECT
	ed.[Id]
   ,ed.[ExtendedInterfaceFullName]
   ,ed.[TargetType]
   ,ed.[AssemblyName]
   ,ed.[FullClassName]
   ,ed.[ExtensibleKnownInterfaceId]
   ,ed.[Priority]
   ,ed.[IsRemoved]
   ,eki.[Id]
   ,eki.[ObjectTypeId]
   ,eki.[InterfaceFullName]
   ,eki.[TargetGroupCode]
FROM [FW_ExtensionDetails] ed
INNER JOIN [FW_ExtensibleKnownInterfaces] eki
    ON eki.[Id] = ed.[ExtensibleKnownInterfaceId]
    AND eki.[IsRemoved] = 0
WHERE ed.[Id] IN ({0})
AND ed.[IsRemoved] = 0
ORDER BY ed.[Priority] DESC
;
", string.Join(",", paramNames));

                    // Parameter i is bound to requestedId[i], so names and values stay paired by
                    // index. A repeated id becomes two parameters, but IN still returns the
                    // matching row once.
                    for (int i = 0; i < paramNames.Length; i++)
                    {
                        var paramName = paramNames[i];
                        var p1 = command.CreateParameter();
                        p1.ParameterName = paramName;
                        p1.Value = requestedId[i];
                        command.Parameters.Add(p1);
                    }

                    IList<ExtensionDescriptor> extensions = new List<ExtensionDescriptor>();

                    using (var reader = command.ExecuteReader())
                    {
                        while (reader.Read())
                        {
                            var extension = MapItem(reader);
                            extensions.Add(extension);
                        }
                    }

                    return extensions;
                }
            }
            catch (Exception ex)
            {
                if (Logger.IsErrorEnabled())
                {
                    Logger.Error("ExtensionDescriptorRepository.FindRegisteredExtensions failure");
                    Logger.Error(ex);
                }

                throw;
            }
        }

        /// <summary>
        /// Columns 0 to 7 are the FW_ExtensionDetails fields and columns 8 to 11 are the
        /// FW_ExtensibleKnownInterfaces fields. Column 5 is not read because the join makes it
        /// equal to column 8. A NULL in any column that is read makes its typed getter throw.
        /// </summary>
        private static ExtensionDescriptor MapItem(IDataRecord reader)
        {
            if (reader == null) throw new ArgumentNullException("reader");

            var extensibleKnownInterfaceId = reader.GetGuid(8);
            var extensibleObjectTypeInt = reader.GetInt32(9);
            // Enum.ToObject does not check the value, so a stored 5 or 6 gives an ExtensibleType
            // with no name instead of an error.
            var extensibleObjectType = (ExtensibleType)Enum.ToObject(typeof(ExtensibleType), extensibleObjectTypeInt);
            var extensibleInterfaceFullName = reader.GetString(10);
            var extensibleTargetGroupCode = reader.GetString(11);
            var extensibleKnownInterface = new ExtensibleKnownInterfaces
            {
                Id = extensibleKnownInterfaceId,
                ExtensibleObjectType = extensibleObjectType,
                InterfaceFullName = extensibleInterfaceFullName,
                TargetGroupCode = extensibleTargetGroupCode,
            };

            var id = reader.GetGuid(0);
            var extendedInterfaceFullName = reader.GetString(1);
            var targetType = reader.GetString(2);
            var assemblyName = reader.GetString(3);
            var fullClassName = reader.GetString(4);
            // The typed getters do not convert between types, so Priority must be a 16-bit column
            // and ObjectTypeId a 32-bit one.
            var priority = reader.GetInt16(6);
            var isRemoved = reader.GetBoolean(7);
            return new ExtensionDescriptor
            {
                Id = id,
                ExtendedInterfaceFullName = extendedInterfaceFullName,
                TargetType = targetType,
                ActivationInfo = new ActivationInfo(fullClassName, assemblyName),
                ExtensibleKnownInterface = extensibleKnownInterface,
                Priority = priority,
                IsRemoved = isRemoved
            };
        }

        /// <summary>
        /// Stores a registration saying that extensionType extends extendedType through
        /// TExtensionInterface. The interface must already be listed in
        /// FW_ExtensibleKnownInterfaces, or the call throws before anything is inserted.
        /// </summary>
        internal static void RegisterExtension<TExtensionInterface>(Type extendedType, Type extensionType)
            where TExtensionInterface : IPluginExtension
        {
            if (extendedType == null) throw new ArgumentNullException("extendedType");
            if (extensionType == null) throw new ArgumentNullException("extensionType");

            var knownInterface = typeof(TExtensionInterface);

            // The extension class must implement or inherit TExtensionInterface; a closed generic
            // interface has to match exactly.
            if (!knownInterface.IsAssignableFrom(extensionType))
            {
                throw new ArgumentException(
                    string.Format(
                        "Invalid type: {0}: not assignable to {1}",
                        extensionType.Name,
                        knownInterface.Name),
                    "extensionType");
            }

            // The catalog lists generic interfaces by their open definition. For IX<A> the lookup
            // uses "NS.IX`1", while the stored ExtendedInterfaceFullName below keeps the
            // ToString() form "NS.IX`1[NS.A]".
            var extensibleKnownInterfaceFullName = knownInterface.IsGenericType
                ? knownInterface.GetGenericTypeDefinition().FullName
                : knownInterface.FullName;

            var extensibleKnownInterface = FindExtensibleKnownInterface(extensibleKnownInterfaceFullName);
            if (extensibleKnownInterface == null)
            {
                throw new InvalidOperationException(
                    string.Format(
                        "ExtensionInterface '{0}' not found in ExtensionCatalog",
                        extensibleKnownInterfaceFullName));
            }

            // Priority is not assigned here, so the row gets the descriptor's default Priority.
            var extension = new ExtensionDescriptor
            {
                Id = System.Guid.NewGuid(),
                ActivationInfo = new ActivationInfo(extensionType),
                TargetType = extendedType.ToString(),
                ExtensibleKnownInterface = extensibleKnownInterface,
                ExtendedInterfaceFullName = knownInterface.ToString(),
                IsRemoved = false
            };

            // The insert runs on its own wrapped connection, separate from the one used for the
            // lookup above.
            PublishExtension(extension);
        }

        /// <summary>
        /// Returns the first row whose InterfaceFullName matches, or null when there is none. Rows
        /// are matched by name only; IsRemoved is not consulted, and with no ORDER BY the database
        /// decides which of several matching rows comes first.
        /// </summary>
        private static ExtensibleKnownInterfaces FindExtensibleKnownInterface(string extensibleKnownInterfaceFullName)
        {
            if (string.IsNullOrEmpty(extensibleKnownInterfaceFullName))
            {
                // An empty name is rejected here too, with the same exception as null.
                throw new ArgumentNullException("extensibleKnownInterfaceFullName");
            }

            using (var connection = ServerSession.Current.ConnectionProvider.Wrap())
            {
                var command = connection.Connection.CreateCommand();
                command.CommandText = @"
SELECT
    [Id]
   ,[ObjectTypeId]
   ,[InterfaceFullName]
   ,[TargetGroupCode]
FROM [FW_ExtensibleKnownInterfaces]
WHERE [InterfaceFullName] = @InterfaceFullName
;
";
                var p1 = command.CreateParameter();
                p1.ParameterName = "InterfaceFullName";
                p1.Value = extensibleKnownInterfaceFullName;
                command.Parameters.Add(p1);

                using (var reader = command.ExecuteReader())
                {
                    // Returns on the first row read, so this loop runs at most once.
                    while (reader.Read())
                    {
                        var id = reader.GetGuid(0);
                        var objectTypeInt = reader.GetInt32(1);
                        var objectType = (ExtensibleType)Enum.ToObject(typeof(ExtensibleType), objectTypeInt);
                        var interfaceFullName = reader.GetString(2);
                        var targetGroupCode = reader.GetString(3);

                        return new ExtensibleKnownInterfaces
                        {
                            Id = id,
                            ExtensibleObjectType = objectType,
                            InterfaceFullName = interfaceFullName,
                            TargetGroupCode = targetGroupCode
                        };
                    }
                }

                return null;
            }
        }

        /// <summary>
        /// Writes every descriptor field as one row. ActivationInfo and ExtensibleKnownInterface
        /// must not be null; RegisterExtension always sets both.
        /// </summary>
        private static void PublishExtension(ExtensionDescriptor extension)
        {
            using (var connection = ServerSession.Current.ConnectionProvider.Wrap())
            {
                var command = connection.Connection.CreateCommand();
                command.CommandText = @"
INSERT INTO [FW_ExtensionDetails]
(
    [Id]
   ,[ExtendedInterfaceFullName]
   ,[TargetType]
   ,[AssemblyName]
   ,[FullClassName]
   ,[ExtensibleKnownInterfaceId]
   ,[Priority]
   ,[IsRemoved]
)
VALUES
(
    @ExtensionId
   ,@ExtendedInterfaceFullName
   ,@TargetType
   ,@AssemblyName
   ,@FullClassName
   ,@ExtensibleKnownInterfaceId
   ,@Priority
   ,@IsRemoved
)
;
";
                var p1 = command.CreateParameter();
                p1.ParameterName = "ExtensionId";
                p1.Value = extension.Id;
                command.Parameters.Add(p1);

                var p2 = command.CreateParameter();
                p2.ParameterName = "ExtendedInterfaceFullName";
                p2.Value = extension.ExtendedInterfaceFullName;
                command.Parameters.Add(p2);

                var p3 = command.CreateParameter();
                p3.ParameterName = "TargetType";
                p3.Value = extension.TargetType;
                command.Parameters.Add(p3);

                var p4 = command.CreateParameter();
                p4.ParameterName = "AssemblyName";
                p4.Value = extension.ActivationInfo.AssemblyName;
                command.Parameters.Add(p4);

                var p5 = command.CreateParameter();
                p5.ParameterName = "FullClassName";
                p5.Value = extension.ActivationInfo.FullClassName;
                command.Parameters.Add(p5);

                var p6 = command.CreateParameter();
                p6.ParameterName = "ExtensibleKnownInterfaceId";
                p6.Value = extension.ExtensibleKnownInterface.Id;
                command.Parameters.Add(p6);

                var p7 = command.CreateParameter();
                p7.ParameterName = "Priority";
                p7.Value = extension.Priority;
                command.Parameters.Add(p7);

                var p8 = command.CreateParameter();
                p8.ParameterName = "IsRemoved";
                p8.Value = extension.IsRemoved;
                command.Parameters.Add(p8);

                // The row count that ExecuteNonQuery returns is ignored.
                command.ExecuteNonQuery();
            }
        }

        /// <summary>
        /// Deletes the row permanently instead of flagging IsRemoved. An unknown id deletes nothing
        /// and raises no error, because the affected-row count is ignored.
        /// </summary>
        internal static void DeleteExtension(Guid extensionId)
        {
            using (var connection = ServerSession.Current.ConnectionProvider.Wrap())
            {
                var command = connection.Connection.CreateCommand();
                command.CommandText = @"
DELETE FROM [FW_ExtensionDetails]
WHERE [Id] = @ExtensionId
;";
                var p1 = command.CreateParameter();
                p1.ParameterName = "ExtensionId";
                p1.Value = extensionId;
                command.Parameters.Add(p1);

                command.ExecuteNonQuery();
            }
        }
    }
}
