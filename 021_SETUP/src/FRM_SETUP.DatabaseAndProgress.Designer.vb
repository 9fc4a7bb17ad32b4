Partial Class FRM_SETUP
    Inherits System.Windows.Forms.Form

    Public WithEvents Cmd_SfogliaDataPath As System.Windows.Forms.Button
    Public WithEvents Txt_BackupDataPhysicalFile As System.Windows.Forms.TextBox
    Public WithEvents _Fme_6 As System.Windows.Forms.Panel
    Public WithEvents Lbl_DBCorrente As System.Windows.Forms.Label
    Public WithEvents Image1 As System.Windows.Forms.PictureBox
    Public WithEvents Cmd_EseguiScript As System.Windows.Forms.Button
    Public WithEvents Cmd_Nascondi As System.Windows.Forms.Button
    Public WithEvents Txt_ErrScript As System.Windows.Forms.TextBox
    Public WithEvents _Tab_Script_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents Tab_Script As System.Windows.Forms.TabControl
    Public WithEvents Cmd_DettagliDB As System.Windows.Forms.Button
    Public WithEvents Cmd_AllineaDB As System.Windows.Forms.Button
    Public WithEvents Cmb_Database As System.Windows.Forms.ComboBox
    Public WithEvents Cmd_Ripristino As System.Windows.Forms.Button
    Public WithEvents Lbl_DatabaseServer As System.Windows.Forms.Label
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents Lbl_VersioneDB As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents _Fme_7 As System.Windows.Forms.Panel
    Public WithEvents LST_RIEPILOGO As System.Windows.Forms.ListBox
    Public WithEvents _Lvw_Moduli_ColumnHeader_1 As System.Windows.Forms.ColumnHeader
    Public WithEvents Lvw_Moduli As System.Windows.Forms.ListView
    Public WithEvents LBL_ModuloCorrente As System.Windows.Forms.Label
    Public WithEvents Lbl_InCorso As System.Windows.Forms.Label
    Public WithEvents _Fme_8 As System.Windows.Forms.Panel
End Class
