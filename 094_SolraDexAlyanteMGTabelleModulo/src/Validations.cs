/*
 * Declares validation classes for the two record types, CliForBloccoDocumentoMG and
 * CliForCIGCUPMG. Each has only an empty parameterless constructor and holds no state or checks.
 */
using SolraDex.AlyCE.Biz;
using SolraDex.AlyCE.MetaData;
using SolraDex.AlyCE.DomainModel;

namespace SolraDex.Alyante.MG_TabelleModulo
{
    #region CliForBloccoDocumentoMG_Validations

    public class CliForBloccoDocumentoMG_Validations
    {
        public CliForBloccoDocumentoMG_Validations()
        { }
    }
    #endregion CliForBloccoDocumentoMG_Validations

    #region CliForCIGCUPMG_Validations

    public class CliForCIGCUPMG_Validations
    {
        public CliForCIGCUPMG_Validations()
        { }
    }
    #endregion CliForCIGCUPMG_Validations
}
