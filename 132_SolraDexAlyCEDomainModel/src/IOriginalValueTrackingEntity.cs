/*
 * Enables original-value tracking, reads original values, tests properties for change, and exposes
 * Undo.
 */
namespace SolraDex.AlyCE.DomainModel
{
	public interface IOriginalValueTrackingEntity
    {
        bool IsTrackingOriginalValueEnabled { get; set; }

        TValue GetOriginalValue<TValue>(string propertyName);

        bool HasValueChanged(string propertyName);

        void Undo();

	}
}
