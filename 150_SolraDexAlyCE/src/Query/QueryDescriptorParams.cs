/*
 * Holds a query's parameters in a list and finds them by Id. Every lookup compares Ids with
 * Equals, so it is case-sensitive. Insertion goes through Add(IQueryDescriptorParameter), which
 * rejects blank Ids and keeps Ids unique.
 */
using System.Collections;
using System.Collections.Generic;
using System.Linq;

namespace SolraDex.AlyCE.Query
{
    public class QueryDescriptorParams
    {
        private readonly List<IQueryDescriptorParameter> _parameters;

        public QueryDescriptorParams()
            : this(new List<IQueryDescriptorParameter>())
        {
        }

        public QueryDescriptorParams(List<IQueryDescriptorParameter> parameters)
        {
            // The list is kept by reference, not copied, and any duplicates already in it are not
            // checked.
            _parameters = parameters;
        }

        #region Properties

        public IQueryDescriptorParameter this[int index]
        {
            get { return _parameters[index]; }
        }

        public IQueryDescriptorParameter this[string id]
        {
            // SingleOrDefault gives null when no Id matches and throws if several do.
            get { return _parameters.SingleOrDefault(p => p.Id.Equals(id)); }
        }

        public IQueryDescriptorParameter this[object id]
        {
            // An id that is not a string never equals a string Id, so the result is null.
            get { return _parameters.SingleOrDefault(p => p.Id.Equals(id)); }
        }

        public int Count
        {
            get { return _parameters.Count; }
        }

        #endregion Properties

        public IEnumerator<IQueryDescriptorParameter> GetEnumerator()
        {
            return _parameters.GetEnumerator();
        }

        public void Add(string parameterId, object value)
        {
            if (string.IsNullOrWhiteSpace(parameterId))
            {
                throw new System.ArgumentNullException("parameterId");
            }
            IQueryDescriptorParameter par = new QueryDescriptorParameter() {
                Id = parameterId,
                Value = value
            };
            Add(par);
        }

        public void Add(IQueryDescriptorParameter par)
        {
            if (string.IsNullOrWhiteSpace(par.Id))
            {
                throw new System.ArgumentNullException("par");
            }
            if (Contains(par.Id))
            {
                // A repeat with an equal value (object.Equals, so two nulls match) is ignored. For
                // example, adding ("a", 1) twice keeps one entry, while then adding ("a", 2)
                // throws.
                if (System.Object.Equals(this[par.Id].Value, par.Value))
                {
                     return;
                }
                throw new System.ArgumentException(string.Format("esiste già un parametro con nome '{0}' ma con valore diverso", par.Id), "par");
            }
            _parameters.Add(par);
        }

        public void Remove(IQueryDescriptorParameter descriptorParameter)
        {
            _parameters.Remove(descriptorParameter);
        }

        public bool Contains(string id)
        {
            return _parameters.Exists(p => p.Id.Equals(id));
        }
    }
}
