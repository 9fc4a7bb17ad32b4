// Stand-in for WPF's System.Windows.Visibility (PresentationCore), which Mono lacks: the state of a
// control that 010's install phases keep (Fase.Stato, Fase.Esito).
namespace System.Windows
{
    public enum Visibility : byte
    {
        Visible = 0,
        Hidden = 1,
        Collapsed = 2
    }
}
