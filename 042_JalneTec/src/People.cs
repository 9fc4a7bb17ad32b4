/// <summary>
/// Person entry in EntitySearchResult that wraps a PeopleAnagData record.
/// </summary>
public class People
{
    public PeopleAnagData dati_anagrafici { get; set; }
}
