/*
 * Chooses the descriptor adapter for the 'next' layout, initializes it and returns it as the
 * replacement form descriptor. The adapters are tried in a fixed order, and the first one whose
 * CanHandle returns true is used. If none accepts the form, an ArgumentException naming the form
 * is thrown.
 */
using System;
using SolraDex.AlyCE.UI.Common.Components.Collections;
using SolraDex.AlyCE.UI.Common.Descriptors.Base;

namespace SolraDex.AlyCE.UI.Metadata
{
    public class NextLayoutTransformer : ILayoutTransformer
    {
        private readonly IFormDescriptor _formDescriptor;

        public NextLayoutTransformer(IFormDescriptor formDescriptor)
        {
            if (formDescriptor == null)
                throw new ArgumentNullException("formDescriptor");

            _formDescriptor = formDescriptor;
        }

        /// <summary>
        /// Transforma la Form in una nuova Descriptor adatto per il
        /// <see cref="SolraDex.AlyCE.UI.Common.Components.BaseForm"/> "NextLayout"
        /// </summary>
        /// <returns><see cref="IFormDescriptor"/> obj </returns>
        public IFormDescriptor Transform()
        {
            BaseFormDescriptorAdapter adapter = TakeAdapter();
            adapter.Init();
            
            return adapter;
        }

        /// <summary>
        /// The sidebar menu adapter is tried first, so a form with both a sidebar menu and a
        /// sidebar container is handled as a menu form.
        /// </summary>
        private BaseFormDescriptorAdapter TakeAdapter()
        {
            // !!! ORDINE IMPORTANTE !!! 
            BaseFormDescriptorAdapter result = new SideBarMenuFormDescriptorAdapter(_formDescriptor);
            if(result.CanHandle())
                return result;

            result = new SideBarContainerFormDescriptorAdapter(_formDescriptor);
            if (result.CanHandle())
                return result;

            string formName = _formDescriptor.FormInfo.FormName;
            throw new ArgumentException(string.Format("no handler found for '{0}'", formName));
        }
    }
}
