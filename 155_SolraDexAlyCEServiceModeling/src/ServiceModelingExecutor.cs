/*
 * Builds a T-SQL script, returned as one string, that registers a DTO and its metadata rows.
 * Execute appends to one StringBuilder in fixed order: the DTO definition, an element per included
 * property, manager and controller rows when a generation type is chosen, then a row per included
 * relation. Each block is wrapped in IF NOT EXISTS on its key columns, so rerunning the script
 * inserts nothing already present.
 */
using System;
using System.Collections.ObjectModel;
using System.Text;
using SolraDex.AlyCE.ServiceModeling.Base;

namespace SolraDex.AlyCE.ServiceModeling
{
    using MetaData.Descriptors;

    /// <summary>
    /// Its integer value is written as both ManagerType and ControllerType: Base is 1 and Search is
    /// 2, while NoGenerate skips those rows.
    /// </summary>
    public enum ContollerManagerGenerationType
    {
        NoGenerate,
        Base,
        Search
    }

    public class ServiceModelingExecutor
    {
        /// <summary>
        /// Static, so assigning it changes the sink for every instance; defaults to console output.
        /// </summary>
        public static Action<string> Logger=Console.WriteLine;
        /// <summary>
        /// Each generator begins with AppendLine, so the result starts with a line break and blocks
        /// are separated by newlines.
        /// </summary>
        public string Execute(string dtoName, string entityName, ContollerManagerGenerationType generationType, ObservableCollection<IDTOPropertyToGenerate> properties, ObservableCollection<IDTORelationToGenerate> relations)
        {

            var sb = new StringBuilder();
            this.GenerateDTODefinitionSql(dtoName, entityName, sb);

            foreach (var prop in properties)
            {
                this.GenerateDTOPropertySql(dtoName, entityName, sb, prop);
            }
            if (generationType != ContollerManagerGenerationType.NoGenerate)
            {
                GenerateControllerAndManagerSql(dtoName, entityName, sb, generationType);
            }
            foreach (var relation in relations)
            {
                this.GenerateDTORelationSql(dtoName, sb,  relation);
            }
            return sb.ToString();
        }

        /// <summary>
        /// Doubles single quotes so values fit in quoted literals, e.g. O'Brien becomes O''Brien;
        /// null stays null, which AppendFormat renders as empty text.
        /// </summary>
        private static string EscapeSql(string value)
        {
            return value == null ? null : value.Replace("'", "''");
        }

        private void GenerateDTORelationSql(string dtoName, StringBuilder sb, IDTORelationToGenerate relation)
        {
            if (!relation.IncludeInDTO)
                return;

            sb.AppendLine();
            // The related DTO name is the entity name plus DTO, e.g. Order gives OrderDTO; two
            // names ending in CO map to fixed names instead.
            string relatedDtoName = relation.RelatedEntityName + "DTO";
            if (string.Equals("AttributiEstesiValoriCO", relation.RelatedEntityName))
                relatedDtoName = "AttributiEstesiValoriDTO";
            else if(string.Equals("StatoAttualeCO", relation.RelatedEntityName))
                relatedDtoName = "StatoAttualeDTO";
            // The DTO navigation name falls back to the entity's when null or empty; IsExternal is
            // written as 1 or 0.
            sb.AppendFormat("IF NOT EXISTS (SELECT TOP 1 1 FROM FW_DTO_RELATION WHERE PrincipalDTOName = '{0}' AND RelatedDTOName = '{1}' AND DTOPrincipalNavigationPropertyName = '{2}') \r\nBEGIN \r\n\tINSERT FW_DTO_RELATION (PrincipalDTOName, RelatedDTOName, DTOPrincipalNavigationPropertyName, EntityPrincipalNavigationPropertyName, IsExternal, IsRemoved)\r\n\tVALUES ('{0}', '{1}', '{2}','{3}',{4},0) \r\nEND", EscapeSql(dtoName), EscapeSql(relatedDtoName), EscapeSql(string.IsNullOrEmpty(relation.DTOPrincipalNavigationPropertyName) ? relation.EntityPrincipalNavigationPropertyName : relation.DTOPrincipalNavigationPropertyName), EscapeSql(relation.EntityPrincipalNavigationPropertyName), relation.IsExternal ? "1" : "0");
        }

