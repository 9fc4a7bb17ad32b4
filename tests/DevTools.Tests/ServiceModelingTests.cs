using System;
using System.Collections.ObjectModel;
using SolraDex.AlyCE.ServiceModeling;
using SolraDex.AlyCE.ServiceModeling.Base;
using Domain.Tests;
using Xunit;

namespace DevTools.Tests
{
    /// <summary>
    /// 155 writes the script that registers a DTO, its elements, relations, manager and controller.
    /// </summary>
    [Collection("Session")]
    public class ServiceModelingTests
    {
        [Fact]
        public void Execute_WritesTheRegistrationScript()
        {
            using (new MetadataSession())
            {
                var properties = new ObservableCollection<IDTOPropertyToGenerate>
                {
                    new DTOPropertyRow(true) { IncludeInDTO = true, EntityPropertyName = "Numero" },
                    new DTOPropertyRow(false) { IncludeInDTO = true, EntityPropertyName = "Cliente", DTOPropertyName = "NomeCliente" },
                    new DTOPropertyRow(false) { IncludeInDTO = false, EntityPropertyName = "Totale" }
                };
                var relations = new ObservableCollection<IDTORelationToGenerate>
                {
                    new DTORelationModel(false) { IncludeInDTO = true, EntityPrincipalNavigationPropertyName = "Righe", RelatedEntityName = "RigaOrdine" },
                    new DTORelationModel(false) { IncludeInDTO = true, EntityPrincipalNavigationPropertyName = "Stato", RelatedEntityName = "StatoAttualeCO", IsExternal = true }
                };

                var sql = new ServiceModelingExecutor().Execute("OrdineDTO", "Ordine", ContollerManagerGenerationType.Search, properties, relations);

                Assert.Contains("VALUES ('OrdineDTO', 1,'Ordine',0)", sql);
                Assert.Contains("VALUES ('OrdineDTO', 'Numero', 'Ordine','Numero',0)", sql);
                Assert.Contains("VALUES ('OrdineDTO', 'NomeCliente', 'Ordine','Cliente',0)", sql);
                Assert.DoesNotContain("Totale", sql);
                Assert.Contains("VALUES ('OrdineManager', 2, 'OrdineDTO',0)", sql);
                // The controller takes the component of the entity's biz from the metadata.
                Assert.Contains("VALUES ('OrdineController', 2, 'Test', 'OrdineManager',0)", sql);
                Assert.Contains("VALUES ('OrdineDTO', 'RigaOrdineDTO', 'Righe','Righe',0,0)", sql);
                Assert.Contains("VALUES ('OrdineDTO', 'StatoAttualeDTO', 'Stato','Stato',1,0)", sql);
            }
        }

        [Fact]
        public void Execute_QuotesNamesAndSkipsManagerWhenNotGenerated()
        {
            var properties = new ObservableCollection<IDTOPropertyToGenerate>
            {
                new DTOPropertyRow(false) { IncludeInDTO = true, EntityPropertyName = "D'Angelo" }
            };

            var sql = new ServiceModelingExecutor().Execute("OrdineDTO", "Ordine", ContollerManagerGenerationType.NoGenerate, properties, new ObservableCollection<IDTORelationToGenerate>());

            Assert.Contains("'D''Angelo'", sql);
            Assert.DoesNotContain("FW_META_MANAGER", sql);
            Assert.DoesNotContain("FW_META_CONTROLLER", sql);
        }
    }
}
