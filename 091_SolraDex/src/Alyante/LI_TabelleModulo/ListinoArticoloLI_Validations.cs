/*
 * Declares ListinoArticoloLI_Validations as a class with no members; its imports cover validation,
 * data-annotation, domain-model and MG_TabelleModulo namespaces.
 */
using SolraDex.AlyCE.Validation;
using System.ComponentModel.DataAnnotations;
using SolraDex.AlyCE.Biz;
using SolraDex.Alyante.MG_TabelleModulo;
using SolraDex.Alyante.MG_TabelleModulo.Common;
using SolraDex.AlyCE.Misc;
using SolraDex.AlyCE.DomainModel;
using System.Windows;
using SolraDex.AlyCE.DomainModel.Common;

namespace SolraDex.Alyante.LI_TabelleModulo
{
    public class ListinoArticoloLI_Validations
    {
    }
}
