' Adds COM registration hooks to this user control. When the assembly is registered or
' unregistered for COM, the runtime calls the two shared methods below with the type involved, and
' each hands that type to ComRegistration.
#Region "Imports"
Imports System.ComponentModel
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors.Popup
Imports DevExpress.Utils
Imports DevExpress.Utils.Win
Imports DevExpress.XtraBars
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraPivotGrid
Imports DevExpress.PivotGrid.OLAP.Query
Imports DevExpress.Data.PivotGrid
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Drawing
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
#End Region

Partial Public Class InteropUserControl
    Inherits System.Windows.Forms.UserControl

#Region "Variables"
#End Region

#Region "Com"
#Region "Registration"
    ''' <summary>
    ''' The runtime finds this method by its attribute, so it can stay Private. EditorBrowsable
    ''' keeps it out of IntelliSense.
    ''' </summary>
    <System.Runtime.InteropServices.ComRegisterFunction()> _
    <EditorBrowsable(EditorBrowsableState.Never)> _
    Private Shared Sub Register(ByVal t As Type)
        ComRegistration.RegisterControl(t)
    End Sub

    ''' <summary>
    ''' This is the counterpart to Register, called with the type when the assembly is unregistered.
    ''' </summary>
    <System.Runtime.InteropServices.ComUnregisterFunction()> _
    <EditorBrowsable(EditorBrowsableState.Never)> _
    Private Shared Sub Unregister(ByVal t As Type)
        ComRegistration.UnregisterControl(t)
    End Sub
#End Region
#End Region

#Region "Interface Events"


#End Region

End Class
