Partial Class FRM_SETUP
    Inherits System.Windows.Forms.Form
#Region "Codice generato da Progettazione Windows Form "
    Public WithEvents Label9 As System.Windows.Forms.Label
	Public WithEvents _Fme_0 As System.Windows.Forms.Panel
	Public WithEvents Lbl_CopiaInCorso As System.Windows.Forms.Label
	Public WithEvents Label12 As System.Windows.Forms.Label
	Public WithEvents lbl_AggSystem32 As System.Windows.Forms.Label
	Public WithEvents _Fme_7 As System.Windows.Forms.Panel
    Public WithEvents Txt_ErroriInst As System.Windows.Forms.TextBox
    Public WithEvents Chk_Shortcut As System.Windows.Forms.CheckBox
	Public WithEvents _Fme_6 As System.Windows.Forms.Panel
    Public WithEvents Txt_SaWorkstation As System.Windows.Forms.TextBox
    Public WithEvents Txt_Database As System.Windows.Forms.TextBox
    Public WithEvents Txt_SaPassword As System.Windows.Forms.TextBox
    Public WithEvents Txt_SaLogin As System.Windows.Forms.TextBox
    Public WithEvents _Label6_5 As System.Windows.Forms.Label
    Public WithEvents Lbl_Database As System.Windows.Forms.Label
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents _Label6_3 As System.Windows.Forms.Label
    Public WithEvents _Label6_4 As System.Windows.Forms.Label
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
	Public WithEvents _Fme_3 As System.Windows.Forms.Panel
    Public WithEvents Txt_DirLocale As System.Windows.Forms.TextBox
    Public WithEvents Cmd_SfogliaClient As System.Windows.Forms.Button
	Public WithEvents Fme_DirLocale As System.Windows.Forms.GroupBox
	Public WithEvents Lbl_SpazioRichiestoW As System.Windows.Forms.Label
	Public WithEvents Lbl_SpazioDisponibileW As System.Windows.Forms.Label
	Public WithEvents Lbl_SpazioRichiesto As System.Windows.Forms.Label
	Public WithEvents Lbl_SpazioDisponibile As System.Windows.Forms.Label
	Public WithEvents _Fme_1 As System.Windows.Forms.Panel
	Public WithEvents _List4_ColumnHeader_1 As System.Windows.Forms.ColumnHeader
	Public WithEvents List4 As System.Windows.Forms.ListView
    Public WithEvents picListUser As System.Windows.Forms.PictureBox
    Public WithEvents picUser As System.Windows.Forms.PictureBox
    Public WithEvents picList As System.Windows.Forms.PictureBox
    Public WithEvents picLstComp As System.Windows.Forms.PictureBox
    Public WithEvents picListPath As System.Windows.Forms.PictureBox
    Public WithEvents _List3_ColumnHeader_1 As System.Windows.Forms.ColumnHeader
	Public WithEvents List3 As System.Windows.Forms.ListView
	Public WithEvents _List2_ColumnHeader_1 As System.Windows.Forms.ColumnHeader
	Public WithEvents List2 As System.Windows.Forms.ListView
    Public WithEvents picComp As System.Windows.Forms.PictureBox
    Public WithEvents picMinReq As System.Windows.Forms.PictureBox
    Public WithEvents picProc As System.Windows.Forms.PictureBox
    Public WithEvents ImageList1 As System.Windows.Forms.ImageList
	Public WithEvents _List1_ColumnHeader_1 As System.Windows.Forms.ColumnHeader
	Public WithEvents List1 As System.Windows.Forms.ListView
	Public WithEvents _Lbl_Install_11 As System.Windows.Forms.Label
	Public WithEvents _Lbl_Install_9 As System.Windows.Forms.Label
	Public WithEvents _Lbl_Install_10 As System.Windows.Forms.Label
	Public WithEvents _Lbl_Install_7 As System.Windows.Forms.Label
	Public WithEvents _Lbl_Install_6 As System.Windows.Forms.Label
	Public WithEvents _Lbl_Install_4 As System.Windows.Forms.Label
	Public WithEvents _Fme_8 As System.Windows.Forms.Panel
#End Region 
End Class
