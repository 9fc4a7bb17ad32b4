/*
 * Gives AnagraficaDistintaBasePD value equality. Equals first defers to the base check, then
 * compares Iddisba, then the base's extra rule for added items. Last comes an optional
 * ICanExtendEntityEquals hook that the entity may implement. GetHashCode mixes the same key with
 * that hook's hash, so entities that are equal hash alike. The == and != operators both route
 * through Equals.
 */
#region Usings

using System;
using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Shared.Contracts;


using SolraDex.Alyante.CI_TabelleModulo;
using SolraDex.Alyante.CI_TabelleModulo.Services;
using SolraDex.AlyCE.Services;
using SolraDex.Alyante.CO_Extendibility;

#endregion Usings

namespace SolraDex.Alyante.PD_TabelleModulo
{
    #region AnagraficaDistintaBasePD Extensions

    public partial class AnagraficaDistintaBasePD
    {
        #region Operators Overloading

        public override bool Equals(object obj)
        {
            // The cast below depends on the base check having accepted obj; after that, any one
            // failing step returns false.
            if (base.Equals(obj))
            {
                var currObj = (AnagraficaDistintaBasePD)obj;
                // Key Members Compare
                if (!object.Equals(this.Iddisba, currObj.Iddisba))
                    return false;

                if (!base.CustomEqualityEvaluationForAddedItems(currObj))
                    return false;

                // The hook is found by a runtime type test, so implementing ICanExtendEntityEquals
                // in another partial is enough to extend both Equals and GetHashCode.
                ICanExtendEntityEquals<AnagraficaDistintaBasePD> extension = this as ICanExtendEntityEquals<AnagraficaDistintaBasePD>;

                if (extension == null)
                {
                    return true;
                }

                return extension.ExtendEquals(currObj);
            }
            return false;
        }

        public override int GetHashCode()
        {
            int bsResult = this.Iddisba.GetHashCode();


            ICanExtendEntityEquals<AnagraficaDistintaBasePD> extension = this as ICanExtendEntityEquals<AnagraficaDistintaBasePD>;

            if (extension == null)
            {
                return bsResult;
            }
           
            // XOR of the two hashes; when both halves are equal the result is 0. The added-items
            // rule is left out of the hash, which keeps the hash no stricter than Equals.
            return bsResult ^ extension.ExtendGetHashCode();
        }

        public static bool operator ==(AnagraficaDistintaBasePD obj, AnagraficaDistintaBasePD other)
        {
            // Casting to object keeps this from calling the operator recursively; two nulls are
            // equal, and a null left side equals only a null right side.
            return (object)obj == null ? (object)other == null : obj.Equals(other);
        }

        public static bool operator !=(AnagraficaDistintaBasePD obj, AnagraficaDistintaBasePD other)
        {
            return !(obj == other);
        }

        #endregion Operators Overloading
    }

    #endregion AnagraficaDistintaBasePD Extensions
}
