Imports Resco.Controls

Partial Class frm_Finals
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents limgFlags As System.Windows.Forms.ImageList
    Friend WithEvents cmdBack As OpenNETCF.Windows.Forms.ButtonEx
    Friend WithEvents cmdMenu As OpenNETCF.Windows.Forms.ButtonEx
    Friend WithEvents pnlHeader As System.Windows.Forms.Panel
    Friend WithEvents ladvFinals As Resco.Controls.AdvancedList
    Friend WithEvents pbxBack As System.Windows.Forms.PictureBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim RowTemplate2 As Resco.Controls.RowTemplate = New Resco.Controls.RowTemplate
        Dim ImageCell1 As Resco.Controls.ImageCell = New Resco.Controls.ImageCell
        Dim TextCell9 As Resco.Controls.TextCell = New Resco.Controls.TextCell
        Dim TextCell8 As Resco.Controls.TextCell = New Resco.Controls.TextCell
        Dim TextCell10 As Resco.Controls.TextCell = New Resco.Controls.TextCell
        Dim TextCell11 As Resco.Controls.TextCell = New Resco.Controls.TextCell
        Dim TextCell12 As Resco.Controls.TextCell = New Resco.Controls.TextCell
        Dim ImageCell2 As Resco.Controls.ImageCell = New Resco.Controls.ImageCell
        Dim TextCell13 As Resco.Controls.TextCell = New Resco.Controls.TextCell
        Dim TextCell14 As Resco.Controls.TextCell = New Resco.Controls.TextCell
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frm_Finals))
        Me.limgFlags = New System.Windows.Forms.ImageList
        Me.lblHeader = New System.Windows.Forms.Label
        Me.ladvFinals = New Resco.Controls.AdvancedList
        Me.cmdMenu = New OpenNETCF.Windows.Forms.ButtonEx
        Me.cmdBack = New OpenNETCF.Windows.Forms.ButtonEx
        Me.pbxBack = New System.Windows.Forms.PictureBox
        Me.pnlHeader = New System.Windows.Forms.Panel
        '
        'limgFlags
        '
        Me.limgFlags.ImageSize = New System.Drawing.Size(16, 12)
        '
        'lblHeader
        '
        Me.lblHeader.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.lblHeader.ForeColor = System.Drawing.Color.White
        Me.lblHeader.Location = New System.Drawing.Point(0, 2)
        Me.lblHeader.Size = New System.Drawing.Size(240, 20)
        '
        'ladvFinals
        '
        Me.ladvFinals.BackColor = System.Drawing.Color.Snow
        Me.ladvFinals.Border = False
        Me.ladvFinals.GridColor = System.Drawing.Color.Green
        Me.ladvFinals.Location = New System.Drawing.Point(0, 26)
        Me.ladvFinals.SelectionMode = Resco.Controls.SelectionMode.FullRowSelect
        Me.ladvFinals.Size = New System.Drawing.Size(240, 264)
        ImageCell1.AutoHeight = False
        ImageCell1.Border = Resco.Controls.BorderType.Box
        ImageCell1.Bounds = New System.Drawing.Rectangle(0, 2, 16, 12)
        ImageCell1.ImageList = Me.limgFlags
        ImageCell1.Name = "fldFlagTeam1"
        TextCell9.Alignment = Resco.Controls.Alignment.MiddleRight
        TextCell9.AutoHeight = False
        TextCell9.Bounds = New System.Drawing.Rectangle(16, 0, 73, 16)
        TextCell9.Name = "fldTeam1ID"
        TextCell9.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        TextCell8.Alignment = Resco.Controls.Alignment.MiddleCenter
        TextCell8.AutoHeight = False
        TextCell8.Bounds = New System.Drawing.Rectangle(87, 0, 25, 16)
        TextCell8.Name = "fldTeam1Goals"
        TextCell8.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        TextCell10.Alignment = Resco.Controls.Alignment.TopLeft
        TextCell10.AutoHeight = False
        TextCell10.Bounds = New System.Drawing.Rectangle(112, 0, 6, 16)
        TextCell10.CellSource.ConstantData = ":"
        TextCell10.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        TextCell11.Alignment = Resco.Controls.Alignment.MiddleRight
        TextCell11.AutoHeight = False
        TextCell11.Bounds = New System.Drawing.Rectangle(118, 0, 25, 16)
        TextCell11.Name = "fldTeam2Goals"
        TextCell11.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        TextCell12.Alignment = Resco.Controls.Alignment.MiddleCenter
        TextCell12.AutoHeight = False
        TextCell12.Bounds = New System.Drawing.Rectangle(143, 0, 81, 16)
        TextCell12.Name = "fldTeam2ID"
        TextCell12.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        ImageCell2.AutoHeight = False
        ImageCell2.Border = Resco.Controls.BorderType.Box
        ImageCell2.Bounds = New System.Drawing.Rectangle(224, 2, 16, 12)
        ImageCell2.ImageList = Me.limgFlags
        ImageCell2.Name = "fldFlagTeam2"
        TextCell13.Alignment = Resco.Controls.Alignment.TopLeft
        TextCell13.AutoHeight = False
        TextCell13.Bounds = New System.Drawing.Rectangle(0, 16, -1, 16)
        TextCell13.Name = "fldStadiumDate"
        TextCell13.TextFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular)
        TextCell14.AutoHeight = False
        TextCell14.Bounds = New System.Drawing.Rectangle(0, 0, 0, 0)
        TextCell14.Name = "fldGameID"
        RowTemplate2.CellTemplates.Add(ImageCell1)
        RowTemplate2.CellTemplates.Add(TextCell9)
        RowTemplate2.CellTemplates.Add(TextCell8)
        RowTemplate2.CellTemplates.Add(TextCell10)
        RowTemplate2.CellTemplates.Add(TextCell11)
        RowTemplate2.CellTemplates.Add(TextCell12)
        RowTemplate2.CellTemplates.Add(ImageCell2)
        RowTemplate2.CellTemplates.Add(TextCell13)
        RowTemplate2.CellTemplates.Add(TextCell14)
        RowTemplate2.Height = 32
        Me.ladvFinals.Templates.Add(RowTemplate2)
        '
        'cmdMenu
        '
        Me.cmdMenu.ActiveBackColor = System.Drawing.Color.Black
        Me.cmdMenu.ActiveForeColor = System.Drawing.Color.Green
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
        Me.cmdMenu.Visible = False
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
        Me.cmdBack.Location = New System.Drawing.Point(0, 296)
        Me.cmdBack.Size = New System.Drawing.Size(240, 24)
        Me.cmdBack.Text = "ba"
        Me.cmdBack.TransparentImage = False
        '
        'pbxBack
        '
        Me.pbxBack.Image = CType(resources.GetObject("pbxBack.Image"), System.Drawing.Image)
        Me.pbxBack.Location = New System.Drawing.Point(0, 24)
        Me.pbxBack.Size = New System.Drawing.Size(240, 272)
        '
        'pnlHeader
        '
        Me.pnlHeader.BackColor = System.Drawing.Color.Green
        Me.pnlHeader.Controls.Add(Me.lblHeader)
        Me.pnlHeader.Size = New System.Drawing.Size(240, 24)
        '
        'frm_Finals
        '
        Me.BackColor = System.Drawing.Color.Snow
        Me.ClientSize = New System.Drawing.Size(346, 352)
        Me.Controls.Add(Me.pnlHeader)
        Me.Controls.Add(Me.ladvFinals)
        Me.Controls.Add(Me.pbxBack)
        Me.Controls.Add(Me.cmdBack)
        Me.Controls.Add(Me.cmdMenu)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.Text = "mySoccer2006"

    End Sub

End Class
