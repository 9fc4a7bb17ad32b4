using System;
using System.Collections.Generic;
using System.Linq;
using Dapper;
using SolraDex.AlyCE.Common.Authentication;
using SolraDex.AlyCE.Protocol;

namespace SolraDex.AlyCE.LayoutManager
{
    /// <summary>
    /// Reads the saved form layouts (the XML UI definitions of the forms) from the metadata table
    /// FW_META_FORMLAYOUT of the current session's database. Without loadXmlDef only the names are
    /// read.
    /// </summary>
    public class FormLayoutBiz
    {
        private const string SelectNames = @"
SELECT [Id], [ComponentName], [FormName], [ViewModelType]
FROM [FW_META_FORMLAYOUT]
WHERE [ComponentName] = @ComponentName";

        private const string SelectWithXml = @"
SELECT [Id], [ComponentName], [FormName], [ViewModelType], [XmlDef]
FROM [FW_META_FORMLAYOUT]
WHERE [ComponentName] = @ComponentName";

        /// <summary>
        /// The layouts of every form of the component, ordered by form name.
        /// </summary>
        public IList<FormLayout> FindByComponentName(string componentName, bool loadXmlDef)
        {
            if (string.IsNullOrEmpty(componentName))
                throw new ArgumentNullException("componentName");

            using (var wci = ServerSession.Current.ConnectionProvider.Wrap())
            {
                var sql = (loadXmlDef ? SelectWithXml : SelectNames) + " ORDER BY [FormName];";
                return wci.Connection.Query<FormLayout>(sql, new { ComponentName = componentName }).ToList();
            }
        }

        /// <summary>
        /// The layout of one form of the component, or null when none is saved.
        /// </summary>
        public FormLayout FindByComponentNameFormName(string componentName, string formName, bool loadXmlDef)
        {
            if (string.IsNullOrEmpty(componentName))
                throw new ArgumentNullException("componentName");
            if (string.IsNullOrEmpty(formName))
                throw new ArgumentNullException("formName");

            using (var wci = ServerSession.Current.ConnectionProvider.Wrap())
            {
                var sql = (loadXmlDef ? SelectWithXml : SelectNames) + " AND [FormName] = @FormName;";
                return wci.Connection.Query<FormLayout>(sql, new { ComponentName = componentName, FormName = formName }).SingleOrDefault();
            }
        }
    }
}
