/// <summary>
/// Search filter for companies or people; unlike EntitySearchFilterTypeCom, it has no ALL member.
/// </summary>
public enum EntitySearchFilterType
{
    COMPANIES_ONLY, PEOPLE_ONLY
}
