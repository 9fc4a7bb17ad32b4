/// <summary>
/// Company entry that pairs dati_anagrafici with dati_attivita objects.
/// </summary>
public class Company
{
    public CompanyAnagData dati_anagrafici { get; set; }
    public CompanyActivityData dati_attivita { get; set; }
}
