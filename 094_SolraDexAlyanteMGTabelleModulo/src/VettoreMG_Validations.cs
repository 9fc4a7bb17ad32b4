/*
 * Declares a VettoreMG validation class that has no rules or members beyond a parameterless
 * constructor.
 */
using System.ComponentModel.DataAnnotations;
using SolraDex.Alyante.MG_TabelleModulo;
using SolraDex.AlyCE.Common;
using SolraDex.AlyCE.Common.EntityValidation;
using SolraDex.Alyante.CG_TabelleModulo;

namespace SolraDex.Alyante.MG_TabelleModulo
{
    public class VettoreMG_Validations
    {
        public VettoreMG_Validations() { }
    }
}
