/*
 * Adds to ContoPdcCG the fixed Conto length used by validation, the GestisciCliFor contract value,
 * the CliFor-aware equality extension and the hook that copies Descr into DescrizioniLingua.
 */
using System;
using System.ComponentModel.DataAnnotations;
using System.Xml.Serialization;

using SolraDex.AlyCE.Shared.Contracts.DomainModel;
using SolraDex.AlyCE.DomainModel;
using SolraDex.Alyante.CG_TabelleModulo;

namespace SolraDex.Alyante.CG_TabelleModulo
{
    public partial class ContoPdcCG
    {
        public const Int32 Length = 10;

        Boolean IContoPDCContract.GestisciCliFor
        {
            get
            {
                // Null counts as false.
                return _gestisciCliFor == true;
            }
        }

        Boolean ICanExtendEntityEquals<ContoPdcCG>.ExtendEquals(ContoPdcCG otherObj)
        {
            // Is less restrictive that the checks on presence of external relations defined inside the library.
            if (!((IContoPDCContract)this).GestisciCliFor)
            {
                // When this side does not manage CliFor, CliFor differences are ignored.
                return true;
            }

            return Object.Equals(this.CliFor, otherObj.CliFor);
        }

        public Int32 ExtendGetHashCode()
        {
            if (((IContoPDCContract)this).GestisciCliFor && this.CliFor != null)
            {
                return this.CliFor.GetHashCode();
            }

            return 0;
        }

        private void PostSet_Descr(String value)
        {
            // Called from the Descr setter with the newly stored text.
            DescrizioniLinguaCGHelper.InsertOrUpdateDescription(this.DescrizioniLingua, value, this.Idconto, this.IdEntityWithDescriptions, false);
        }
    }
}
