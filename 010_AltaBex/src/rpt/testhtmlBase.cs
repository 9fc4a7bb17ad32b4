namespace AltaBex.rpt
{
    /// <summary>
    /// Base class of the connection test page template (testhtml): the text-template base that the
    /// configuration report (ReportBase) already holds.
    /// </summary>
    public class testhtmlBase : ReportBase
    {
    }
}
