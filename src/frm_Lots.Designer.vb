Partial Class frm_Lots
    Inherits System.Windows.Forms.Form

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents cmdBack As OpenNETCF.Windows.Forms.ButtonEx
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents detView As Resco.Controls.DetailView
    Friend WithEvents ladvCups As Resco.Controls.AdvancedList
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents cmdSave As OpenNETCF.Windows.Forms.ButtonEx
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frm_Lots))
        Dim ItemComboBox1 As Resco.Controls.ItemComboBox = New Resco.Controls.ItemComboBox
        Dim RowTemplate1 As Resco.Controls.RowTemplate = New Resco.Controls.RowTemplate
        Dim RowTemplate2 As Resco.Controls.RowTemplate = New Resco.Controls.RowTemplate
        Dim TextCell1 As Resco.Controls.TextCell = New Resco.Controls.TextCell
        Dim TextCell10 As Resco.Controls.TextCell = New Resco.Controls.TextCell
        Dim TextCell11 As Resco.Controls.TextCell = New Resco.Controls.TextCell
        Dim TextCell12 As Resco.Controls.TextCell = New Resco.Controls.TextCell
        Dim TextCell13 As Resco.Controls.TextCell = New Resco.Controls.TextCell
        Dim TextCell2 As Resco.Controls.TextCell = New Resco.Controls.TextCell
        Dim TextCell3 As Resco.Controls.TextCell = New Resco.Controls.TextCell
        Dim TextCell4 As Resco.Controls.TextCell = New Resco.Controls.TextCell
        Dim TextCell5 As Resco.Controls.TextCell = New Resco.Controls.TextCell
        Dim TextCell6 As Resco.Controls.TextCell = New Resco.Controls.TextCell
        Dim TextCell7 As Resco.Controls.TextCell = New Resco.Controls.TextCell
        Me.cmdBack = New OpenNETCF.Windows.Forms.ButtonEx
        Me.cmdSave = New OpenNETCF.Windows.Forms.ButtonEx
        Me.detView = New Resco.Controls.DetailView
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.lblHeader = New System.Windows.Forms.Label
        Me.ladvCups = New Resco.Controls.AdvancedList
        '
        'cmdBack
        '
        Me.cmdBack.ActiveBackColor = System.Drawing.Color.Black
        Me.cmdBack.ActiveForeColor = System.Drawing.Color.Green
        Me.cmdBack.BackColor = System.Drawing.Color.Black
        Me.cmdBack.BorderColor = System.Drawing.Color.Snow
        Me.cmdBack.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.cmdBack.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmdBack.ForeColor = System.Drawing.Color.Snow
        Me.cmdBack.ImageAlign = OpenNETCF.Drawing.ContentAlignment.MiddleCenter
        Me.cmdBack.Location = New System.Drawing.Point(120, 296)
        Me.cmdBack.Size = New System.Drawing.Size(120, 24)
        Me.cmdBack.Text = "ba"
        Me.cmdBack.TransparentImage = False
        '
        'cmdSave
        '
        Me.cmdSave.ActiveBackColor = System.Drawing.Color.Black
        Me.cmdSave.ActiveForeColor = System.Drawing.Color.Green
        Me.cmdSave.BackColor = System.Drawing.Color.Black
        Me.cmdSave.BorderColor = System.Drawing.Color.Snow
        Me.cmdSave.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.cmdSave.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmdSave.ForeColor = System.Drawing.Color.Snow
        Me.cmdSave.Image = CType(resources.GetObject("cmdSave.Image"), System.Drawing.Image)
        Me.cmdSave.ImageAlign = OpenNETCF.Drawing.ContentAlignment.MiddleCenter
        Me.cmdSave.Location = New System.Drawing.Point(0, 296)
        Me.cmdSave.Size = New System.Drawing.Size(120, 24)
        Me.cmdSave.Text = "lo"
        '
        'detView
        '
        Me.detView.ForeColor = System.Drawing.SystemColors.ControlText
        ItemComboBox1.DropDownStyle = Resco.Controls.RescoComboBoxStyle.DropDownList
        ItemComboBox1.Height = 20
        ItemComboBox1.Label = "Meisterschaften:"
        ItemComboBox1.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        ItemComboBox1.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        ItemComboBox1.LabelHeight = 16
        ItemComboBox1.Name = "cbxCup"
        ItemComboBox1.Style = Resco.Controls.RescoItemStyle.LabelFrontStretchEdit
        ItemComboBox1.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.detView.Items.Add(ItemComboBox1)
        Me.detView.LabelWidth = 103
        Me.detView.Location = New System.Drawing.Point(0, 32)
        Me.detView.Size = New System.Drawing.Size(240, 208)
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Green
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.lblHeader)
        Me.Panel1.Size = New System.Drawing.Size(240, 32)
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Black
        Me.Panel2.Location = New System.Drawing.Point(0, 30)
        Me.Panel2.Size = New System.Drawing.Size(240, 2)
        '
        'lblHeader
        '
        Me.lblHeader.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblHeader.ForeColor = System.Drawing.Color.Snow
        Me.lblHeader.Location = New System.Drawing.Point(10, 6)
        Me.lblHeader.Size = New System.Drawing.Size(220, 20)
        '
        'ladvCups
        '
        Me.ladvCups.BackColor = System.Drawing.Color.Green
        Me.ladvCups.Border = False
        Me.ladvCups.GridColor = System.Drawing.Color.Black
        Me.ladvCups.Location = New System.Drawing.Point(2, 34)
        Me.ladvCups.SelectionMode = Resco.Controls.SelectionMode.MultipleScatter
        Me.ladvCups.Size = New System.Drawing.Size(236, 260)
        '
        'tmplHeader
        '
        TextCell1.Alignment = Resco.Controls.Alignment.MiddleCenter
        TextCell1.AutoHeight = False
        TextCell1.BackColor = System.Drawing.Color.Black
        TextCell1.Bounds = New System.Drawing.Rectangle(0, 0, -1, 16)
        TextCell1.ForeColor = System.Drawing.Color.White
        TextCell1.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        RowTemplate1.CellTemplates.Add(TextCell1)
        RowTemplate1.Name = "tmplHeader"
        '
        'tmplRows
        '
        TextCell10.AutoHeight = False
        TextCell10.BackColor = System.Drawing.Color.White
        TextCell10.Bounds = New System.Drawing.Rectangle(0, 0, -1, 16)
        TextCell10.ForeColor = System.Drawing.Color.Black
        TextCell10.Name = "txtTeamID"
        TextCell10.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        TextCell11.AutoHeight = False
        TextCell11.BackColor = System.Drawing.Color.White
        TextCell11.Bounds = New System.Drawing.Rectangle(0, 16, 137, 16)
        TextCell11.ForeColor = System.Drawing.Color.Black
        TextCell11.Name = "lblCurrRank"
        TextCell11.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        TextCell12.AutoHeight = False
        TextCell12.BackColor = System.Drawing.Color.White
        TextCell12.Bounds = New System.Drawing.Rectangle(137, 16, 30, 16)
        TextCell12.ForeColor = System.Drawing.Color.Black
        TextCell12.Name = "txtRank"
        TextCell12.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        TextCell13.AutoHeight = False
        TextCell13.BackColor = System.Drawing.Color.White
        TextCell13.Bounds = New System.Drawing.Rectangle(0, 32, 137, 16)
        TextCell13.ForeColor = System.Drawing.Color.Black
        TextCell13.Name = "lblNewRank"
        TextCell13.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        TextCell2.Alignment = Resco.Controls.Alignment.MiddleLeft
        TextCell2.AutoHeight = False
        TextCell2.BackColor = System.Drawing.Color.White
        TextCell2.Border = Resco.Controls.BorderType.Sunken
        TextCell2.Bounds = New System.Drawing.Rectangle(137, 32, 20, 16)
        TextCell2.CellSource.ConstantData = "1"
        TextCell2.ForeColor = System.Drawing.Color.Black
        TextCell2.Name = "txt1"
        TextCell2.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        TextCell3.Alignment = Resco.Controls.Alignment.MiddleLeft
        TextCell3.AutoHeight = False
        TextCell3.BackColor = System.Drawing.Color.White
        TextCell3.Border = Resco.Controls.BorderType.Sunken
        TextCell3.Bounds = New System.Drawing.Rectangle(157, 32, 20, 16)
        TextCell3.CellSource.ConstantData = "2"
        TextCell3.ForeColor = System.Drawing.Color.Black
        TextCell3.Name = "txt2"
        TextCell3.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        TextCell4.Alignment = Resco.Controls.Alignment.MiddleLeft
        TextCell4.AutoHeight = False
        TextCell4.BackColor = System.Drawing.Color.White
        TextCell4.Border = Resco.Controls.BorderType.Sunken
        TextCell4.Bounds = New System.Drawing.Rectangle(177, 32, 20, 16)
        TextCell4.CellSource.ConstantData = "3"
        TextCell4.ForeColor = System.Drawing.Color.Black
        TextCell4.Name = "txt3"
        TextCell4.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        TextCell5.Alignment = Resco.Controls.Alignment.MiddleLeft
        TextCell5.AutoHeight = False
        TextCell5.BackColor = System.Drawing.Color.White
        TextCell5.Border = Resco.Controls.BorderType.Sunken
        TextCell5.Bounds = New System.Drawing.Rectangle(197, 32, 20, 16)
        TextCell5.CellSource.ConstantData = "4"
        TextCell5.ForeColor = System.Drawing.Color.Black
        TextCell5.Name = "txt4"
        TextCell5.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        TextCell6.AutoHeight = False
        TextCell6.Bounds = New System.Drawing.Rectangle(0, 0, 0, 0)
        TextCell6.Name = "txtTeam"
        TextCell7.AutoHeight = False
        TextCell7.Bounds = New System.Drawing.Rectangle(0, 0, 0, 0)
        TextCell7.Name = "txtGroup"
        RowTemplate2.CellTemplates.Add(TextCell10)
        RowTemplate2.CellTemplates.Add(TextCell11)
        RowTemplate2.CellTemplates.Add(TextCell12)
        RowTemplate2.CellTemplates.Add(TextCell13)
        RowTemplate2.CellTemplates.Add(TextCell2)
        RowTemplate2.CellTemplates.Add(TextCell3)
        RowTemplate2.CellTemplates.Add(TextCell4)
        RowTemplate2.CellTemplates.Add(TextCell5)
        RowTemplate2.CellTemplates.Add(TextCell6)
        RowTemplate2.CellTemplates.Add(TextCell7)
        RowTemplate2.Height = 48
        RowTemplate2.Name = "tmplRows"
        Me.ladvCups.Templates.Add(RowTemplate1)
        Me.ladvCups.Templates.Add(RowTemplate2)
        '
        'frm_Lots
        '
        Me.BackColor = System.Drawing.Color.Snow
        Me.ClientSize = New System.Drawing.Size(570, 344)
        Me.Controls.Add(Me.ladvCups)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.detView)
        Me.Controls.Add(Me.cmdBack)
        Me.Controls.Add(Me.cmdSave)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.Text = "frm_Cups"

    End Sub

End Class
