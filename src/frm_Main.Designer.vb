Partial Public Class frm_Main
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents limg16 As System.Windows.Forms.ImageList
    Friend WithEvents cmdExit As OpenNETCF.Windows.Forms.ButtonEx
    Friend WithEvents cmdMenu As OpenNETCF.Windows.Forms.ButtonEx
    Friend WithEvents pnlSetupOut As System.Windows.Forms.Panel
    Friend WithEvents pnlSetupIn As System.Windows.Forms.Panel
    Friend WithEvents timerSetup As System.Windows.Forms.Timer
    Friend WithEvents limg24 As System.Windows.Forms.ImageList
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents lblSetupInf As System.Windows.Forms.Label
    Friend WithEvents advL_MenuSys As Resco.Controls.AdvancedList
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents menBar As Resco.Controls.OutlookShortcutBar
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim gSiM_Main As Resco.Controls.Group = New Resco.Controls.Group()
        Dim sS64Main As Resco.Controls.Shortcut = New Resco.Controls.Shortcut()
        Dim sRSystem As Resco.Controls.RowTemplate = New Resco.Controls.RowTemplate()
        Dim imgCell As Resco.Controls.ImageCell = New Resco.Controls.ImageCell()
        Dim txtCell As Resco.Controls.TextCell = New Resco.Controls.TextCell()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frm_Main))
        Me.limg24 = New System.Windows.Forms.ImageList()
        Me.menBar = New Resco.Controls.OutlookShortcutBar()
        Me.cmdExit = New OpenNETCF.Windows.Forms.ButtonEx()
        Me.cmdMenu = New OpenNETCF.Windows.Forms.ButtonEx()
        Me.limg16 = New System.Windows.Forms.ImageList()
        Me.pnlSetupOut = New System.Windows.Forms.Panel()
        Me.pnlSetupIn = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.lblSetupInf = New System.Windows.Forms.Label()
        Me.timerSetup = New System.Windows.Forms.Timer()
        Me.advL_MenuSys = New Resco.Controls.AdvancedList()
        '
        'limg24
        '
        Me.limg24.Images.Add(CType(resources.GetObject("resource"), System.Drawing.Image))
        Me.limg24.Images.Add(CType(resources.GetObject("resource1"), System.Drawing.Image))
        Me.limg24.Images.Add(CType(resources.GetObject("resource2"), System.Drawing.Image))
        Me.limg24.Images.Add(CType(resources.GetObject("resource3"), System.Drawing.Image))
        Me.limg24.Images.Add(CType(resources.GetObject("resource4"), System.Drawing.Image))
        Me.limg24.Images.Add(CType(resources.GetObject("resource5"), System.Drawing.Image))
        Me.limg24.Images.Add(CType(resources.GetObject("resource6"), System.Drawing.Image))
        Me.limg24.Images.Add(CType(resources.GetObject("resource7"), System.Drawing.Image))
        Me.limg24.Images.Add(CType(resources.GetObject("resource8"), System.Drawing.Image))
        Me.limg24.Images.Add(CType(resources.GetObject("resource9"), System.Drawing.Image))
        Me.limg24.Images.Add(CType(resources.GetObject("resource10"), System.Drawing.Image))
        Me.limg24.Images.Add(CType(resources.GetObject("resource11"), System.Drawing.Image))
        Me.limg24.ImageSize = New System.Drawing.Size(24, 24)
        '
        'menBar
        '
        Me.menBar.Border = False
        Me.menBar.GroupHeight = 23
        gSiM_Main.Name = "menFinal"
        gSiM_Main.SelShortcutsBackColor = System.Drawing.Color.Black
        gSiM_Main.SelShortcutsForeColor = System.Drawing.Color.Snow
        sS64Main.Name = "gm64"
        sS64Main.Text = "Finale"
        gSiM_Main.Shortcuts.Add(sS64Main)
        gSiM_Main.ShortcutsBackColor = System.Drawing.Color.Transparent
        gSiM_Main.ShortcutsFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular)
        gSiM_Main.ShortcutsViewStyle = Resco.Controls.ViewStyle.Large
        gSiM_Main.Text = "Finale"
        Me.menBar.Groups.Add(gSiM_Main)
        Me.menBar.GroupsBackColor = System.Drawing.Color.White
        Me.menBar.GroupsFont = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold)
        Me.menBar.GroupsForeColor = System.Drawing.Color.Black
        Me.menBar.SelGroupsBackColor = System.Drawing.Color.Black
        Me.menBar.SelGroupsForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.menBar.ShowTitle = True
        Me.menBar.Size = New System.Drawing.Size(240, 296)
        Me.menBar.Text = "       mySoccer Worldcup"
        Me.menBar.TitleBackColor = System.Drawing.Color.Green
        Me.menBar.TitleFont = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.menBar.TitleForeColor = System.Drawing.Color.Snow
        '
        'cmdExit
        '
        Me.cmdExit.ActiveForeColor = System.Drawing.Color.Green
        Me.cmdExit.BackColor = System.Drawing.Color.Black
        Me.cmdExit.BorderColor = System.Drawing.Color.White
        Me.cmdExit.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.cmdExit.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmdExit.ForeColor = System.Drawing.Color.Snow
        Me.cmdExit.ImageAlign = OpenNETCF.Drawing.ContentAlignment.MiddleCenter
        Me.cmdExit.Location = New System.Drawing.Point(120, 296)
        Me.cmdExit.Size = New System.Drawing.Size(120, 24)
        Me.cmdExit.Text = "ex"
        Me.cmdExit.TransparentImage = False
        '
        'cmdMenu
        '
        Me.cmdMenu.ActiveForeColor = System.Drawing.Color.Green
        Me.cmdMenu.BackColor = System.Drawing.Color.Black
        Me.cmdMenu.BorderColor = System.Drawing.Color.White
        Me.cmdMenu.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.cmdMenu.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.cmdMenu.ForeColor = System.Drawing.Color.Snow
        Me.cmdMenu.ImageAlign = OpenNETCF.Drawing.ContentAlignment.MiddleCenter
        Me.cmdMenu.Location = New System.Drawing.Point(0, 296)
        Me.cmdMenu.Size = New System.Drawing.Size(120, 24)
        Me.cmdMenu.Text = "men"
        Me.cmdMenu.TransparentImage = False
        '
        'limg16
        '
        Me.limg16.Images.Add(CType(resources.GetObject("resource12"), System.Drawing.Image))
        Me.limg16.Images.Add(CType(resources.GetObject("resource13"), System.Drawing.Image))
        Me.limg16.Images.Add(CType(resources.GetObject("resource14"), System.Drawing.Image))
        Me.limg16.Images.Add(CType(resources.GetObject("resource15"), System.Drawing.Image))
        Me.limg16.Images.Add(CType(resources.GetObject("resource16"), System.Drawing.Image))
        Me.limg16.Images.Add(CType(resources.GetObject("resource17"), System.Drawing.Image))
        Me.limg16.ImageSize = New System.Drawing.Size(16, 16)
        '
        'pnlSetupOut
        '
        Me.pnlSetupOut.BackColor = System.Drawing.Color.Black
        Me.pnlSetupOut.Controls.Add(Me.pnlSetupIn)
        Me.pnlSetupOut.Location = New System.Drawing.Point(16, 64)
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
        Me.Panel2.Controls.Add(Me.PictureBox1)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.Panel6)
        Me.Panel2.Controls.Add(Me.Panel4)
        Me.Panel2.Controls.Add(Me.Panel3)
        Me.Panel2.Location = New System.Drawing.Point(2, 2)
        Me.Panel2.Size = New System.Drawing.Size(192, 122)
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Size = New System.Drawing.Size(192, 122)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(0, 4)
        Me.Label1.Size = New System.Drawing.Size(80, 20)
        Me.Label1.Text = "powered by:"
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
        'timerSetup
        '
        Me.timerSetup.Interval = 10
        '
        'advL_MenuSys
        '
        Me.advL_MenuSys.BackColor = System.Drawing.Color.Snow
        Me.advL_MenuSys.GridColor = System.Drawing.Color.Green
        Me.advL_MenuSys.Location = New System.Drawing.Point(256, 144)
        Me.advL_MenuSys.ScrollbarWidth = 1
        Me.advL_MenuSys.SelectionMode = Resco.Controls.SelectionMode.FullRow
        Me.advL_MenuSys.Size = New System.Drawing.Size(115, 48)
        imgCell.Alignment = Resco.Controls.Alignment.MiddleLeft
        imgCell.AutoHeight = False
        imgCell.AutoTransparent = True
        imgCell.Border = Resco.Controls.BorderType.Bottom
        imgCell.Bounds = New System.Drawing.Rectangle(3, 3, 24, 24)
        imgCell.CellSource.ColumnIndex = 0
        imgCell.ImageList = Me.limg24
        imgCell.Name = "imgCell"
        txtCell.AutoHeight = False
        txtCell.Bounds = New System.Drawing.Rectangle(32, 8, -1, 20)
        txtCell.Name = "txtCell"
        txtCell.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        sRSystem.CellTemplates.Add(imgCell)
        sRSystem.CellTemplates.Add(txtCell)
        sRSystem.Height = 30
        sRSystem.Name = "systemMenu"
        Me.advL_MenuSys.Templates.Add(sRSystem)
        Me.advL_MenuSys.Visible = False
        '
        'frm_Main
        '
        Me.BackColor = System.Drawing.Color.Green
        Me.ClientSize = New System.Drawing.Size(458, 336)
        Me.Controls.Add(Me.advL_MenuSys)
        Me.Controls.Add(Me.pnlSetupOut)
        Me.Controls.Add(Me.cmdMenu)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.menBar)
        Me.Text = "mySoccer"

    End Sub

End Class
