/*
 * Describes named deserialization levels and keeps them in a list. Each
 * AvailableDeserializationLevel carries a name, a level string and a Descriptions object, and also
 * exposes the name and level through IAvailableDeserializationLevel.
 * AvailableDeserializationLevelCollection is an ObservableCollection of them that also serves the
 * interface-typed collection view, casting incoming items to the concrete class. Its Find looks an
 * entry up by name.
 */
using System;
using System.Collections.ObjectModel;
using System.Runtime.Serialization;
using SolraDex.AlyCE.MetaData.Validations;

namespace SolraDex.AlyCE.MetaData.Descriptors
{
    /// <summary>
    /// IsReference = true has the data-contract serializer write each instance once and refer back
    /// to it, so a level reached twice in one graph deserializes as one object.
    /// </summary>
    [DataContract(IsReference = true)]
    public class AvailableDeserializationLevel : IAvailableDeserializationLevel
    {
        #region Public Properties
        [DataMember]
        [Mandatory]
        [MaxTextLength(50)]
        public string DeserializationName { get; set; }

        [DataMember]
        [Mandatory]
        public string DeserializationLevel { get; set; }

        [DataMember]
        [Mandatory]
        public Descriptions Descriptions { get; set; }
        #endregion Public Properties

        #region IAvailableDeserializationLevel
        /// <summary>
        /// The explicit interface members read and write the same auto-properties as the public
        /// ones, so a value set through either view is seen by the other; Descriptions has no
        /// interface counterpart.
        /// </summary>
        string IAvailableDeserializationLevel.DeserializationName
        {
            get
            {
                return this.DeserializationName;
            }
            set
            {
                this.DeserializationName = value;
            }
        }

        string IAvailableDeserializationLevel.DeserializationLevel
        {
            get
            {
                return this.DeserializationLevel;
            }
            set
            {
                this.DeserializationLevel = value;
            }
        }
        #endregion IAvailableDeserializationLevel
    }
    public class AvailableDeserializationLevelCollection : ObservableCollection<AvailableDeserializationLevel>, IAvailableDeserializationLevelCollection
    {
        #region IAvailableDeserializationLevelCollection Members

        System.Collections.Generic.IEnumerator<IAvailableDeserializationLevel> System.Collections.Generic.IEnumerable<IAvailableDeserializationLevel>.GetEnumerator()
        {
            return this.GetEnumerator();
        }

        /// <summary>
        /// Because of the cast, an item that is an IAvailableDeserializationLevel but not an
        /// AvailableDeserializationLevel throws InvalidCastException. A valid item goes through the
        /// ObservableCollection's Add and raises CollectionChanged.
        /// </summary>
        void System.Collections.Generic.ICollection<IAvailableDeserializationLevel>.Add(IAvailableDeserializationLevel item)
        {
            this.Add((AvailableDeserializationLevel)item);
        }

        bool System.Collections.Generic.ICollection<IAvailableDeserializationLevel>.Contains(IAvailableDeserializationLevel item)
        {
            return this.Contains((AvailableDeserializationLevel)item);
        }

        /// <summary>
        /// Copies item i to array[arrayIndex + i], so three items with arrayIndex 2 land in slots
        /// 2, 3 and 4. If the array is too short, the loop throws IndexOutOfRangeException after
        /// writing the slots that fit.
        /// </summary>
        void System.Collections.Generic.ICollection<IAvailableDeserializationLevel>.CopyTo(IAvailableDeserializationLevel[] array, int arrayIndex)
        {
            for (int i = 0; i < this.Count; i++)
                array[arrayIndex + i] = this[i];
        }

        bool System.Collections.Generic.ICollection<IAvailableDeserializationLevel>.Remove(IAvailableDeserializationLevel item)
        {
            return this.Remove((AvailableDeserializationLevel)item);
        }

        bool System.Collections.Generic.ICollection<IAvailableDeserializationLevel>.IsReadOnly
        {
            get { return false; }
        }

        IAvailableDeserializationLevel IAvailableDeserializationLevelCollection.this[int index]
        {
            get { return this[index]; }
        }

        /// <summary>
        /// A linear scan in list order. It returns the first item whose DeserializationName equals
        /// key under case-sensitive ordinal ==, or null when nothing matches or the list is empty.
        /// A null key matches an item whose name is also null.
        /// </summary>
        public IAvailableDeserializationLevel Find(string key)
        {
            foreach (var item in this)
            {
                if (item.DeserializationName == key)
                    return item;
            }

            return null;
        }

        #endregion IAvailableDeserializationLevelCollection Members
    }
}
