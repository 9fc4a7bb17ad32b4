/*
 * Holds one pair of field names, a principal field and a related field, and offers a
 * PropertyChanged event for bound views. The two properties are plain auto-properties, so setting
 * them raises no event, and the class itself never calls OnPropertyChanged.
 */
using System.Linq.Expressions;
using System.Runtime.CompilerServices;
using System.ComponentModel;
using System.Xml.Serialization;
using System.Data.Entity.Core.Mapping;
using System.Data.Entity.Core.Metadata.Edm;

namespace SolraDex.AlyCE.ReverseEngineeringFromDB
{
    public class RelationKeysPair : INotifyPropertyChanged
    {
        public RelationKeysPair(string principal, string related)
        {
            PrincipalField = principal;
            RelatedField = related;
        }

        public string PrincipalField { get; set; }
        public string RelatedField { get; set; }


        #region Property changed

        /// <summary>
        /// Event is raised, when UI should be refreshed.
        /// </summary>
        public event PropertyChangedEventHandler PropertyChanged;

        /// <summary>
        /// Call after change of value will take place.
        /// </summary>
        /// <param name="propertyName"></param>
        protected virtual void OnPropertyChanged([CallerMemberName] string propertyName = null)
        {
            // The handler is copied to a local first so that an unsubscribe on another thread
            // between the null check and the call cannot lead to invoking null.
            PropertyChangedEventHandler handler = this.PropertyChanged;
            if (handler == null)
                return;

            var e = new PropertyChangedEventArgs(propertyName);
            handler(this, e);
        }

        #endregion
    }
}
