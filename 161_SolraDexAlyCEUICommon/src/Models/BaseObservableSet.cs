using System.Collections.Generic;

namespace SolraDex.AlyCE.UI.Common.Models
{
    /// <summary>
    /// Classe <see cref="BaseObservableList{T}"/> con politica di inserimento delle chiavi uniche.
    /// </summary>
    /// <typeparam name="T">il tipo di dato nella collezione.</typeparam>
    public abstract class BaseObservableSet<T> : BaseObservableList<T>
    {
        /// <summary>
        /// costruttore predefinito della classe.
        /// </summary>
        protected BaseObservableSet() : base()
        {
        }

        /// <summary>
        /// costruisce un'istanza da una collezione di elementi.
        /// </summary> 
        /// <param name="enumerable">la sequenza di elementi.</param>
        protected BaseObservableSet(IEnumerable<T> enumerable) : base(enumerable)
        {
        }

        /// <summary>
        /// inserisce ad un indice dato un elemento.
        /// </summary>
        /// <param name="index">indice ove inserire l'elemento.</param>
        /// <param name="item">elemento da inserire.</param>
        protected override void InsertItem(int index, T item)
        {
            if(base.Contains(item))
            {
                Logger.Debug("item '{0}' already present at index '{1}'", item, index);
                return;
            }

            base.InsertItem(index, item);
        }
    }
}
