/*
 * Resolves texts from thesaurus ids: a whole IDescriptions from an IDescriptionsId, or a list of
 * items from nullable ids, each with an overload taking a CultureInfo. It also maps a description
 * back to a code and lists the codes for an idVoceTS.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using SolraDex.AlyCE.Common.Interfaces;
using SolraDex.AlyCE.MetaData.Resources;
using SolraDex.AlyCE.Shared.Messages;

namespace SolraDex.AlyCE.MetaData.Descriptors {
  public interface IThesaurusProvider {
    IDescriptions RetrieveDescriptions(IDescriptionsId descriptions);

    IDescriptions RetrieveDescriptions(IDescriptionsId descriptions, CultureInfo ci);

    IList<ThesaurusItem> RetrieveDescriptions(IEnumerable<Nullable<long>> ids);

    IList<ThesaurusItem> RetrieveDescriptions(IEnumerable<Nullable<long>> ids, CultureInfo ci);

    long RetrieveCodeFromDescription(string description, CultureInfo ci);

    IList<long> RetrieveCodesFromIdVociTS(long idVoceTS);
  }
}
