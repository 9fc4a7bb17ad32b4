Imports SolraDex.Interceptor.PropertyCodes

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GestioneConnessioni
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GestioneConnessioni))
        Me.ConnessioniBindingNavigator = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.BindingNavigatorAddNewItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorCountItem = New System.Windows.Forms.ToolStripLabel()
        Me.BindingNavigatorDeleteItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMoveFirstItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMovePreviousItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorPositionItem = New System.Windows.Forms.ToolStripTextBox()
        Me.BindingNavigatorSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorMoveNextItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMoveLastItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ConnessioniBindingNavigatorSaveItem = New System.Windows.Forms.ToolStripButton()
        Me.ConnessioniBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.NomeDbTextBox = New System.Windows.Forms.TextBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.ServerTextBox = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.SqlPasswordTextBox = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.UtenteSqlTextBox = New System.Windows.Forms.TextBox()
        Me.ConnessioniDataGridView = New System.Windows.Forms.DataGridView()
        Me.CodiceDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ServerDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NomeDbDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.UtenteSqlDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Dim label10 As System.Windows.Forms.Label = New System.Windows.Forms.Label()
        Dim label3 As System.Windows.Forms.Label = New System.Windows.Forms.Label()
        Dim label9 As System.Windows.Forms.Label = New System.Windows.Forms.Label()
        Dim label8 As System.Windows.Forms.Label = New System.Windows.Forms.Label()
        Dim nomeDbLabel As System.Windows.Forms.Label = New System.Windows.Forms.Label()
        Dim label7 As System.Windows.Forms.Label = New System.Windows.Forms.Label()
        Dim serverLabel As System.Windows.Forms.Label = New System.Windows.Forms.Label()
        Dim label6 As System.Windows.Forms.Label = New System.Windows.Forms.Label()
        Dim sqlPasswordLabel As System.Windows.Forms.Label = New System.Windows.Forms.Label()
        Dim label5 As System.Windows.Forms.Label = New System.Windows.Forms.Label()
        Dim utenteSqlLabel As System.Windows.Forms.Label = New System.Windows.Forms.Label()
        CType(Me.ConnessioniBindingNavigator, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ConnessioniBindingNavigator.SuspendLayout()
        CType(Me.ConnessioniBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ConnessioniDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ConnessioniBindingNavigator
        '
        Me.ConnessioniBindingNavigator.AddNewItem = Me.BindingNavigatorAddNewItem
        Me.ConnessioniBindingNavigator.BindingSource = Me.ConnessioniBindingSource
        Me.ConnessioniBindingNavigator.CountItem = Me.BindingNavigatorCountItem
        Me.ConnessioniBindingNavigator.DeleteItem = Me.BindingNavigatorDeleteItem
        Me.ConnessioniBindingNavigator.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BindingNavigatorMoveFirstItem, Me.BindingNavigatorMovePreviousItem, Me.BindingNavigatorSeparator, Me.BindingNavigatorPositionItem, Me.BindingNavigatorCountItem, Me.BindingNavigatorSeparator1, Me.BindingNavigatorMoveNextItem, Me.BindingNavigatorMoveLastItem, Me.BindingNavigatorSeparator2, Me.BindingNavigatorAddNewItem, Me.BindingNavigatorDeleteItem, Me.ConnessioniBindingNavigatorSaveItem})
        Me.ConnessioniBindingNavigator.Location = New System.Drawing.Point(0, 0)
        Me.ConnessioniBindingNavigator.MoveFirstItem = Me.BindingNavigatorMoveFirstItem
        Me.ConnessioniBindingNavigator.MoveLastItem = Me.BindingNavigatorMoveLastItem
        Me.ConnessioniBindingNavigator.MoveNextItem = Me.BindingNavigatorMoveNextItem
        Me.ConnessioniBindingNavigator.MovePreviousItem = Me.BindingNavigatorMovePreviousItem
        Me.ConnessioniBindingNavigator.Name = "ConnessioniBindingNavigator"
        Me.ConnessioniBindingNavigator.PositionItem = Me.BindingNavigatorPositionItem
        Me.ConnessioniBindingNavigator.Size = New System.Drawing.Size(574, 25)
        Me.ConnessioniBindingNavigator.TabIndex = 0
        Me.ConnessioniBindingNavigator.Text = "BindingNavigator1"
        '
        'BindingNavigatorAddNewItem
        '
        Me.BindingNavigatorAddNewItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorAddNewItem.Image = CType(resources.GetObject("BindingNavigatorAddNewItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorAddNewItem.Name = "BindingNavigatorAddNewItem"
        Me.BindingNavigatorAddNewItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorAddNewItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorAddNewItem.Text = "Add new"
        '
        'BindingNavigatorCountItem
        '
        Me.BindingNavigatorCountItem.Name = "BindingNavigatorCountItem"
        Me.BindingNavigatorCountItem.Size = New System.Drawing.Size(36, 22)
        Me.BindingNavigatorCountItem.Text = "of {0}"
        Me.BindingNavigatorCountItem.ToolTipText = "Total number of items"
        '
        'BindingNavigatorDeleteItem
        '
        Me.BindingNavigatorDeleteItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorDeleteItem.Image = CType(resources.GetObject("BindingNavigatorDeleteItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorDeleteItem.Name = "BindingNavigatorDeleteItem"
        Me.BindingNavigatorDeleteItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorDeleteItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorDeleteItem.Text = "Delete"
        '
        'BindingNavigatorMoveFirstItem
        '
        Me.BindingNavigatorMoveFirstItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveFirstItem.Image = CType(resources.GetObject("BindingNavigatorMoveFirstItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMoveFirstItem.Name = "BindingNavigatorMoveFirstItem"
        Me.BindingNavigatorMoveFirstItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveFirstItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMoveFirstItem.Text = "Move first"
        '
        'BindingNavigatorMovePreviousItem
        '
        Me.BindingNavigatorMovePreviousItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMovePreviousItem.Image = CType(resources.GetObject("BindingNavigatorMovePreviousItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMovePreviousItem.Name = "BindingNavigatorMovePreviousItem"
        Me.BindingNavigatorMovePreviousItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMovePreviousItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMovePreviousItem.Text = "Move previous"
        '
        'BindingNavigatorSeparator
        '
        Me.BindingNavigatorSeparator.Name = "BindingNavigatorSeparator"
        Me.BindingNavigatorSeparator.Size = New System.Drawing.Size(6, 25)
        '
        'BindingNavigatorPositionItem
        '
        Me.BindingNavigatorPositionItem.AccessibleName = "Position"
        Me.BindingNavigatorPositionItem.AutoSize = False
        Me.BindingNavigatorPositionItem.Name = "BindingNavigatorPositionItem"
        Me.BindingNavigatorPositionItem.Size = New System.Drawing.Size(50, 21)
        Me.BindingNavigatorPositionItem.Text = "0"
        Me.BindingNavigatorPositionItem.ToolTipText = "Current position"
        '
        'BindingNavigatorSeparator1
        '
        Me.BindingNavigatorSeparator1.Name = "BindingNavigatorSeparator1"
        Me.BindingNavigatorSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'BindingNavigatorMoveNextItem
        '
        Me.BindingNavigatorMoveNextItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveNextItem.Image = CType(resources.GetObject("BindingNavigatorMoveNextItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMoveNextItem.Name = "BindingNavigatorMoveNextItem"
        Me.BindingNavigatorMoveNextItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveNextItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMoveNextItem.Text = "Move next"
        '
        'BindingNavigatorMoveLastItem
        '
        Me.BindingNavigatorMoveLastItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveLastItem.Image = CType(resources.GetObject("BindingNavigatorMoveLastItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMoveLastItem.Name = "BindingNavigatorMoveLastItem"
        Me.BindingNavigatorMoveLastItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveLastItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMoveLastItem.Text = "Move last"
        '
        'BindingNavigatorSeparator2
        '
        Me.BindingNavigatorSeparator2.Name = "BindingNavigatorSeparator2"
        Me.BindingNavigatorSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'ConnessioniBindingNavigatorSaveItem
        '
        Me.ConnessioniBindingNavigatorSaveItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ConnessioniBindingNavigatorSaveItem.Image = CType(resources.GetObject("ConnessioniBindingNavigatorSaveItem.Image"), System.Drawing.Image)
        Me.ConnessioniBindingNavigatorSaveItem.Name = "ConnessioniBindingNavigatorSaveItem"
        Me.ConnessioniBindingNavigatorSaveItem.Size = New System.Drawing.Size(23, 22)
        Me.ConnessioniBindingNavigatorSaveItem.Text = "Save Data"
        '
        'ConnessioniBindingSource
        '
        Me.ConnessioniBindingSource.DataSource = GetType(Connessione)
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(100, 323)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Visible = False
        Me.TextBox7.Size = New System.Drawing.Size(314, 20)
        Me.TextBox7.TabIndex = 39
        '
        'TextBox1
        '
        Me.TextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ConnessioniBindingSource, "Descrizione", True))
        Me.TextBox1.Location = New System.Drawing.Point(100, 323)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(314, 20)
        Me.TextBox1.TabIndex = 40
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(100, 245)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(100, 20)
        Me.TextBox6.TabIndex = 26
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(314, 271)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Visible = False
        Me.TextBox5.Size = New System.Drawing.Size(100, 20)
        Me.TextBox5.TabIndex = 30
        '
        'NomeDbTextBox
        '
        Me.NomeDbTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ConnessioniBindingSource, "NomeDb", True))
        Me.NomeDbTextBox.Location = New System.Drawing.Point(314, 271)
        Me.NomeDbTextBox.Name = "NomeDbTextBox"
        Me.NomeDbTextBox.Size = New System.Drawing.Size(100, 20)
        Me.NomeDbTextBox.TabIndex = 31
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(100, 271)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Visible = False
        Me.TextBox4.Size = New System.Drawing.Size(100, 20)
        Me.TextBox4.TabIndex = 29
        '
        'ServerTextBox
        '
        Me.ServerTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ConnessioniBindingSource, "Server", True))
        Me.ServerTextBox.Location = New System.Drawing.Point(100, 271)
        Me.ServerTextBox.Name = "ServerTextBox"
        Me.ServerTextBox.Size = New System.Drawing.Size(100, 20)
        Me.ServerTextBox.TabIndex = 28
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(314, 297)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Visible = False
        Me.TextBox3.Size = New System.Drawing.Size(100, 20)
        Me.TextBox3.TabIndex = 35
        '
        'SqlPasswordTextBox
        '
        Me.SqlPasswordTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ConnessioniBindingSource, "SqlPassword", True))
        Me.SqlPasswordTextBox.Location = New System.Drawing.Point(314, 297)
        Me.SqlPasswordTextBox.Name = "SqlPasswordTextBox"
        Me.SqlPasswordTextBox.Size = New System.Drawing.Size(100, 20)
        Me.SqlPasswordTextBox.TabIndex = 36
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(100, 297)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Visible = False
        Me.TextBox2.Size = New System.Drawing.Size(100, 20)
        Me.TextBox2.TabIndex = 33
        '
        'UtenteSqlTextBox
        '
        Me.UtenteSqlTextBox.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.ConnessioniBindingSource, "UtenteSql", True))
        Me.UtenteSqlTextBox.Location = New System.Drawing.Point(100, 297)
        Me.UtenteSqlTextBox.Name = "UtenteSqlTextBox"
        Me.UtenteSqlTextBox.Size = New System.Drawing.Size(100, 20)
        Me.UtenteSqlTextBox.TabIndex = 34
        '
        'ConnessioniDataGridView
        '
        Me.ConnessioniDataGridView.AutoGenerateColumns = False
        Me.ConnessioniDataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CodiceDataGridViewTextBoxColumn, Me.ServerDataGridViewTextBoxColumn, Me.NomeDbDataGridViewTextBoxColumn, Me.UtenteSqlDataGridViewTextBoxColumn, Me.DataGridViewTextBoxColumn14})
        Me.ConnessioniDataGridView.DataSource = Me.ConnessioniBindingSource
        Me.ConnessioniDataGridView.Location = New System.Drawing.Point(8, 28)
        Me.ConnessioniDataGridView.Name = "ConnessioniDataGridView"
        Me.ConnessioniDataGridView.Size = New System.Drawing.Size(554, 205)
        Me.ConnessioniDataGridView.TabIndex = 27
        '
        'CodiceDataGridViewTextBoxColumn
        '
        Me.CodiceDataGridViewTextBoxColumn.DataPropertyName = "Codice"
        Me.CodiceDataGridViewTextBoxColumn.HeaderText = "Codice"
        Me.CodiceDataGridViewTextBoxColumn.Name = "CodiceDataGridViewTextBoxColumn"
        Me.CodiceDataGridViewTextBoxColumn.Width = 50
        '
        'ServerDataGridViewTextBoxColumn
        '
        Me.ServerDataGridViewTextBoxColumn.DataPropertyName = "Server"
        Me.ServerDataGridViewTextBoxColumn.HeaderText = "Server"
        Me.ServerDataGridViewTextBoxColumn.Name = "ServerDataGridViewTextBoxColumn"
        Me.ServerDataGridViewTextBoxColumn.Width = 80
        '
        'NomeDbDataGridViewTextBoxColumn
        '
        Me.NomeDbDataGridViewTextBoxColumn.DataPropertyName = "NomeDb"
        Me.NomeDbDataGridViewTextBoxColumn.HeaderText = "Nome base dati"
        Me.NomeDbDataGridViewTextBoxColumn.Name = "NomeDbDataGridViewTextBoxColumn"
        '
        'UtenteSqlDataGridViewTextBoxColumn
        '
        Me.UtenteSqlDataGridViewTextBoxColumn.DataPropertyName = "UtenteSql"
        Me.UtenteSqlDataGridViewTextBoxColumn.HeaderText = "Utente sql"
        Me.UtenteSqlDataGridViewTextBoxColumn.Name = "UtenteSqlDataGridViewTextBoxColumn"
        '
        'DataGridViewTextBoxColumn14
        '
        Me.DataGridViewTextBoxColumn14.DataPropertyName = "Descrizione"
        Me.DataGridViewTextBoxColumn14.HeaderText = "Descrizione"
        Me.DataGridViewTextBoxColumn14.Name = "DataGridViewTextBoxColumn14"
        Me.DataGridViewTextBoxColumn14.Width = 160
        '
        'label10
        '
        label10.AutoSize = True
        label10.Location = New System.Drawing.Point(20, 326)
        label10.Name = "Label10"
        label10.Size = New System.Drawing.Size(65, 13)
        label10.TabIndex = 47
        label10.Text = "Descrizione:"
        '
        'label3
        '
        label3.AutoSize = True
        label3.Location = New System.Drawing.Point(20, 326)
        label3.Name = "Label3"
        label3.Size = New System.Drawing.Size(65, 13)
        label3.TabIndex = 48
        label3.Text = "Descrizione:"
        '
        'label9
        '
        label9.AutoSize = True
        label9.Location = New System.Drawing.Point(20, 248)
        label9.Name = "Label9"
        label9.Size = New System.Drawing.Size(43, 13)
        label9.TabIndex = 32
        label9.Text = "Codice:"
        '
        'label8
        '
        label8.AutoSize = True
        label8.Location = New System.Drawing.Point(234, 274)
        label8.Name = "Label8"
        label8.Size = New System.Drawing.Size(55, 13)
        label8.TabIndex = 37
        label8.Text = "Nome Db:"
        '
        'nomeDbLabel
        '
        nomeDbLabel.AutoSize = True
        nomeDbLabel.Location = New System.Drawing.Point(234, 274)
        nomeDbLabel.Name = "NomeDbLabel"
        nomeDbLabel.Size = New System.Drawing.Size(55, 13)
        nomeDbLabel.TabIndex = 38
        nomeDbLabel.Text = "Nome Db:"
        '
        'label7
        '
        label7.AutoSize = True
        label7.Location = New System.Drawing.Point(20, 274)
        label7.Name = "Label7"
        label7.Size = New System.Drawing.Size(41, 13)
        label7.TabIndex = 41
        label7.Text = "Server:"
        '
        'serverLabel
        '
        serverLabel.AutoSize = True
        serverLabel.Location = New System.Drawing.Point(20, 274)
        serverLabel.Name = "ServerLabel"
        serverLabel.Size = New System.Drawing.Size(41, 13)
        serverLabel.TabIndex = 42
        serverLabel.Text = "Server:"
        '
        'label6
        '
        label6.AutoSize = True
        label6.Location = New System.Drawing.Point(234, 300)
        label6.Name = "Label6"
        label6.Size = New System.Drawing.Size(74, 13)
        label6.TabIndex = 44
        label6.Text = "Sql Password:"
        '
        'sqlPasswordLabel
        '
        sqlPasswordLabel.AutoSize = True
        sqlPasswordLabel.Location = New System.Drawing.Point(234, 300)
        sqlPasswordLabel.Name = "SqlPasswordLabel"
        sqlPasswordLabel.Size = New System.Drawing.Size(74, 13)
        sqlPasswordLabel.TabIndex = 43
        sqlPasswordLabel.Text = "Sql Password:"
        '
        'label5
        '
        label5.AutoSize = True
        label5.Location = New System.Drawing.Point(20, 300)
        label5.Name = "Label5"
        label5.Size = New System.Drawing.Size(60, 13)
        label5.TabIndex = 46
        label5.Text = "Utente Sql:"
        '
        'utenteSqlLabel
        '
        utenteSqlLabel.AutoSize = True
        utenteSqlLabel.Location = New System.Drawing.Point(20, 300)
        utenteSqlLabel.Name = "UtenteSqlLabel"
        utenteSqlLabel.Size = New System.Drawing.Size(60, 13)
        utenteSqlLabel.TabIndex = 45
        utenteSqlLabel.Text = "Utente Sql:"
        '
        'GestioneConnessioni
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(574, 356)
        Me.Controls.Add(label10)
        Me.Controls.Add(Me.TextBox7)
        Me.Controls.Add(label3)
        Me.Controls.Add(label9)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.TextBox6)
        Me.Controls.Add(label8)
        Me.Controls.Add(Me.TextBox5)
        Me.Controls.Add(nomeDbLabel)
        Me.Controls.Add(label7)
        Me.Controls.Add(Me.NomeDbTextBox)
        Me.Controls.Add(Me.TextBox4)
        Me.Controls.Add(serverLabel)
        Me.Controls.Add(label6)
        Me.Controls.Add(Me.ServerTextBox)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(sqlPasswordLabel)
        Me.Controls.Add(label5)
        Me.Controls.Add(Me.SqlPasswordTextBox)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(utenteSqlLabel)
        Me.Controls.Add(Me.UtenteSqlTextBox)
        Me.Controls.Add(Me.ConnessioniDataGridView)
        Me.Controls.Add(Me.ConnessioniBindingNavigator)
        Me.Name = "GestioneConnessioni"
        Me.Text = "Gestione connessioni"
        CType(Me.ConnessioniBindingNavigator, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ConnessioniBindingNavigator.ResumeLayout(False)
        Me.ConnessioniBindingNavigator.PerformLayout()
        CType(Me.ConnessioniBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ConnessioniDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ConnessioniBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents ConnessioniBindingNavigator As System.Windows.Forms.BindingNavigator
    Friend WithEvents BindingNavigatorAddNewItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorCountItem As System.Windows.Forms.ToolStripLabel
    Friend WithEvents BindingNavigatorDeleteItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorMoveFirstItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorMovePreviousItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BindingNavigatorPositionItem As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents BindingNavigatorSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BindingNavigatorMoveNextItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorMoveLastItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ConnessioniBindingNavigatorSaveItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents NomeDbTextBox As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents ServerTextBox As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents SqlPasswordTextBox As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents UtenteSqlTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ConnessioniDataGridView As System.Windows.Forms.DataGridView
    Friend WithEvents CodiceDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ServerDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NomeDbDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents UtenteSqlDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn14 As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
