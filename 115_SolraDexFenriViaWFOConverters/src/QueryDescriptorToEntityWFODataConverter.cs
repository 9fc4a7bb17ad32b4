/*
 * Turns the result of a query descriptor into XML documents in the WorkFlowOffice layout.
 * ConvertToData builds an ENTITA document for one record, and ConvertToDataList builds a paged
 * LISTA_ENTITA of key and description pairs. ConvertToData filters the query by the record's key
 * values and runs it once. It then hands the same result to three section builders in a fixed
 * order: CHIAVE from the key values, VALORI from the first result row, and ROWS from every result
 * row for one-to-many children. Column aliases drive the whole conversion: they are split on
 * underscores to find the relation each column belongs to. Hidden key columns of linked entities
 * trigger a separate description query for each linked entity.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Xml.Linq;
using System.Xml.XPath;
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.MetaData.Descriptors;
using SolraDex.AlyCE.MetaData.DescriptorsProvider;
using SolraDex.AlyCE.Protocol;
using SolraDex.AlyCE.Query;
using SolraDex.Alyante.MG_TabelleModulo;
using SolraDex.AlyCE.Services;
using SolraDex.AlyCE.Shared.Diagnostics;

namespace SolraDex.FenriVia.WFO.Converters
{
    /// <summary>
    /// Holds no instance state; the only field is the static logger, and each public call builds a
    /// fresh XDocument. Both public methods add clauses to, or set paging on, the QueryDescriptor
    /// they receive, so the caller's descriptor is changed by the call.
    /// </summary>
    public class QueryDescriptorToEntityWFODataConverter
    {
        /// <summary>
        /// Converte il risultato di una queryDescriptor in un xml compatibile con "dist.WorkFlowOffice"
        /// </summary>
        /// <param name="query"></param>
        /// <param name="baseKey"></param>
        /// <param name="entityInfos">contiene informazioni da usare per filtrare/convertire il risultato della queryDescriptor in xml</param>
        /// <returns></returns>
        public XDocument ConvertToData(QueryDescriptor query, BaseKey baseKey, EntityWFOConvertionInformations entityInfos = null)
        {
            // Only the root entity's keys are used to pin the query to one record; child and
            // linked entities are reached through the aliases of the select list.
            var entityDescr = query.Root.EntityDescriptor;
            // A key must be both a key and mapped to the database; key properties that are not
            // mapped are left out of the filter and out of CHIAVE.
            var keyList = entityDescr.Properties.Where(p => p.IsKey && p.IsDBMapped).AsEnumerable();
            var keyDict = new Dictionary<string, object>();

            //Valorizzo clausola where con i dati del baseKey
            foreach (var key in keyList)
            {
                // The alias pattern Entity_Property must match how the query names its root nodes;
                // for an entity A with key K the filter and the XML element are both named A_K.
                object currentValue = baseKey.GetPropertyValue(key.PropertyName);
                string where = string.Format("{0}_{1}", entityDescr.EntityName, key.PropertyName);
                var node = query.GetNode(where);
                // Each key adds one equality clause, so a two-field key gives two ANDed conditions
                // that select a single record.
                query.ClauseRoot.AddCompareToValue(node, CompareOperators.Equal, currentValue);
                // The same alias-to-value pairs feed both CHIAVE and the start of VALORI, so the
                // two sections always carry identical key fields.
                keyDict.Add(where, currentValue);
            }
            //Recupero riga di dati dal db
            QueryResult queryResult = FrameworkServices.QueryManager.Execute(query);

            //Creo Xml compatibile con WorkFlowOffice
            XElement xEntity = new XElement("ENTITA", new XAttribute("tipo", query.Descriptions.Default));
            // Order matters to the layout: CHIAVE first, then VALORI, then any ROWS sections,
            // because each builder appends to xEntity.
            CreateKeysSection(xEntity, keyDict);
            CreateValuesSection(xEntity, query, queryResult, baseKey, entityInfos, keyDict);
            CreateRowsSection(xEntity, query, queryResult, baseKey, entityInfos);
            // The XML declaration sets version 1.0, utf-8 and standalone yes.
            return new XDocument(new XDeclaration("1.0", "utf-8", "yes"), xEntity);
        }

        /// <summary>
        /// Writes one child element per key alias, in dictionary enumeration order, with the raw
        /// key value as content.
        /// </summary>
        private void CreateKeysSection(XElement xEntity, IDictionary<string, object> keysValues)
        {
            XElement xKeys = new XElement("CHIAVE");
            //recupero dati chiave
            foreach (var keyPair in keysValues)
            {
                string currentKey = keyPair.Key;
                var currentValue = keyPair.Value;

                // XElement turns the value into text with its own formatting, not with the en-US
                // conversion used for the other fields.
                XElement xField = new XElement(currentKey, currentValue);
                xKeys.Add(xField);
            }
            xEntity.Add(xKeys);
        }

        /// <summary>
        /// Builds VALORI from the first row of the result only. It contains the root keys, plain
        /// root columns, columns of one-to-one dependents, state and range-value lists, and linked
        /// (external) entities with their key and description. Columns of one-to-many children are
        /// skipped here and left to CreateRowsSection.
        /// </summary>
        private void CreateValuesSection(XElement xEntity, QueryDescriptor query, QueryResult result, BaseKey key, EntityWFOConvertionInformations entityInfos, IDictionary<string, object> keysValues)
        {
            XElement xValues = new XElement("VALORI");
            //Inizio valori
            string currentKey;
            var currentValue = (object)null;
            XElement xField;
            var baseData = result.Data;
            // With no rows, VALORI is added empty and the method returns early, so not even the
            // additional properties from entityInfos are written.
            if (!baseData.Any())
            {
                xEntity.Add(xValues);
                return;
            }
            // The key fields are repeated at the head of VALORI, before any selected column.
            foreach (var item in keysValues)
            {
                currentKey = item.Key;
                currentValue = item.Value;
                xField = new XElement(currentKey, currentValue);
                xValues.Add(xField);
            }
            // Tracks the external relations already written, because a linked entity with a
            // multi-field key has one hidden column per key field, and only the first should
            // produce the element.
            IRelationDescriptorCollection addedEntities = new RelationDescriptorCollection();
            var rootEntityDescr = query.Root.EntityDescriptor;
            foreach (var select in query.SelectList)
            {
                string alias = select.Alias;
                // Strips the root entity prefix up to the first underscore, so A_B_C becomes B_C;
                // an alias without an underscore gives IndexOf -1 and Remove(0, 0), which leaves
                // it unchanged.
                alias = alias.Remove(0, alias.IndexOf('_') + 1);
                //Determino se si tratta di una chiave esterna
                if (alias.Contains('_') && select.Hidden && select.Node.PropertyDescriptor.IsKey)
                {
                    // With three or more parts (Rel_Ext_Key) the linked entity hangs off a
                    // single-multiplicity internal relation of the root; with two parts (Ext_Key)
                    // it is an external relation of the root itself.
                    var splits = alias.Split('_');
                    IRelationDescriptor innerRel;
                    if (splits.Length > 2)
                    {
                        // SingleOrDefault throws if two relations share the navigation name, and
                        // returns null when none matches, in which case the nested lookup is
                        // skipped.
                        innerRel = rootEntityDescr.InternalRelations.SingleOrDefault(r => r.IsSingleMultiplicity() && r.PrincipalNavigationPropertyName.Equals(splits[0]));
                        if (innerRel != null)
                            innerRel = innerRel.DependentEntityDescriptor.ExternalRelations.SingleOrDefault(r => r.PrincipalNavigationPropertyName.Equals(splits[1]));
                    }
                    else
                        innerRel = rootEntityDescr.ExternalRelations.SingleOrDefault(r => r.PrincipalNavigationPropertyName.Equals(splits[0]));
                    //Per determinare se si tratta di una chiave esterna dovrei cercare una relazione esterna con questo nome

                    if (innerRel == null)
                    {
                        // The current-state key has no external relation, so it is matched by its
                        // exact stripped alias and written as a list of the states that can be
                        // chosen.
                        if (alias.Equals("StatoAttualeCO_Guid"))
                        {
                            //è lo stato
                            var stateManager = new StatoManagerWFO();
                            //Controllo se lo stato è lo stato iniziale o non è ancora stato memorizzato (attualmente restituisce sempre
                            //lo stato iniziale).
                            string idStatoAlyante;
                            // Reads the state value from the first row's column; the numeric state
                            // becomes the selected attribute of the list.
                            short state = stateManager.GetActualAlyanteState(baseData.First()[select.Alias], out idStatoAlyante);
                            var xState = new XElement(select.Alias,
                                       new XAttribute("tipo", "list"),
                                           new XAttribute("selected", state));

                            // The available states depend on the query's default description, the
                            // root entity descriptor and the value of column
                            // DocumentoTestataMG_DocumMg36 in the first row.
                            RangeValueCollection availableStates = stateManager.GetAllAvailableWFODataStates(query.Descriptions.Default,
                                   rootEntityDescr, baseData.First()["DocumentoTestataMG_DocumMg36"]);

                            // When the state is 0, an extra item with key 0 and the text "Nessuno
                            // stato" is written first, so the selected value 0 has a matching
                            // entry.
                            if (state == 0)
                            {
                                 xState.Add(new XElement("ITEM",
                                            new XElement("DEFAULT_CHIAVE", 0),
                                            new XElement("DEFAULT_VALORE", "Nessuno stato")));
                            }
                            
                            // Each available state becomes an ITEM with DEFAULT_CHIAVE and
                            // DEFAULT_VALORE, in the order of the collection.
                            foreach (RangeValueItem stato in availableStates)
                            {
                                xState.Add(new XElement("ITEM",
                                            new XElement("DEFAULT_CHIAVE", stato.Value),
                                            new XElement("DEFAULT_VALORE", stato.Description)));
                            }

                            xValues.Add(xState);
                        }
                        else
                        {
                            // Any other hidden key without a matching relation is dropped from the
                            // XML; the message is logged only at debug level.
                            if (Logger.IsDebugEnabled())
                                Logger.Debug("Non è stata trovata alcuna relazione esterna per il nodo {0}. Il nodo non sarà presente nel file xml dei dati. Verificare che sia corretto.", select.Alias);
                        }
                    }
                    else if (!addedEntities.Contains(innerRel))
                    {
                        //Sono alla chiave primaria di una chiave esterna che devo ancora aggiungere
                        XElement xExternalKey = new XElement("CHIAVE");
                        // The keys of the linked entity define which sibling columns of the row
                        // hold its key values.
                        var keyList = innerRel.DependentEntityDescriptor.Properties.Where(p => p.IsKey && p.IsDBMapped).AsEnumerable();
                        // Set inside the loop below for each key field.
                        string externalCurrentKey = string.Empty;
                        bool addTypeList = false;

                        //recupero dati chaive (solo quelli valorizzati)
                        foreach (var property in keyList)
                        {
                            // Keeps the alias up to and including its last underscore and appends
                            // each key property name. For example, X_Y_Cod with keys Cod and Tipo
                            // reads columns X_Y_Cod and X_Y_Tipo from the first row.
                            externalCurrentKey = string.Format("{0}{1}", select.Alias.Remove(select.Alias.LastIndexOf('_') + 1), property.PropertyName);
                            var extCurrentValue = baseData.First()[externalCurrentKey];
                            // A null key value stops the loop and sets addTypeList, so the element
                            // gets no CHIAVE or VALORI. A Char-typed key is exempt, and a null
                            // there becomes an empty element.
                            if (extCurrentValue == null && property.PropertyDomainInfo.GEType != FormatTypeEnum.Char)
                            {
                                //Se il valore è null allora non vado a valorizzare nessun dettaglio esterno (cioè se una chiave esterna risulta null allora non mando alcun dato)
                                //in questo modo evito errori di memorizzazione con vincoli di integrità referenziali che domandano
                                //valori esistenti nelle tabelle di anagrafica (se gli mandassi delle chiavi a 0 per esempio avrei sempre errore in caso di chiavi multiple seriali).
                                addTypeList = true;
                                // Key fields already added to xExternalKey stay in it but are
                                // never attached, because addTypeList skips the attach step below.
                                break;
                            }
                            // The element name uses the linked entity's own name, E_Key, not the
                            // column alias. GetExternalEntityDescription later matches these names
                            // by property-name suffix.
                            XElement xInternalKeyNode = new XElement(string.Format("{0}_{1}", innerRel.DependentEntityDescriptor.EntityName, property.PropertyName), extCurrentValue);
                            xExternalKey.Add(xInternalKeyNode);
                        }

                        // The element for the linked entity is named after the full alias of its
                        // first hidden key column.
                        var xDependentValues = select.Alias;
                        // Every linked entity needs a schema name in entityInfos.AliasAndSchemas
                        // keyed by that alias; otherwise the conversion fails with
                        // InvalidOperationException.
                        if (!entityInfos.AliasAndSchemas.ContainsKey(select.Alias))
                            throw new InvalidOperationException(string.Format("Schema non indicato per questo alias entità {0}", select.Alias));
                        var tipo = entityInfos.AliasAndSchemas[select.Alias];

                        // tipo carries the schema name, which is also the name of the query
                        // descriptor used to look up the description.
                        XElement xDependentEntityValues = new XElement(xDependentValues, new XAttribute("tipo", tipo));

                        // The key and description are attached only when every non-Char key was
                        // present; otherwise the element is written with only its tipo attribute.
                        if (!addTypeList)
                        {
                            //Valori in coda se non è una chiave tipo list
                            string valueKey;
                            string descValue;
                            // Returns the suffix of the descriptive alias and its value. A suffix
                            // _Desc on entity E gives valueKey E_Desc.
                            GetExternalEntityDescription(tipo, xExternalKey, entityInfos, out valueKey, out descValue);
                            valueKey = innerRel.DependentEntityDescriptor.EntityName + valueKey;
                            xDependentEntityValues.Add(xExternalKey, new XElement("VALORI",
                                                                     new XElement(valueKey, descValue)));
                        }

                        // Recorded even when addTypeList is set, so later key columns of the same
                        // relation are not processed again.
                        addedEntities.Add(innerRel);

                        xValues.Add(xDependentEntityValues);
                    }
                }
                else
                {
                    //un valore secco oppure una dipendente 1 a 1 che vado a mettere in coda al root
                    if (alias.Contains('_'))
                    {
                        var splits = alias.Split('_');
                        // Columns whose first segment names a one-to-many internal relation belong
                        // to child rows and are skipped here.
                        var relDescr = rootEntityDescr.InternalRelations.SingleOrDefault(r => r.DependentMultiplicity.Equals("*") && r.PrincipalNavigationPropertyName.Equals(splits[0]));
                        if (relDescr != null)
                            continue;
                    }

                    var propDescr = select.Node.PropertyDescriptor;
                    // Root key columns (no underscore and IsKey) are skipped because the key
                    // values were already written at the head of VALORI.
                    if (alias.Contains('_') || !propDescr.IsKey)
                    {
                        // Only the first row is read; with several result rows, the rest
                        // contribute only to CreateRowsSection.
                        currentValue = baseData.First()[select.Alias];

                        // Dates are written as eight digits, year, month and day, with no
                        // separators and no time part.
                        if (currentValue is DateTime)
                        {
                            var dateVal = (DateTime)currentValue;
                            currentValue = dateVal.ToString("yyyyMMdd");
                        }

                        // Range-valued properties become a list. The current value is the selected
                        // attribute, and every entry of the named range is written as an ITEM.
                        if (propDescr.IsRangeValue)
                        {
                            xField = new XElement(select.Alias,
                                    new XAttribute("tipo", "list"),
                                    new XAttribute("selected", currentValue));
                            // Range keys are converted with the en-US culture, so a decimal key is
                            // written with a dot as decimal separator.
                            foreach (var item in FrameworkServices.DescriptorProvider.GetRangeValueCollection(propDescr.PropertyDomainInfo.RangeName))
                            {
                                xField.Add(new XElement("ITEM",
                                    new XElement("DEFAULT_CHIAVE", Convert.ToString(item.Value, GetCultureInfo())),
                                    new XElement("DEFAULT_VALORE", item.Description)));
                            }
                        }
                        else
                        {
                            // A null value converts to an empty string, which the next check turns
                            // into null for any type other than String.
                            string textValue = Convert.ToString(currentValue, GetCultureInfo());
                            if (textValue.Equals(string.Empty) && propDescr.PropertyDomainInfo.GEType != FormatTypeEnum.String)
                            {
                                // A null content makes XElement an empty element, which separates
                                // "no value" from an empty string for non-string fields.
                                textValue = null;
                            }
                            xField = new XElement(select.Alias, textValue);
                        }
                        xValues.Add(xField);
                    }
                }
            }
            //Alla fine mando i campi aggiuntivi che arrivano dal tipo e non dal db
            if (entityInfos != null)
            {
                // Each additional property becomes an empty element named after it, placed after
                // all values that come from the database.
                foreach (var additionalProperty in entityInfos.AdditionalRootProperties)
                {
                    xValues.Add(new XElement(additionalProperty.Name));
                }
            }
            //Fine valori
            xEntity.Add(xValues);
        }

        /// <summary>
        /// Builds one ROWS section for each one-to-many internal relation of the root. Each section
        /// starts with NOME_ROWS and holds one ROW per result row. A ROW contains that child's
        /// plain columns, its state id, and its linked entities with key and description.
        /// </summary>
        private void CreateRowsSection(XElement xEntity, QueryDescriptor query, QueryResult result, BaseKey key, EntityWFOConvertionInformations entityInfos)
        {
            // One-to-many relations found in the select list, each listed once, in order of first
            // appearance.
            IRelationDescriptorCollection relationDescrCollection = new RelationDescriptorCollection();
            // Relations that already have a ROWS element started, so the NOME_ROWS header is
            // written only once per relation.
            IRelationDescriptorCollection relRowsManaged = new RelationDescriptorCollection();
            // Reassigned for every row below; this first instance is never used.
            IRelationDescriptorCollection relExternalManaged = new RelationDescriptorCollection();
            //PRIMO CICLO: cerco le relazioni figlie, multiple, in modo da poter trovare l'entità da inserire nei nodi ROWS
            var entity = query.Root.EntityDescriptor;
            // First pass: finds which one-to-many children have columns in the query, using the
            // first segment after the root prefix.
            foreach (var column in query.SelectList)
            {
                string alias = column.Alias;
                // Same prefix strip as in CreateValuesSection: A_B_C becomes B_C.
                alias = alias.Remove(0, alias.IndexOf('_') + 1);
                if (alias.Contains('_'))
                {
                    var splits = alias.Split('_');
                    // Only relations whose dependent multiplicity is exactly "*" count as row
                    // collections; one-to-one dependents stay in VALORI.
                    var relDescr = entity.InternalRelations.SingleOrDefault(r => (string.Equals(r.DependentMultiplicity, "*") && r.PrincipalNavigationPropertyName.Equals(splits[0])));
                    if (relDescr != null)
                    {
                        if (!relationDescrCollection.Contains(relDescr))
                            relationDescrCollection.Add(relDescr);
                    }
                }
            }
            //SECONDO CICLO: cerco tutte le colonne che iniziano con il nome della entità manager
            //In questo modo ho le colonne di questa entità, entro nel terzo ciclo e le converto in xml
            XElement xRows = new XElement("ROWS");
            // Reassigned as a fresh ROW for each result row.
            XElement xValues = null;
            foreach (var item in relationDescrCollection)
            {
                // Child columns are found by the prefix RootEntity_Navigation; for root A and
                // navigation Righe the prefix is A_Righe.
                string startString = string.Format("{0}_{1}", item.PrincipalEntityDescriptor.EntityName, item.PrincipalNavigationPropertyName);
                // Every result row produces a ROW element for this relation.
                for (int i = 0; i < result.Data.Count; i++)
                {
                    xValues = new XElement("ROW");
                    relExternalManaged = new RelationDescriptorCollection();
                    // Second pass: only the columns of the current child relation, in select-list
                    // order.
                    foreach (var column in from e in query.SelectList
                                           where e.Alias.StartsWith(startString)
                                           select e)
                    {
                        string alias = column.Alias;
                        // After this strip the alias starts with the navigation name, for example
                        // Righe_Qta.
                        alias = alias.Remove(0, alias.IndexOf('_') + 1);
                        if (alias.Contains('_'))
                        {
                            //Verifico che sia una entità esterna
                            var splits = alias.Split('_');
                            // Matches any internal relation by navigation name, with no
                            // multiplicity check; SingleOrDefault throws if two share the name.
                            var relDescr = entity.InternalRelations.SingleOrDefault(rel => rel.PrincipalNavigationPropertyName.Equals(splits[0]));
                            if (relDescr != null)
                            {
                                // The first column of a new relation closes the previous ROWS, if
                                // it has content, and opens a new one. That is why each ROWS holds
                                // only one relation's ROW elements.
                                if (!relRowsManaged.Contains(relDescr))
                                {
                                    //In questo caso devo creare una altra root
                                    if (xRows.HasElements)
                                        xEntity.Add(xRows);
                                    xRows = new XElement("ROWS");
                                    //Qui scrivo il nome del dependent node
                                    XElement xRowName = new XElement("NOME_ROWS", column.Alias);
                                    xRows.Add(xRowName);
                                    relRowsManaged.Add(relDescr);
                                }

                                if (relDescr != null)
                                {
                                    var propDescr = column.Node.PropertyDescriptor;
                                    XElement xValue = null;
                                    // Strips the navigation segment as well, so Righe_Ext_Key
                                    // becomes Ext_Key, and the hidden key test below works on the
                                    // child's own alias.
                                    alias = alias.Remove(0, alias.IndexOf('_') + 1);
                                     //Determino se si tratta di una chiave esterna
                                    if (alias.Contains('_') && column.Hidden && column.Node.PropertyDescriptor.IsKey)
                                    {
#region External Entity
                                        // Contains instead of Equals, so the state key is matched
                                        // even when nested more deeply.
                                        if (alias.Contains("StatoAttualeCO_Guid"))
                                        {
                                            // Single throws when the child entity has no relation,
                                            // or more than one relation, to an entity named
                                            // StatoAttualeCO.
                                            var relStateDescr = relDescr.DependentEntityDescriptor.InternalRelations.Single(ir => ir.DependentEntityDescriptor.EntityName.Equals("StatoAttualeCO"));
                                            if (relStateDescr == null)
                                            {
                                                if (Logger.IsWarnEnabled())
                                                    Logger.Warn("L'entità {0} non ha alcuna relazione a StatoAttuale", relDescr.PrincipalEntityDescriptor.EntityName);
                                                continue;
                                            }
                                            //é lo stato
                                            xValue = new XElement(column.Alias);
                                            //Controllo se lo stato è lo stato iniziale o non è ancora stato memorizzato (attualmente restituisce sempre
                                            //lo stato iniziale).
                                            var stateManager = new StatoManagerWFO();
                                            string idStatoAlyante;
                                            // Only the textual state id is used here; the numeric
                                            // state returned by the call is ignored, and no list
                                            // of states is written.
                                            stateManager.GetActualAlyanteState(result.Data[i][column.Alias], out idStatoAlyante);
                                            // When no id comes back, the element stays empty.
                                            if (!string.IsNullOrEmpty(idStatoAlyante))
                                            {
                                                xValue.Add(idStatoAlyante);
                                            }
                                            xValues.Add(xValue);
                                            // Skips the generic append below because the state
                                            // element has already been added.
                                            continue;
                                        }
                                        else if (alias.Contains('_'))
                                        {
                                            var internalSplits = alias.Split('_');
                                            // Looks up the linked entity among the child entity's
                                            // external relations, not the root's.
                                            var externalRelDescr = relDescr.DependentEntityDescriptor.ExternalRelations.SingleOrDefault(ext => ext.PrincipalNavigationPropertyName.Equals(internalSplits[0]));
                                            // relExternalManaged is rebuilt for every row, so
                                            // each row writes each linked entity once.
                                            if (externalRelDescr != null && !relExternalManaged.Contains(externalRelDescr))
                                            {
                                                //Valori in coda se non è una chiave tipo list
                                                XElement xExternalKey = new XElement("CHIAVE");
                                                // Same key derivation as in CreateValuesSection, but
                                                // the values come from the current row i instead of
                                                // the first row.
                                                var keyList = externalRelDescr.DependentEntityDescriptor.Properties.Where(p => p.IsKey && p.IsDBMapped).AsEnumerable();
                                                string externalCurrentKey = string.Empty;
                                                bool addTypeList = false;
                                                string keyTextValue;

                                                //recupero dati chaive (solo quelli valorizzati)
                                                foreach (var property in keyList)
                                                {
                                                    // For column L_R_E_Cod with keys Cod and Tipo, the
                                                    // values are read from L_R_E_Cod and L_R_E_Tipo of
                                                    // row i.
                                                    externalCurrentKey = string.Format("{0}{1}", column.Alias.Remove(column.Alias.LastIndexOf('_') + 1), property.PropertyName);
                                                    var extCurrentValue = result.Data[i][externalCurrentKey];
                                                    // A null non-Char key stops the loop and leaves the
                                                    // linked element without key and description, as in
                                                    // CreateValuesSection.
                                                    if (extCurrentValue == null && property.PropertyDomainInfo.GEType != FormatTypeEnum.Char)
                                                    {
                                                        addTypeList = true;
                                                        break;
                                                    }
                                                    // Unlike CreateValuesSection, the key is converted
                                                    // with en-US, and an empty non-string key becomes
                                                    // null. An empty element then makes
                                                    // GetExternalEntityDescription return without
                                                    // querying.
                                                    keyTextValue = Convert.ToString(extCurrentValue, GetCultureInfo());
                                                    if (keyTextValue.Equals(string.Empty) && property.PropertyDomainInfo.GEType != FormatTypeEnum.String)
                                                    {
                                                        keyTextValue = null;
                                                    }
                                                    XElement xInternalKeyNode = new XElement(string.Format("{0}_{1}", externalRelDescr.DependentEntityDescriptor.EntityName, property.PropertyName), keyTextValue);
                                                    xExternalKey.Add(xInternalKeyNode);
                                                }

                                                var xDependentValues = column.Alias;
                                                // Each child alias of a linked entity also needs a
                                                // schema in AliasAndSchemas, or
                                                // InvalidOperationException is thrown.
                                                if (!entityInfos.AliasAndSchemas.ContainsKey(column.Alias))
                                                    throw new InvalidOperationException(string.Format("Schema non indicato per questo alias entità {0}", column.Alias));
                                                var tipo = entityInfos.AliasAndSchemas[column.Alias];

                                                xValue = new XElement(xDependentValues, new XAttribute("tipo", tipo));

                                                if (!addTypeList)
                                                {
                                                    string valueKey;
                                                    string descValue;

                                                    // Starts a separate description query for each
                                                    // linked entity in each row, so the number of
                                                    // queries grows with the number of rows.
                                                    GetExternalEntityDescription(tipo, xExternalKey, entityInfos, out valueKey, out descValue);
                                                    // The description element is named after the linked
                                                    // entity plus the descriptive suffix, for example
                                                    // E_Desc.
                                                    valueKey = externalRelDescr.DependentEntityDescriptor.EntityName + valueKey;
                                                    xValue.Add(xExternalKey, new XElement("VALORI",
                                                                           new XElement(valueKey, descValue)));
                                                }

                                                // Later key columns of the same linked entity in
                                                // this row are skipped; xValue stays null for them
                                                // and nothing is appended.
                                                relExternalManaged.Add(externalRelDescr);
                                            }
                                        }
#endregion
                                    }
                                    else
                                    {
                                        // Plain child columns: a date becomes yyyyMMdd, other
                                        // values become en-US text, and an empty non-string value
                                        // becomes an empty element.
                                        var value = result.Data[i][column.Alias];

                                        if (value is DateTime)
                                        {
                                            var dateVal = (DateTime)value;
                                            value = dateVal.ToString("yyyyMMdd");
                                        }

                                        string textValue = Convert.ToString(value, GetCultureInfo());

                                        if (textValue.Equals(string.Empty) && propDescr.PropertyDomainInfo.GEType != FormatTypeEnum.String)
                                        {
                                            textValue = null;
                                        }
                                        xValue = new XElement(column.Alias, textValue);
                                    }
                                    
                                    // xValue is null for skipped key columns of a linked entity
                                    // already written, and for hidden keys that match no relation.
                                    if (xValue != null) 
                                        xValues.Add(xValue);
                                }
                            }
                        }
                    }
                    // The ROW is appended even if none of its columns produced an element.
                    xRows.Add(xValues);
                    // Ends the row loop after the first row when the relation is not one-to-many.
                    if (!"*".Equals(item.DependentMultiplicity))
                        break;
                }
            }
            // Adds the last open ROWS section, which the in-loop flush never reaches.
            if (xRows.HasElements)
                xEntity.Add(xRows);
        }

        /// <summary>
        /// en-US gives a dot as decimal separator whatever the server culture is. A new culture
        /// object is created on each call.
        /// </summary>
        private CultureInfo GetCultureInfo()
        {
            return CultureInfo.CreateSpecificCulture("en-US");
        }

        /// <summary>
        /// Finds the description of a linked entity from its key elements. The descriptive alias
        /// suffix goes out through descriptionName and the text through descriptionValue.
        /// descriptionValue stays null when the lookup returns early.
        /// </summary>
        private void GetExternalEntityDescription(string nomeTipo, XElement xExternalKey, EntityWFOConvertionInformations entityInfos, out string descriptionName, out string descriptionValue)
        {
            //Raccolgo la descrizione dell'entità esterna
            descriptionValue = null;
            // nomeTipo is the schema name from AliasAndSchemas and must name an existing query
            // descriptor, otherwise InvalidProgramException is thrown.
            var qryDescr = DescriptorProvider.Instance.GetQuery(nomeTipo);
            if (qryDescr == null)
                throw new InvalidProgramException(string.Format("Il query descriptor {0} non esiste", nomeTipo));
            var query = QueryManager.Instance.GetQueryDescriptor(qryDescr);
            // Queries with default description ArticoloElenco take a different path: the
            // description comes from the article's description set instead of from a descriptive
            // column of the query.
            if (query.Descriptions.Default.Equals("ArticoloElenco"))
            {
                //Per gli articoli la descrizione viene letta dalle descrizioni dell'articolo
                var articoloBiz = ((IBizFactory)new BizFactory()).CreateBiz<IArticoloMGBiz>();
                // Searches DescrizioneArticoloMGSet by CodArtMg66, with the code read from the key
                // element ArticoloMG_CodiceArticoloMG.
                var searchRequest = new SimpleSearchRequestInfo("DescrizioneArticoloMGSet", true, "CodArtMg66");
                searchRequest.AddSearch("CodArtMg66", SearchComparer.Equal, xExternalKey.XPathSelectElement("ArticoloMG_CodiceArticoloMG").Value);
                // Empty option and empty language select the base description among the article's
                // description variants.
                searchRequest.AddSearch("OpzioneMg5e", SearchComparer.Equal, string.Empty);
                searchRequest.AddSearch("LinguaMg52", SearchComparer.Equal, string.Empty);
                // Only one record is requested, so SingleOrDefault receives at most one item.
                searchRequest.Paging.PageSize = 1;
                var descrizioneArticolo = (DescrizioneArticoloMG)articoloBiz.Search(searchRequest).SingleOrDefault();
                // The fixed suffix _CurrentDescription makes the caller's element name
                // ArticoloMG_CurrentDescription, assuming the linked entity is ArticoloMG.
                descriptionName = "_CurrentDescription";
                if (descrizioneArticolo != null)
                    descriptionValue = descrizioneArticolo.Descart;
                return;
            }
            // The first column flagged IsDescription supplies both the element name suffix and the
            // value.
            var nodoDescrittivo = query.SelectList.FirstOrDefault(e => e.Node.PropertyDescriptor.IsDescription);
            if (nodoDescrittivo == null)
                throw new InvalidProgramException(string.Format("Il query descriptor {0} non contiene alcun campo descrittivo", nomeTipo));
            // Keeps the underscore: for alias E_Desc the suffix is _Desc, which the caller
            // prefixes with the entity name.
            descriptionName = nodoDescrittivo.Alias.Substring(nodoDescrittivo.Alias.IndexOf('_'));
            // An empty key element comes from a null or empty value. In that case no query is run:
            // descriptionValue stays null and the caller writes an empty description element.
            if (xExternalKey.Elements().Any(e => e.IsEmpty))
                return; //In questo caso abbiamo una chiave con un solo campo chiave e il valore non è stato valorizzato.
            //Per esempio nel caso che andiamo a dichiarare una lista leggo una chiave come questa <ValutaMg21></ValutaMg21> che ha solo un campo in questo caso!
            //Creo il filtro per la query della entita di secondo livello
            var rootEntityDescr = query.Root.EntityDescriptor;
            // One equality filter is added for each database-mapped key of the looked-up entity,
            // matched by name to the key elements built by the caller.
            foreach (var keyProperty in rootEntityDescr.Properties.Where(p => p.IsKey && p.IsDBMapped))
            {
                // Matched by suffix, so E_Cod matches property Cod. A missing element throws
                // InvalidProgramException, and two elements with the same suffix make
                // SingleOrDefault throw.
                var xNodeKey = xExternalKey.Elements().SingleOrDefault(e => e.Name.ToString().EndsWith(keyProperty.PropertyName));
                if (xNodeKey == null)
                    throw new InvalidProgramException(string.Format("Chiave esterna non valorizzata {0}", keyProperty.PropertyName));
                // The filter node must use the alias Entity_Property in the looked-up query; if it
                // does not exist, InvalidOperationException is thrown.
                string alias = string.Format("{0}_{1}", rootEntityDescr.EntityName, keyProperty.PropertyName);
                var node = query.GetNode(alias);
                if (node == null)
                    throw new InvalidOperationException(string.Format("Nodo chiave dell'entità esterna con alias {0} non trovato", alias));
                // The key's text from the XML is passed as the comparison value.
                query.ClauseRoot.AddCompareToValue(node, CompareOperators.Equal, xNodeKey.Value);
            }
            //Recupero la descrizione
            var currentValue = FrameworkServices.QueryManager.Execute(query).Data.First()[nodoDescrittivo.Alias];
            // A null description becomes an empty string, unlike the early return above, which
            // leaves it null.
            if (currentValue != null)
                descriptionValue = currentValue.ToString();
            else
                descriptionValue = string.Empty;
        }

        /// <summary>
        /// Shared by all instances; used only for the debug and warning messages above.
        /// </summary>
        private static readonly ILogManager Logger = FrameworkServices.Logger;

        /// <summary>
        /// Converte il risultato di una queryDescriptor in un xml compatibile con le liste delle anagrafiche di WorkFlowOffice
        /// Praticamente uguale al metodo ConvertToData salvo che non tratta le entità esterne e gestisce il numero di pagina/dimensione pagina
        /// </summary>
        /// <param name="query">query descriptor</param>
        /// <param name="entityName">nome entità principale nei xml di lista</param>
        /// <param name="filter">stringa per filtrare il risultato sulla proprietà IsDescription</param>
        /// <param name="pageNum">numero pagina</param>
        /// <param name="pageSize">numero elementi per pagina</param>
        /// <returns></returns>
        public XDocument ConvertToDataList(QueryDescriptor query, string entityName, string filter, int pageNum, int pageSize)
        {
            //Valorizza la pagina
            query.PageNumber = pageNum;
            // Paging is set before the query runs, so only the requested page of records is
            // returned.
            query.PageSize = pageSize;
            //Valorizzo la proprietà di ricerca (se valorizzata la query è filtrata sulla proprietà description
            //e la clausola viene valorizzata a prescindere dalla pagina in corso).
            //Questo dovrebbe velocizzare il tutto (in questo modo non viene eseguito 2 volte [il count e la query principale])
            var descriptiveNode = query.SelectList.First(e => e.Node.PropertyDescriptor.IsDescription);
            // With a filter, only records whose description starts with the given text are
            // returned; a null or empty filter returns the whole page.
            if (!string.IsNullOrEmpty(filter))
            {
                // CompareOperators.Start filters on the beginning of the description, for example
                // filter "Ro" keeps descriptions that begin with "Ro".
                query.ClauseRoot.AddCompareToValue(descriptiveNode.Node, CompareOperators.Start, filter);
            }
            // The query is run once; linked entities and child rows are not handled here.
            var result = SolraDex.AlyCE.Services.FrameworkServices.QueryManager.Execute(query);
            //Prendo la lista delle chiavi
            var keyList = query.Root.EntityDescriptor.Properties.Where(p => p.IsKey && p.IsDBMapped).AsEnumerable();
            //Creo le intestazioni
            XElement xEntity = new XElement("LISTA_ENTITA", new XAttribute("tipo", entityName));

            // Each result row adds a CHIAVE element and a VALORI element as consecutive siblings
            // under LISTA_ENTITA, with no wrapper per record.
            foreach (QueryResultDataRow data in result.Data)
            {
                XElement xKey = new XElement("CHIAVE");
                foreach (var key in keyList)
                {
                    // Key aliases follow the pattern RootEntity_Property, the same as in
                    // ConvertToData.
                    string keyAlias = string.Format("{0}_{1}", query.Root.EntityName, key.PropertyName);
                    XElement xField = new XElement(keyAlias, data[keyAlias]);
                    xKey.Add(xField);
                }
                // VALORI holds only the description text of the row, not one element per column.
                XElement xValues = new XElement("VALORI", data[descriptiveNode.Alias]);
                xEntity.Add(xKey, xValues);
            }
            // Same declaration as ConvertToData: version 1.0, utf-8, standalone yes.
            return new XDocument(new XDeclaration("1.0", "utf-8", "yes"), xEntity);
        }
    }
}
