/*
 * Defines the typed key of a value row, whose single part is Co5lGuid. While the key has an
 * EntityOwner, the property reads from that entity and writes through to it, so the key follows
 * later changes of the entity's Guid. Without an owner the key uses its own stored field.
 */
using System;
using SolraDex.AlyCE.DomainModel;

namespace SolraDex.Alyante.CO_Extendibility
{
    public partial class AttributiEstesiValoriCO
    {
        [System.Runtime.Serialization.DataContractAttribute(IsReference=true)]
        public class AttributiEstesiValoriCOKey : BaseKey
        {
            public AttributiEstesiValoriCOKey()
            {
            }
            public AttributiEstesiValoriCOKey(AttributiEstesiValoriCO currentEntity) :
                base(currentEntity)
            {
            }
            
            private System.Guid _co5lGuid;
            [System.Runtime.Serialization.DataMemberAttribute()]
            public System.Guid Co5lGuid
            {
                get { 
                    if ((EntityOwner != null))
                    {
                        return (((AttributiEstesiValoriCO)(EntityOwner)).Co5lGuid);
                    }
                    return _co5lGuid; 
                }
                set
                {
                    // The local copy is kept even while an owner exists, so the value is still
                    // there whenever EntityOwner is null.
                    _co5lGuid = value;
                    if ((EntityOwner != null))
                    {
                        ((AttributiEstesiValoriCO)(EntityOwner)).Co5lGuid = value;
                    }
                }
            }
        }
    }
}
