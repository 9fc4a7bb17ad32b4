/*
 * Internal hooks to record a property's original value or clear all.
 */
namespace SolraDex.AlyCE.DomainModel
{
	internal interface IDirtyOriginalValueTrackingEntity
	{
		void SetOriginalValue<TValue>(string propertyName, TValue originalValue);
        
        void ClearAllOriginalValues();
	}
}
