Partial Class frm_Group
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    '
    ' This code is special to the WindowsCE Forms Designer
    ' Modifying it can cause unexpected behavior in the designer
    '

    Friend WithEvents ladvGroupOverview As Resco.Controls.AdvancedList
    Friend WithEvents ladvGroupGames As Resco.Controls.AdvancedList
    Friend WithEvents limgFlags As System.Windows.Forms.ImageList
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents pboxField As System.Windows.Forms.PictureBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmdMenu As OpenNETCF.Windows.Forms.ButtonEx
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents cmdBack As OpenNETCF.Windows.Forms.ButtonEx
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents advL_MenuSys As Resco.Controls.AdvancedList
    Friend WithEvents lblSetupInf As System.Windows.Forms.Label
    Friend WithEvents pnlSetupIn As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents pnlSetupOut As System.Windows.Forms.Panel

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim ImageCell1 As New Resco.Controls.ImageCell
        Dim ImageCell2 As New Resco.Controls.ImageCell
        Dim ImageCell3 As New Resco.Controls.ImageCell
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frm_Group))
        Dim RowTemplate1 As New Resco.Controls.RowTemplate
        Dim RowTemplate2 As New Resco.Controls.RowTemplate
        Dim RowTemplate3 As New Resco.Controls.RowTemplate
        Dim SeparatorCell1 As New Resco.Controls.SeparatorCell
        Dim SeparatorCell2 As New Resco.Controls.SeparatorCell
        Dim SeparatorCell3 As New Resco.Controls.SeparatorCell
        Dim SeparatorCell4 As New Resco.Controls.SeparatorCell
        Dim SeparatorCell5 As New Resco.Controls.SeparatorCell
        Dim SeparatorCell6 As New Resco.Controls.SeparatorCell
        Dim SeparatorCell7 As New Resco.Controls.SeparatorCell
        Dim RowTemplate5 As New Resco.Controls.RowTemplate
        Dim SeparatorCell8 As New Resco.Controls.SeparatorCell
        Dim TextCell1 As New Resco.Controls.TextCell
        Dim TextCell2 As New Resco.Controls.TextCell
        Dim TextCell3 As New Resco.Controls.TextCell
        Dim TextCell4 As New Resco.Controls.TextCell
        Dim TextCell5 As New Resco.Controls.TextCell
        Dim TextCell6 As New Resco.Controls.TextCell
        Dim TextCell7 As New Resco.Controls.TextCell
        Dim TextCell8 As New Resco.Controls.TextCell
        Dim TextCell9 As New Resco.Controls.TextCell
        Dim TextCell10 As New Resco.Controls.TextCell
        Dim TextCell11 As New Resco.Controls.TextCell
        Dim TextCell12 As New Resco.Controls.TextCell
        Dim TextCell13 As New Resco.Controls.TextCell
        Dim TextCell14 As New Resco.Controls.TextCell
        Dim TextCell15 As New Resco.Controls.TextCell
        Dim TextCell16 As New Resco.Controls.TextCell
        Dim TextCell17 As New Resco.Controls.TextCell
        Me.limgFlags = New System.Windows.Forms.ImageList
        Me.ladvGroupOverview = New Resco.Controls.AdvancedList
        Me.ladvGroupGames = New Resco.Controls.AdvancedList
        Me.cmdMenu = New OpenNETCF.Windows.Forms.ButtonEx
        Me.cmdBack = New OpenNETCF.Windows.Forms.ButtonEx
        Me.pboxField = New System.Windows.Forms.PictureBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.advL_MenuSys = New Resco.Controls.AdvancedList
        Me.pnlSetupOut = New System.Windows.Forms.Panel
        Me.pnlSetupIn = New System.Windows.Forms.Panel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.lblSetupInf = New System.Windows.Forms.Label
        '
        'limgFlags
        '
        Me.limgFlags.ImageSize = New System.Drawing.Size(16, 12)
        '
        'ladvGroupOverview
        '
        Me.ladvGroupOverview.BackColor = System.Drawing.Color.Green
        Me.ladvGroupOverview.Border = False
        Me.ladvGroupOverview.DataRows.Add(New Resco.Controls.Row(0, 0, New String() {"Gruppe A", "R", "Sp", "Pkt", "g.", "u.", "v.", "Tore"}))
        Me.ladvGroupOverview.GridColor = System.Drawing.Color.Green
        Me.ladvGroupOverview.SelectionMode = Resco.Controls.SelectionMode.CellSelect
        Me.ladvGroupOverview.Size = New System.Drawing.Size(240, 99)
        TextCell1.Alignment = Resco.Controls.Alignment.MiddleCenter
        TextCell1.AutoHeight = False
        TextCell1.Bounds = New System.Drawing.Rectangle(0, 0, 100, 18)
        TextCell1.Name = "Name"
        TextCell1.TextFont = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular)
        TextCell2.Alignment = Resco.Controls.Alignment.MiddleLeft
        TextCell2.AutoHeight = False
        TextCell2.Bounds = New System.Drawing.Rectangle(100, 0, 13, 18)
        TextCell2.Name = "Rank"
        TextCell2.TextFont = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Bold)
        TextCell3.Alignment = Resco.Controls.Alignment.MiddleLeft
        TextCell3.AutoHeight = False
        TextCell3.Bounds = New System.Drawing.Rectangle(111, 0, 25, 18)
        TextCell3.Name = "Games"
        TextCell3.TextFont = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular)
        TextCell4.Alignment = Resco.Controls.Alignment.MiddleLeft
        TextCell4.AutoHeight = False
        TextCell4.Bounds = New System.Drawing.Rectangle(132, 0, 25, 18)
        TextCell4.Name = "Points"
        TextCell4.TextFont = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular)
        TextCell5.Alignment = Resco.Controls.Alignment.MiddleLeft
        TextCell5.AutoHeight = False
        TextCell5.Bounds = New System.Drawing.Rectangle(153, 0, 18, 18)
        TextCell5.Name = "Won"
        TextCell5.TextFont = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular)
        TextCell6.Alignment = Resco.Controls.Alignment.MiddleCenter
        TextCell6.AutoHeight = False
        TextCell6.Bounds = New System.Drawing.Rectangle(171, 0, 18, 18)
        TextCell6.Name = "Drawn"
        TextCell6.TextFont = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular)
        TextCell7.Alignment = Resco.Controls.Alignment.MiddleCenter
        TextCell7.AutoHeight = False
        TextCell7.Bounds = New System.Drawing.Rectangle(186, 0, 18, 18)
        TextCell7.Name = "Lost"
        TextCell7.TextFont = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular)
        TextCell8.Alignment = Resco.Controls.Alignment.MiddleRight
        TextCell8.AutoHeight = False
        TextCell8.Bounds = New System.Drawing.Rectangle(193, 0, -1, 18)
        TextCell8.Name = "Goals"
        TextCell8.TextFont = New System.Drawing.Font("Verdana", 8.0!, System.Drawing.FontStyle.Regular)
        SeparatorCell1.AutoHeight = False
        SeparatorCell1.Bounds = New System.Drawing.Rectangle(100, 0, 1, 21)
        SeparatorCell2.AutoHeight = False
        SeparatorCell2.Bounds = New System.Drawing.Rectangle(114, 0, 1, 21)
        SeparatorCell3.AutoHeight = False
        SeparatorCell3.Bounds = New System.Drawing.Rectangle(133, 0, 1, 21)
        SeparatorCell4.AutoHeight = False
        SeparatorCell4.Bounds = New System.Drawing.Rectangle(154, 0, 1, 21)
        SeparatorCell5.AutoHeight = False
        SeparatorCell5.Bounds = New System.Drawing.Rectangle(169, 0, 1, 21)
        SeparatorCell6.AutoHeight = False
        SeparatorCell6.Bounds = New System.Drawing.Rectangle(183, 0, 1, 21)
        SeparatorCell7.AutoHeight = False
        SeparatorCell7.Bounds = New System.Drawing.Rectangle(198, 0, 1, 21)
        RowTemplate1.CellTemplates.Add(TextCell1)
        RowTemplate1.CellTemplates.Add(TextCell2)
        RowTemplate1.CellTemplates.Add(TextCell3)
        RowTemplate1.CellTemplates.Add(TextCell4)
        RowTemplate1.CellTemplates.Add(TextCell5)
        RowTemplate1.CellTemplates.Add(TextCell6)
        RowTemplate1.CellTemplates.Add(TextCell7)
        RowTemplate1.CellTemplates.Add(TextCell8)
        RowTemplate1.CellTemplates.Add(SeparatorCell1)
        RowTemplate1.CellTemplates.Add(SeparatorCell2)
        RowTemplate1.CellTemplates.Add(SeparatorCell3)
        RowTemplate1.CellTemplates.Add(SeparatorCell4)
        RowTemplate1.CellTemplates.Add(SeparatorCell5)
        RowTemplate1.CellTemplates.Add(SeparatorCell6)
        RowTemplate1.CellTemplates.Add(SeparatorCell7)
        RowTemplate1.Height = 18
        TextCell9.AutoHeight = False
        TextCell9.BackColor = System.Drawing.Color.Black
        TextCell9.Bounds = New System.Drawing.Rectangle(0, 0, -1, 16)
        TextCell9.ForeColor = System.Drawing.Color.Snow
        TextCell9.Name = "txtGroupCapt"
        TextCell9.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        SeparatorCell8.AutoHeight = False
        SeparatorCell8.BackColor = System.Drawing.Color.Green
        SeparatorCell8.Bounds = New System.Drawing.Rectangle(0, 16, -1, 2)
        SeparatorCell8.SeparatorType = Resco.Controls.SeparatorType.Horizontal
        RowTemplate2.CellTemplates.Add(TextCell9)
        RowTemplate2.CellTemplates.Add(SeparatorCell8)
        RowTemplate2.Height = 18
        Me.ladvGroupOverview.Templates.Add(RowTemplate1)
        Me.ladvGroupOverview.Templates.Add(RowTemplate2)
        Me.ladvGroupOverview.Visible = False
        '
        'ladvGroupGames
        '
        Me.ladvGroupGames.BackColor = System.Drawing.Color.Green
        Me.ladvGroupGames.Border = False
        Me.ladvGroupGames.GridColor = System.Drawing.Color.Green
        Me.ladvGroupGames.Location = New System.Drawing.Point(0, 98)
        Me.ladvGroupGames.SelectionMode = Resco.Controls.SelectionMode.CellSelect
        Me.ladvGroupGames.Size = New System.Drawing.Size(240, 198)
        ImageCell1.AutoHeight = False
        ImageCell1.Border = Resco.Controls.BorderType.None
        ImageCell1.Bounds = New System.Drawing.Rectangle(0, 2, 16, 12)
        ImageCell1.ImageList = Me.limgFlags
        ImageCell1.Name = "fldFlagTeam1"
        TextCell10.Alignment = Resco.Controls.Alignment.MiddleCenter
        TextCell10.AutoHeight = False
        TextCell10.Bounds = New System.Drawing.Rectangle(16, 0, 71, 16)
        TextCell10.Name = "fldTeam1ID"
        TextCell10.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        TextCell11.Alignment = Resco.Controls.Alignment.MiddleRight
        TextCell11.AutoHeight = False
        TextCell11.Bounds = New System.Drawing.Rectangle(87, 0, 25, 16)
        TextCell11.Name = "fldTeam1Goals"
        TextCell11.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        TextCell12.Alignment = Resco.Controls.Alignment.MiddleLeft
        TextCell12.AutoHeight = False
        TextCell12.Bounds = New System.Drawing.Rectangle(112, 0, 6, 16)
        TextCell12.CellSource.ConstantData = ":"
        TextCell12.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        TextCell13.Alignment = Resco.Controls.Alignment.MiddleCenter
        TextCell13.AutoHeight = False
        TextCell13.Bounds = New System.Drawing.Rectangle(118, 0, 25, 16)
        TextCell13.Name = "fldTeam2Goals"
        TextCell13.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        TextCell14.Alignment = Resco.Controls.Alignment.MiddleRight
        TextCell14.AutoHeight = False
        TextCell14.Bounds = New System.Drawing.Rectangle(143, 0, 81, 16)
        TextCell14.Name = "fldTeam2ID"
        TextCell14.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        ImageCell2.AutoHeight = False
        ImageCell2.Border = Resco.Controls.BorderType.None
        ImageCell2.Bounds = New System.Drawing.Rectangle(224, 2, 16, 12)
        ImageCell2.ImageList = Me.limgFlags
        ImageCell2.Name = "fldFlagTeam2"
        TextCell15.Alignment = Resco.Controls.Alignment.MiddleLeft
        TextCell15.AutoHeight = False
        TextCell15.Bounds = New System.Drawing.Rectangle(0, 16, -1, 16)
        TextCell15.Name = "fldStadiumDate"
        TextCell15.TextFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular)
        TextCell16.AutoHeight = False
        TextCell16.Bounds = New System.Drawing.Rectangle(0, 0, 0, 0)
        TextCell16.Name = "fldGameID"
        RowTemplate3.CellTemplates.Add(ImageCell1)
        RowTemplate3.CellTemplates.Add(TextCell10)
        RowTemplate3.CellTemplates.Add(TextCell11)
        RowTemplate3.CellTemplates.Add(TextCell12)
        RowTemplate3.CellTemplates.Add(TextCell13)
        RowTemplate3.CellTemplates.Add(TextCell14)
        RowTemplate3.CellTemplates.Add(ImageCell2)
        RowTemplate3.CellTemplates.Add(TextCell15)
        RowTemplate3.CellTemplates.Add(TextCell16)
        RowTemplate3.Height = 32
        Me.ladvGroupGames.Templates.Add(RowTemplate3)
        Me.ladvGroupGames.Visible = False
        '
        'cmdMenu
        '
        Me.cmdMenu.ActiveBackColor = System.Drawing.Color.Black
        Me.cmdMenu.BackColor = System.Drawing.Color.Black
        Me.cmdMenu.BorderColor = System.Drawing.Color.Snow
        Me.cmdMenu.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.cmdMenu.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmdMenu.ForeColor = System.Drawing.Color.Snow
        Me.cmdMenu.ImageAlign = OpenNETCF.Drawing.ContentAlignment.MiddleCenter
        Me.cmdMenu.Location = New System.Drawing.Point(0, 296)
        Me.cmdMenu.Size = New System.Drawing.Size(120, 24)
        Me.cmdMenu.Text = "men"
        Me.cmdMenu.TransparentImage = False
        '
        'cmdBack
        '
        Me.cmdBack.ActiveBackColor = System.Drawing.Color.Black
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
        'pboxField
        '
        Me.pboxField.Image = CType(resources.GetObject("pboxField.Image"), System.Drawing.Image)
        Me.pboxField.Location = New System.Drawing.Point(0, 22)
        Me.pboxField.Size = New System.Drawing.Size(240, 272)
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.ForeColor = System.Drawing.Color.Snow
        Me.Label1.Location = New System.Drawing.Point(0, 2)
        Me.Label1.Size = New System.Drawing.Size(240, 20)
        '
        'advL_MenuSys
        '
        Me.advL_MenuSys.BackColor = System.Drawing.Color.Snow
        Me.advL_MenuSys.GridColor = System.Drawing.Color.Green
        Me.advL_MenuSys.Location = New System.Drawing.Point(256, 152)
        Me.advL_MenuSys.ScrollbarWidth = 1
        Me.advL_MenuSys.SelectionMode = Resco.Controls.SelectionMode.CellSelect
        Me.advL_MenuSys.Size = New System.Drawing.Size(115, 48)
        ImageCell3.Alignment = Resco.Controls.Alignment.MiddleLeft
        ImageCell3.AutoHeight = False
        ImageCell3.AutoTransparent = True
        ImageCell3.Border = Resco.Controls.BorderType.None
        ImageCell3.Bounds = New System.Drawing.Rectangle(3, 3, 24, 24)
        ImageCell3.CellSource.ColumnIndex = 0
        ImageCell3.ImageList = Nothing
        ImageCell3.Name = "imgCell"
        TextCell17.AutoHeight = False
        TextCell17.Bounds = New System.Drawing.Rectangle(32, 8, -1, 20)
        TextCell17.Name = "txtCell"
        TextCell17.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        RowTemplate5.CellTemplates.Add(ImageCell3)
        RowTemplate5.CellTemplates.Add(TextCell17)
        RowTemplate5.Height = 30
        RowTemplate5.Name = "systemMenu"
        Me.advL_MenuSys.Templates.Add(RowTemplate5)
        Me.advL_MenuSys.Visible = False
        '
        'pnlSetupOut
        '
        Me.pnlSetupOut.BackColor = System.Drawing.Color.Black
        Me.pnlSetupOut.Controls.Add(Me.pnlSetupIn)
        Me.pnlSetupOut.Location = New System.Drawing.Point(16, 72)
        Me.pnlSetupOut.Size = New System.Drawing.Size(200, 154)
        Me.pnlSetupOut.Visible = False
        '
        'pnlSetupIn
        '
        Me.pnlSetupIn.BackColor = System.Drawing.Color.Green
        Me.pnlSetupIn.Controls.Add(Me.Panel1)
        Me.pnlSetupIn.Controls.Add(Me.lblSetupInf)
        Me.pnlSetupIn.Location = New System.Drawing.Point(2, 2)
        Me.pnlSetupIn.Size = New System.Drawing.Size(196, 150)
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Snow
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Location = New System.Drawing.Point(0, 24)
        Me.Panel1.Size = New System.Drawing.Size(196, 126)
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Green
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.PictureBox1)
        Me.Panel2.Controls.Add(Me.Panel6)
        Me.Panel2.Controls.Add(Me.Panel4)
        Me.Panel2.Controls.Add(Me.Panel3)
        Me.Panel2.Location = New System.Drawing.Point(2, 2)
        Me.Panel2.Size = New System.Drawing.Size(192, 122)
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(0, 4)
        Me.Label2.Size = New System.Drawing.Size(80, 20)
        Me.Label2.Text = "powered by:"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(16, 30)
        Me.PictureBox1.Size = New System.Drawing.Size(160, 67)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.Snow
        Me.Panel6.Controls.Add(Me.Panel7)
        Me.Panel6.Location = New System.Drawing.Point(80, 102)
        Me.Panel6.Size = New System.Drawing.Size(40, 24)
        '
        'Panel7
        '
        Me.Panel7.BackColor = System.Drawing.Color.Green
        Me.Panel7.Location = New System.Drawing.Point(1, 1)
        Me.Panel7.Size = New System.Drawing.Size(38, 23)
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.Snow
        Me.Panel4.Controls.Add(Me.Panel5)
        Me.Panel4.Location = New System.Drawing.Point(80, 0)
        Me.Panel4.Size = New System.Drawing.Size(40, 24)
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.Green
        Me.Panel5.Location = New System.Drawing.Point(1, 0)
        Me.Panel5.Size = New System.Drawing.Size(38, 23)
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Snow
        Me.Panel3.Location = New System.Drawing.Point(0, 59)
        Me.Panel3.Size = New System.Drawing.Size(196, 3)
        '
        'lblSetupInf
        '
        Me.lblSetupInf.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblSetupInf.ForeColor = System.Drawing.Color.Snow
        Me.lblSetupInf.Location = New System.Drawing.Point(8, 4)
        Me.lblSetupInf.Size = New System.Drawing.Size(184, 16)
        Me.lblSetupInf.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'frm_Group
        '
        Me.BackColor = System.Drawing.Color.Green
        Me.ClientSize = New System.Drawing.Size(450, 352)
        Me.Controls.Add(Me.cmdBack)
        Me.Controls.Add(Me.cmdMenu)
        Me.Controls.Add(Me.pnlSetupOut)
        Me.Controls.Add(Me.advL_MenuSys)
        Me.Controls.Add(Me.ladvGroupOverview)
        Me.Controls.Add(Me.ladvGroupGames)
        Me.Controls.Add(Me.pboxField)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.Text = "mySoccer2006"

    End Sub

End Class
