/*
 * Gives AnagraficaDistintaBasePD a strongly typed key. CurrentKey casts the untyped key from
 * IEntityWithKey to the nested AnagraficaDistintaBasePDKey, whose one value is Iddisba. That value
 * lives either in the key itself or in the entity that owns it. While EntityOwner is set, the key
 * reads and writes straight through to the entity. Without an owner it keeps its own copy in
 * _iddisba.
 */
#region Usings

using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;
using SolraDex.AlyCE.DomainModel;
using SolraDex.AlyCE.Shared.Contracts;
using System.Runtime.Serialization;


using SolraDex.Alyante.CI_TabelleModulo;
using SolraDex.Alyante.CI_TabelleModulo.Services;
using SolraDex.AlyCE.Services;
using SolraDex.Alyante.CO_Extendibility;

#endregion Usings

namespace SolraDex.Alyante.PD_TabelleModulo
{
    public partial class AnagraficaDistintaBasePD: IEntityWithTypedKey<AnagraficaDistintaBasePD.AnagraficaDistintaBasePDKey>
    {
        #region Properties

        /// <summary>
        /// The cast holds when the untyped key was built by one of the CreateKey overrides, both of
        /// which return AnagraficaDistintaBasePDKey.
        /// </summary>
        public AnagraficaDistintaBasePDKey CurrentKey
        {
            get
            {
                return (AnagraficaDistintaBasePDKey)((IEntityWithKey)this).CurrentKey;
            }
        }

        #endregion Properties

        /// <summary>
        /// IsReference makes the data contract serializer keep object identity, so a key reached
        /// twice in a graph is written once.
        /// </summary>
        [DataContract(IsReference = true)]
        public class AnagraficaDistintaBasePDKey : BaseKey
        {
            #region Members

            private decimal _iddisba;

            #endregion Members

            #region Default Ctor

            public AnagraficaDistintaBasePDKey()
            {
            }

            public AnagraficaDistintaBasePDKey(AnagraficaDistintaBasePD currentEntity)
                : base(currentEntity)
            {
            }

            #endregion Default Ctor

            #region Properties

            /// <summary>
            /// Serialization goes through this getter, so an attached key carries the owner's
            /// current Iddisba rather than the stored field.
            /// </summary>
            [DataMember]
            public decimal Iddisba
            {
                get
                {
                    if (base.EntityOwner != null)
                    {
                        return ((AnagraficaDistintaBasePD)base.EntityOwner).Iddisba;
                    }
                    else
                    {
                        return this._iddisba;
                    }
                }

                set
                {
                    // The local field is written first, so the key still holds the value if the
                    // owner is later cleared; while attached, the owner's setter also raises its
                    // Iddisba notifications.
                    this._iddisba = value;
                    if (base.EntityOwner != null)
                    {
                        ((AnagraficaDistintaBasePD)base.EntityOwner).Iddisba = value;
                    }
                }
            }

            #endregion Properties
        }
    }
}
