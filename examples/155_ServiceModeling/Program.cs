// Example: the service modeling tool's part. It registers the DTO of an entity with two of its
// properties and one relation, and prints the script. (With a manager/controller generation type
// the script also names the entity's component, read from the metadata database.)
using System;
using System.Collections.ObjectModel;
using SolraDex.AlyCE.ServiceModeling;
using SolraDex.AlyCE.ServiceModeling.Base;

internal static class Program
{
    private static void Main()
    {
        var properties = new ObservableCollection<IDTOPropertyToGenerate>
        {
            new DTOPropertyRow(true) { IncludeInDTO = true, EntityPropertyName = "Numero" },
            new DTOPropertyRow(false) { IncludeInDTO = true, EntityPropertyName = "Cliente", DTOPropertyName = "NomeCliente" }
        };
        var relations = new ObservableCollection<IDTORelationToGenerate>
        {
            new DTORelationModel(false) { IncludeInDTO = true, EntityPrincipalNavigationPropertyName = "Righe", RelatedEntityName = "RigaOrdine" }
        };
        Console.WriteLine(new ServiceModelingExecutor().Execute("OrdineDTO", "Ordine", ContollerManagerGenerationType.NoGenerate, properties, relations));
    }
}
