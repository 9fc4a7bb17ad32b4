/*
 * Builds a property descriptor collection for an entity's extended attributes of one type. It
 * reads the attribute definition rows from CO5B_ANAGATTRIBUTI with Dapper and skips the disabled
 * ones. Each remaining row becomes a read-write property mapped to a column of CO5L_ATTRIBUTIDEN.
 * Descriptions come from the row itself for Italian culture, otherwise from
 * GetAttributiEstesiDescriptions, and domain info comes from
 * CreatePropertyDomainInfoAttributiEstesi.
 */
namespace SolraDex.AlyCE.MetaData.Descriptors
{
    using System;
    using System.Collections.Generic;
    using System.Threading;
    using System.Data.SqlClient;
    using SolraDex.AlyCE.MetaData.Auth;
    using SolraDex.AlyCE.Protocol;
    using Dapper;
    using SolraDex.AlyCE.Common.Authentication;

    public partial class DescriptorsDal : IDescriptorsDal, IDescriptorLoader, IThesaurusProvider
    {
        public IPropertyDescriptorCollection GetPropertiesAttributiEstesi(IEntityDescriptor entityDescriptor, short? extendedAttributesType)
        {
            using (var conn = ServerSession.Current.ConnectionProvider.Wrap())
            {
                const string sql = @"
SELECT 
     [CO5B_IDATTRIBUTO]
    ,[CO5B_IDGRUPPO_CO5G]
    ,[CO5B_IDTIPO_CO5A]
    ,[CO5B_CODICE]
    ,[CO5B_DESCR]
    ,[CO5B_SEQUENZA]
    ,[CO5B_INDTIPODATO]
    ,[CO5B_NUMLUNG]
    ,[CO5B_INDCODIFICA]
    ,[CO5B_INDOBBLIGATORIO]
    ,[CO5B_INDDISABILITATO]
    ,[CO5B_CAMPOTABELLA]
    ,[CO5B_IDMEDIA_CG99]
    ,[CO5B_FLGVALDITTA]
    ,[CO5B_INDTIPOLKP]
    ,[CO5B_LKPCODICE]
    ,[CO5B_LKPDESCR]
    ,[CO5B_LKPTABELLA]
    ,[CO5B_LKPQUERY]
    ,[CO5B_LKPCOLONNE]
    ,[CO5B_DCDQUERY]
    ,[CO5B_LKPTITOLO]
    ,[CO5B_LKPID]
    ,[CO5B_PREDQUERY]
FROM [CO5B_ANAGATTRIBUTI]
WHERE CO5B_IDTIPO_CO5A = @id;";

                // Calling Value throws InvalidOperationException when extendedAttributesType is
                // null, so callers must pass a type.
                var acs = extendedAttributesType.Value;
                // Each dynamic row exposes the selected columns as members named after them, which
                // the loop reads directly.
                IEnumerable<dynamic> dynaAtts = conn.Connection.Query(sql, new { id = acs });
                IPropertyDescriptorCollection properties = new PropertyDescriptorCollection();
                foreach (var att in dynaAtts)
                {
                    // Only rows whose flag equals exactly 1 are skipped; any other value keeps the
                    // attribute.
                    if (att.CO5B_INDDISABILITATO == 1)
                    {
                        continue;
                    }

                    Descriptions descriptions = null;

                    // cerco nella lingua corrente del thread
                    var l = System.Threading.Thread.CurrentThread.CurrentCulture.TwoLetterISOLanguageName;
                    // For Italian, the single CO5B_DESCR text fills all three description fields;
                    // any other language looks up translations by attribute id.
                    if (l.Equals("it"))
                    {
                        descriptions = new Descriptions()
                        {
                            InfoLine = att.CO5B_DESCR,
                            Description = att.CO5B_DESCR,
                            ShortDescription = att.CO5B_DESCR
                        };
                    }
                    else
                    {
                        descriptions = GetAttributiEstesiDescriptions(l, att.CO5B_IDATTRIBUTO);
                    }

                    string propName = att.CO5B_CODICE;              
                    // An empty char array makes TrimEnd remove trailing white space from the code.
                    propName = propName.TrimEnd(new char[] { });

                    var pd = new PropertyDescriptor()
                    {
                        EntityName = entityDescriptor.EntityName,
                        PropertyName = propName,
                        Mandatory = att.CO5B_INDOBBLIGATORIO != 0,
                        GetModifier = Modifier.ReadWrite,
                        SetModifier = Modifier.ReadWrite,
                        Descriptions = descriptions,
                        PropertyDomainInfo = CreatePropertyDomainInfoAttributiEstesi(att)
                    };

                    // A non-zero coding flag ties the property to a value range named by the
                    // prefix plus the attribute id, e.g. id 42 yields the prefix followed by "42".
                    if (att.CO5B_INDCODIFICA != 0)
                    {
                        pd.PropertyDomainInfo.RangeName = AttributiEstesiRangevaluePrefix + att.CO5B_IDATTRIBUTO;
                    }


                    // AllowDBNull and Mandatory both derive from CO5B_INDOBBLIGATORIO, so they are
                    // always opposites.
                    pd.PropertyDBMapDescriptor = new PropertyDBMapDescriptor()
                    {
                        TableName = "CO5L_ATTRIBUTIDEN",
                        FieldName = att.CO5B_CAMPOTABELLA,
                        AllowDBNull = att.CO5B_INDOBBLIGATORIO == 0,
                    };

                    properties.Add(pd);
                }

                // The collection is empty when no rows match or every row is disabled.
                return properties;
            }
        }
    }
}
