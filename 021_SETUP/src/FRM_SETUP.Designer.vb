Partial Class FRM_SETUP
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        VERSIONEAPP = False
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    Public WithEvents _Lbl_Welcome_0 As System.Windows.Forms.Label
    Public WithEvents _Pic_LogoGE_0 As System.Windows.Forms.Panel
    Public WithEvents _Label13_2 As System.Windows.Forms.Label
    Public WithEvents _Lbl_Install_13 As System.Windows.Forms.Label
    Public WithEvents _Pic_LogoGS_0 As System.Windows.Forms.PictureBox
    Public WithEvents _Lbl_Install_5 As System.Windows.Forms.Label
    Public WithEvents _Label13_0 As System.Windows.Forms.Label
    Public WithEvents _Lbl_Install_3 As System.Windows.Forms.Label
    Public WithEvents _Lbl_Install_1 As System.Windows.Forms.Label
    Public WithEvents _Lbl_Install_0 As System.Windows.Forms.Label
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents _Fme_0 As System.Windows.Forms.Panel
    Public WithEvents Text2 As System.Windows.Forms.TextBox
    Public WithEvents _TXT_MSDEPWD_0 As System.Windows.Forms.TextBox
    Public WithEvents CHK_BLANKPWD As System.Windows.Forms.CheckBox
    Public WithEvents _TXT_MSDEPWD_1 As System.Windows.Forms.TextBox
    Public WithEvents _Label6_1 As System.Windows.Forms.Label
    Public WithEvents _Label6_0 As System.Windows.Forms.Label
    Public WithEvents Frame5 As System.Windows.Forms.GroupBox
    Public WithEvents Txt_DirMSDE As System.Windows.Forms.TextBox
    Public WithEvents Cmd_SfogliaMSDE As System.Windows.Forms.Button
    Public WithEvents CHK_MSDEDEFAULT As System.Windows.Forms.CheckBox
    Public WithEvents TXT_INSTANCENAME As System.Windows.Forms.TextBox
    Public WithEvents Label18 As System.Windows.Forms.Label
    Public WithEvents Frame4 As System.Windows.Forms.GroupBox
    Public WithEvents lbl_prodottoSql As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Lbl_SpazioRichMSDE As System.Windows.Forms.Label
    Public WithEvents Lbl_SpazioDispMSDE As System.Windows.Forms.Label
    Public WithEvents _Fme_9 As System.Windows.Forms.Panel
    Public WithEvents Txt_ErroriInst As System.Windows.Forms.TextBox
    Public WithEvents Chk_Shortcut As System.Windows.Forms.CheckBox
    Public WithEvents _Fme_11 As System.Windows.Forms.Panel
    Public WithEvents Cmd_Indietro As System.Windows.Forms.Button
    Public WithEvents Cmd_Avanti As System.Windows.Forms.Button
    Public WithEvents Cmd_Fine As System.Windows.Forms.Button
    Public WithEvents Bar_Progress As System.Windows.Forms.ProgressBar
    Public WithEvents Fme_Pulsantiera As System.Windows.Forms.Panel
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents _Lbl_Commento_1 As System.Windows.Forms.Label
    Public WithEvents Pic_CommentoGE As System.Windows.Forms.Panel
    Public WithEvents _Lbl_Commento_0 As System.Windows.Forms.Label
    Public WithEvents Pic_CommentoGS As System.Windows.Forms.Panel
    Public WithEvents CMD_ADVRESTORE As System.Windows.Forms.Button
    Public WithEvents _OPT_INDDATABASE_0 As System.Windows.Forms.RadioButton
    Public WithEvents _OPT_INDDATABASE_1 As System.Windows.Forms.RadioButton
    Public WithEvents TXT_DBVUOTO As System.Windows.Forms.TextBox
    Public WithEvents Frame6 As System.Windows.Forms.GroupBox
    Public WithEvents LBL_STATUS As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Lbl_SpazioRichBackup As System.Windows.Forms.Label
    Public WithEvents Lbl_SpazioDispBackup As System.Windows.Forms.Label
    Public WithEvents _Fme_10 As System.Windows.Forms.Panel
    Public WithEvents txt_riep As System.Windows.Forms.TextBox
    Public WithEvents lbl_AggSystem32 As System.Windows.Forms.Label
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents Lbl_CopiaInCorso As System.Windows.Forms.Label
End Class
