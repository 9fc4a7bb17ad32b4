Partial Class MainForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabConnessione As System.Windows.Forms.TabPage
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lstDatabaseName As System.Windows.Forms.ListView
    Friend WithEvents btnRemove As System.Windows.Forms.Button
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents txbDatabase As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txbPassword As System.Windows.Forms.TextBox
    Friend WithEvents txbUtente As System.Windows.Forms.TextBox
    Friend WithEvents txbServer As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TabEventi As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents lblMin1 As System.Windows.Forms.Label
    Friend WithEvents txbLastExecSingle As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txbMinutesSingle As System.Windows.Forms.TextBox
    Friend WithEvents txbHoursSingle As System.Windows.Forms.TextBox
    Friend WithEvents txbIntSingle As System.Windows.Forms.TextBox
    Friend WithEvents rbtnDaySingle As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnIntSingle As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnDisableSingle As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents btnOpenFileDialog As System.Windows.Forms.Button
    Friend WithEvents txbFilelog As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents lblMin2 As System.Windows.Forms.Label
    Friend WithEvents txbLastExecGroup As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txbMinutesGroup As System.Windows.Forms.TextBox
    Friend WithEvents txbHoursGroup As System.Windows.Forms.TextBox
    Friend WithEvents txbIntGroup As System.Windows.Forms.TextBox
    Friend WithEvents rbtnDayGroup As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnIntGroup As System.Windows.Forms.RadioButton

End Class
