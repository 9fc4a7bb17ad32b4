/// <summary>
/// Settings holder for source, destination and Crystal directories, an upgrade indicator and an app
/// version.
/// </summary>
public class GEConfiguration
{
    public string DirectoryDestination { get; set; }
    public string DirectorySource { get; set; }
    public string DirectoryCrystal { get; set; }
    public int UpgradeIndicator { get; set; }
    public string AppVersion { get; set; }
}
