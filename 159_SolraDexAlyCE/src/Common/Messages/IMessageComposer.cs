using System.Collections.Generic;
using SolraDex.AlyCE.Shared.Messages;
using System.Globalization;

namespace SolraDex.AlyCE.Common.Messages
{
  /// <summary>
  /// The description is composed from a numeric code with placeholder arguments. Lookups by
  /// description need the culture because the texts are localized.
  /// </summary>
  public interface IMessageComposer
  {
    string GetDescriptionFromCode(long key, params string[] args);
    long GetCodeFromDescription(string description, CultureInfo ci);
    IList<ThesaurusData> GetDescriptionsFromIdVociTS(params long[] idVociTS); 
  }

  /// <summary>
  /// These variants bypass the cache and query directly on each call.
  /// </summary>
  public interface IMessageComposerWithoutCache
  {
    IDictionary<long, string> GetDescriptionsFromCodes(IEnumerable<long?> keys, long? idVoceTS = null);
    string GetDescriptionFromCode(long key);
    long GetCodeFromDescription(string description, CultureInfo ci);
    IEnumerable<long> GetCodesFromIdVoceTS(long idVoceTS);
  }

  /// <summary>
  /// CacheDescriptionsFromCodes runs a preload query. Null keys in the input are accepted by the
  /// signature.
  /// </summary>
  public interface IMessageComposerWithCache : IMessageComposer
  {
    // suddivisione per dividere le interfacce nei metodi che comportano una query di preload in cache da quelle che lo evitano
    IDictionary<long, string> CacheDescriptionsFromCodes(IEnumerable<long?> keys, long? idVoceTS = null);
  }
}
