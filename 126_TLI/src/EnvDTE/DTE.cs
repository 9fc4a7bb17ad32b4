namespace EnvDTE
{
    /// <summary>
    /// The Visual Studio automation object (the members come from _DTE).
    /// </summary>
    public interface DTE : _DTE
    {
    }

    /// <summary>
    /// A solution (the members come from _Solution).
    /// </summary>
    public interface Solution : _Solution
    {
    }
}
