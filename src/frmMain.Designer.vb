<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TextBox1 = New TextBox
        Me.cmdCartella = New Button
        Me.ComboBox2 = New ComboBox
        Me.CheckBoxData = New CheckBox
        Me.ListView1 = New ListView
        Me.ColumnHeader1 = New ColumnHeader
        Me.ColumnHeader2 = New ColumnHeader
        Me.ColumnHeader3 = New ColumnHeader
        Me.PictureBox1 = New PictureBox
        Me.GroupBox1 = New GroupBox
        Me.RadioButton1 = New RadioButton
        Me.RadioButton2 = New RadioButton
        Me.RadioButton3 = New RadioButton
        Me.RadioButton4 = New RadioButton
        Me.GroupBox2 = New GroupBox
        Me.rbPrima = New RadioButton
        Me.rbDopo = New RadioButton
        Me.Label1 = New Label
        Me.txtNome = New TextBox
        Me.Label2 = New Label
        Me.txtConta = New TextBox
        Me.Label3 = New Label
        Me.numZeri = New NumericUpDown
        Me.cmdAnteprima = New Button
        Me.cmdUndo = New Button
        Me.cmdDone = New Button
        Me.StatusStrip1 = New StatusStrip
        Me.ToolStripStatusLabel1 = New ToolStripStatusLabel
        Me.ToolStripProgressBar1 = New ToolStripProgressBar
        Me.FolderBrowserDialog1 = New FolderBrowserDialog
        '
        'TextBox1
        '
        Me.TextBox1.Location = New Point(12, 12)
        Me.TextBox1.Size = New Size(560, 20)
        '
        'cmdCartella
        '
        Me.cmdCartella.Location = New Point(580, 10)
        Me.cmdCartella.Size = New Size(90, 24)
        Me.cmdCartella.Text = "Sfoglia..."
        '
        'ComboBox2
        '
        Me.ComboBox2.DropDownStyle = ComboBoxStyle.DropDownList
        Me.ComboBox2.Items.AddRange(New Object() {"Immagini", "Tutti i file"})
        Me.ComboBox2.Location = New Point(680, 11)
        Me.ComboBox2.Size = New Size(100, 21)
        '
        'CheckBoxData
        '
        Me.CheckBoxData.Location = New Point(12, 40)
        Me.CheckBoxData.Size = New Size(300, 20)
        Me.CheckBoxData.Text = "Data di acquisizione (EXIF)"
        '
        'ListView1
        '
        Me.ListView1.Columns.AddRange(New ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3})
        Me.ListView1.FullRowSelect = True
        Me.ListView1.HideSelection = False
        Me.ListView1.Location = New Point(12, 66)
        Me.ListView1.Size = New Size(460, 300)
        Me.ListView1.View = View.Details
        Me.ColumnHeader1.Text = "Nome"
        Me.ColumnHeader2.Text = "Data"
        Me.ColumnHeader3.Text = "Dimensione"
        '
        'PictureBox1
        '
        Me.PictureBox1.BorderStyle = BorderStyle.FixedSingle
        Me.PictureBox1.Location = New Point(480, 66)
        Me.PictureBox1.Size = New Size(300, 300)
        Me.PictureBox1.SizeMode = PictureBoxSizeMode.Zoom
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.AddRange(New Control() {Me.RadioButton1, Me.RadioButton2, Me.RadioButton3, Me.RadioButton4})
        Me.GroupBox1.Location = New Point(12, 374)
        Me.GroupBox1.Size = New Size(260, 122)
        Me.GroupBox1.Text = "Nuovo nome"
        Me.RadioButton1.Checked = True
        Me.RadioButton1.Location = New Point(10, 18)
        Me.RadioButton1.Size = New Size(240, 22)
        Me.RadioButton1.Text = "Nome + contatore"
        Me.RadioButton2.Location = New Point(10, 42)
        Me.RadioButton2.Size = New Size(240, 22)
        Me.RadioButton2.Text = "Nome + vecchio nome + contatore"
        Me.RadioButton3.Location = New Point(10, 66)
        Me.RadioButton3.Size = New Size(240, 22)
        Me.RadioButton3.Text = "Vecchio nome + nome + contatore"
        Me.RadioButton4.Location = New Point(10, 90)
        Me.RadioButton4.Size = New Size(240, 22)
        Me.RadioButton4.Text = "Solo contatore"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.AddRange(New Control() {Me.rbPrima, Me.rbDopo})
        Me.GroupBox2.Location = New Point(280, 374)
        Me.GroupBox2.Size = New Size(120, 74)
        Me.GroupBox2.Text = "Contatore"
        Me.rbPrima.Location = New Point(10, 18)
        Me.rbPrima.Size = New Size(100, 22)
        Me.rbPrima.Text = "Prima"
        Me.rbDopo.Checked = True
        Me.rbDopo.Location = New Point(10, 42)
        Me.rbDopo.Size = New Size(100, 22)
        Me.rbDopo.Text = "Dopo"
        '
        'Label1, txtNome, Label2, txtConta, Label3, numZeri
        '
        Me.Label1.Location = New Point(410, 380)
        Me.Label1.Size = New Size(60, 20)
        Me.Label1.Text = "Nome"
        Me.txtNome.Location = New Point(480, 378)
        Me.txtNome.Size = New Size(300, 20)
        Me.Label2.Location = New Point(410, 406)
        Me.Label2.Size = New Size(60, 20)
        Me.Label2.Text = "Inizio"
        Me.txtConta.Location = New Point(480, 404)
        Me.txtConta.Size = New Size(60, 20)
        Me.txtConta.Text = "1"
        Me.Label3.Location = New Point(560, 406)
        Me.Label3.Size = New Size(40, 20)
        Me.Label3.Text = "Zeri"
        Me.numZeri.Location = New Point(610, 404)
        Me.numZeri.Maximum = 4
        Me.numZeri.Size = New Size(50, 20)
        '
        'cmdAnteprima, cmdUndo, cmdDone
        '
        Me.cmdAnteprima.Location = New Point(480, 466)
        Me.cmdAnteprima.Size = New Size(96, 26)
        Me.cmdAnteprima.Text = "Anteprima"
        Me.cmdUndo.Enabled = False
        Me.cmdUndo.Location = New Point(582, 466)
        Me.cmdUndo.Size = New Size(96, 26)
        Me.cmdUndo.Text = "Annulla"
        Me.cmdDone.Enabled = False
        Me.cmdDone.Location = New Point(684, 466)
        Me.cmdDone.Size = New Size(96, 26)
        Me.cmdDone.Text = "Rinomina"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripProgressBar1})
        Me.ToolStripProgressBar1.Visible = False
        '
        'frmMain
        '
        Me.ClientSize = New Size(792, 530)
        Me.Controls.AddRange(New Control() {Me.TextBox1, Me.cmdCartella, Me.ComboBox2, Me.CheckBoxData, Me.ListView1, Me.PictureBox1, Me.GroupBox1, Me.GroupBox2, Me.Label1, Me.txtNome, Me.Label2, Me.txtConta, Me.Label3, Me.numZeri, Me.cmdAnteprima, Me.cmdUndo, Me.cmdDone, Me.StatusStrip1})
        Me.Text = "Rinomina file"
    End Sub

    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents cmdCartella As Button
    Friend WithEvents ComboBox2 As ComboBox
    Friend WithEvents CheckBoxData As CheckBox
    Friend WithEvents ListView1 As ListView
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents ColumnHeader2 As ColumnHeader
    Friend WithEvents ColumnHeader3 As ColumnHeader
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents RadioButton1 As RadioButton
    Friend WithEvents RadioButton2 As RadioButton
    Friend WithEvents RadioButton3 As RadioButton
    Friend WithEvents RadioButton4 As RadioButton
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents rbPrima As RadioButton
    Friend WithEvents rbDopo As RadioButton
    Friend WithEvents Label1 As Label
    Friend WithEvents txtNome As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents txtConta As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents numZeri As NumericUpDown
    Friend WithEvents cmdAnteprima As Button
    Friend WithEvents cmdUndo As Button
    Friend WithEvents cmdDone As Button
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As ToolStripStatusLabel
    Friend WithEvents ToolStripProgressBar1 As ToolStripProgressBar
    Friend WithEvents FolderBrowserDialog1 As FolderBrowserDialog
End Class