        private static void GenerateControllerAndManagerSql(string dtoName, string entityName, StringBuilder sb, ContollerManagerGenerationType generationType)
        {
            // Execute already skips NoGenerate; this guard throws if the method is reached with it
            // anyway.
            if (generationType == ContollerManagerGenerationType.NoGenerate)
            {
                string message = string.Format("Excpected not type '{0}", generationType);
                throw new InvalidOperationException(message);
            }
            int managerType =(int) generationType;
            sb.AppendLine();
            // Replace changes every DTO occurrence, e.g. OrderDTO gives OrderManager here and
            // OrderController below.
            var managerName = dtoName.Replace("DTO", "Manager");
            sb.AppendFormat("IF NOT EXISTS (SELECT TOP 1 1 FROM FW_META_MANAGER WHERE ManagerName = '{0}') \r\nBEGIN \r\n\tINSERT FW_META_MANAGER (ManagerName, ManagerType, DTOName, IsRemoved)\r\n\tVALUES ('{0}', {1}, '{2}',0) \r\nEND", EscapeSql(managerName), managerType, EscapeSql(dtoName));

            var controllerName = dtoName.Replace("DTO", "Controller");
            // Only the business descriptor's ComponentName is used, for the controller row.
            var desc = DescriptorProvider.Instance.FindDescriptorsFromEntityName(entityName);
            sb.AppendLine();
            sb.AppendFormat("IF NOT EXISTS (SELECT TOP 1 1 FROM FW_META_CONTROLLER WHERE ControllerName = '{0}') \r\nBEGIN \r\n\tINSERT FW_META_CONTROLLER (ControllerName, ControllerType, ComponentName, ManagerName, IsRemoved)\r\n\tVALUES ('{0}', {1}, '{2}', '{3}',0) \r\nEND", EscapeSql(controllerName), managerType, EscapeSql(desc.BizDescriptor.ComponentName), EscapeSql(managerName));
        }

        private void GenerateDTODefinitionSql(string dtoName, string entityName, StringBuilder sb)
        {
            sb.AppendLine();
            // Checked on DTOName alone, so an existing definition keeps its EntityName; DTOType is
            // always written as 1.
            sb.AppendFormat("IF NOT EXISTS (SELECT TOP 1 1 FROM FW_DTO_DEFINITION WHERE DTOName = '{0}') \r\nBEGIN \r\n\tINSERT FW_DTO_DEFINITION (DTOName, DTOType, EntityName, IsRemoved)\r\n\tVALUES ('{0}', 1,'{1}',0) \r\nEND", EscapeSql(dtoName), EscapeSql(entityName));
        }

        private void GenerateDTOPropertySql(string dtoName, string entityName, StringBuilder sb, IDTOPropertyToGenerate property)
        {
            if (!property.IncludeInDTO)
                return;

            sb.AppendLine();
            // Keyed on DTOName and the DTO property name, which falls back to EntityPropertyName
            // when null or empty.
            sb.AppendFormat("IF NOT EXISTS (SELECT TOP 1 1 FROM FW_DTO_ELEMENT WHERE DTOName = '{0}' AND PropertyName = '{1}') \r\nBEGIN \r\n\tINSERT FW_DTO_ELEMENT (DTOName, PropertyName, EntityName, EntityPropertyName, IsRemoved)\r\n\tVALUES ('{0}', '{1}', '{2}','{3}',0) \r\nEND", EscapeSql(dtoName), EscapeSql(string.IsNullOrEmpty(property.DTOPropertyName) ? property.EntityPropertyName : property.DTOPropertyName), EscapeSql(entityName), EscapeSql(property.EntityPropertyName));
        }
    }
}
