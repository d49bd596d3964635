Partial Public Class frm_Info
    Inherits System.Windows.Forms.Form

    ' NOTE: The following procedure is required by the Windows Form Designer
    ' It can be modified using the Windows Form Designer.  
    ' Do not modify it using the code editor.
    Friend WithEvents pnlInfo As System.Windows.Forms.Panel
    Friend WithEvents SIPmain As Microsoft.WindowsCE.Forms.InputPanel
    Friend WithEvents tbarMain As System.Windows.Forms.ToolBar
    Public WithEvents mnuMain As System.Windows.Forms.MainMenu
    Friend WithEvents HR_Info As System.Windows.Forms.Panel
    Friend WithEvents lblVersNr As System.Windows.Forms.Label
    Friend WithEvents lblOwnerName As System.Windows.Forms.Label
    Friend WithEvents lblLicenseKey As System.Windows.Forms.Label
    Friend WithEvents lblLicenseInfo As System.Windows.Forms.Label
    Friend WithEvents lblProduct As System.Windows.Forms.Label
    Friend WithEvents pbxLogo As System.Windows.Forms.PictureBox
    Friend WithEvents dtvLicenseKey As Resco.Controls.DetailView

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim ItemTextBox1 As Resco.Controls.ItemTextBox = New Resco.Controls.ItemTextBox
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frm_Info))
        Me.pnlInfo = New System.Windows.Forms.Panel
        Me.dtvLicenseKey = New Resco.Controls.DetailView
        Me.HR_Info = New System.Windows.Forms.Panel
        Me.lblVersNr = New System.Windows.Forms.Label
        Me.lblOwnerName = New System.Windows.Forms.Label
        Me.lblLicenseKey = New System.Windows.Forms.Label
        Me.lblLicenseInfo = New System.Windows.Forms.Label
        Me.lblProduct = New System.Windows.Forms.Label
        Me.pbxLogo = New System.Windows.Forms.PictureBox
        Me.mnuMain = New System.Windows.Forms.MainMenu
        Me.tbarMain = New System.Windows.Forms.ToolBar
        Me.SIPmain = New Microsoft.WindowsCE.Forms.InputPanel
        '
        'pnlInfo
        '
        Me.pnlInfo.Controls.Add(Me.dtvLicenseKey)
        Me.pnlInfo.Controls.Add(Me.HR_Info)
        Me.pnlInfo.Controls.Add(Me.lblVersNr)
        Me.pnlInfo.Controls.Add(Me.lblOwnerName)
        Me.pnlInfo.Controls.Add(Me.lblLicenseKey)
        Me.pnlInfo.Controls.Add(Me.lblLicenseInfo)
        Me.pnlInfo.Controls.Add(Me.lblProduct)
        Me.pnlInfo.Controls.Add(Me.pbxLogo)
        Me.pnlInfo.Size = New System.Drawing.Size(240, 270)
        '
        'dtvLicenseKey
        '
        Me.dtvLicenseKey.ForeColor = System.Drawing.SystemColors.ControlText
        ItemTextBox1.Name = "dtvtxtLicenseKey"
        ItemTextBox1.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.dtvLicenseKey.Items.Add(ItemTextBox1)
        Me.dtvLicenseKey.LabelWidth = 0
        Me.dtvLicenseKey.Location = New System.Drawing.Point(112, 86)
        Me.dtvLicenseKey.ScrollbarWidth = 1
        Me.dtvLicenseKey.SeparatorWidth = 0
        Me.dtvLicenseKey.Size = New System.Drawing.Size(124, 18)
        '
        'HR_Info
        '
        Me.HR_Info.BackColor = System.Drawing.Color.Green
        Me.HR_Info.Location = New System.Drawing.Point(8, 112)
        Me.HR_Info.Size = New System.Drawing.Size(224, 2)
        '
        'lblVersNr
        '
        Me.lblVersNr.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblVersNr.Location = New System.Drawing.Point(16, 248)
        Me.lblVersNr.Size = New System.Drawing.Size(208, 20)
        Me.lblVersNr.Text = "lblVersNr"
        Me.lblVersNr.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblOwnerName
        '
        Me.lblOwnerName.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblOwnerName.Location = New System.Drawing.Point(8, 59)
        Me.lblOwnerName.Size = New System.Drawing.Size(224, 20)
        Me.lblOwnerName.Text = "lblOwner"
        Me.lblOwnerName.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblLicenseKey
        '
        Me.lblLicenseKey.Location = New System.Drawing.Point(8, 88)
        Me.lblLicenseKey.Text = "lblLicenseKey"
        '
        'lblLicenseInfo
        '
        Me.lblLicenseInfo.Location = New System.Drawing.Point(8, 0)
        Me.lblLicenseInfo.Size = New System.Drawing.Size(224, 56)
        Me.lblLicenseInfo.Text = "lblRegister"
        '
        'lblProduct
        '
        Me.lblProduct.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblProduct.Location = New System.Drawing.Point(8, 120)
        Me.lblProduct.Size = New System.Drawing.Size(224, 20)
        Me.lblProduct.Text = "Fieldware - mySoccer"
        Me.lblProduct.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'pbxLogo
        '
        Me.pbxLogo.Image = CType(resources.GetObject("pbxLogo.Image"), System.Drawing.Image)
        Me.pbxLogo.Location = New System.Drawing.Point(14, 140)
        Me.pbxLogo.Size = New System.Drawing.Size(216, 104)
        Me.pbxLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        '
        'tbarMain
        '
        ' The device shows the toolbar in the menu bar below the form; here it stands below the panel.
        Me.tbarMain.Dock = System.Windows.Forms.DockStyle.None
        Me.tbarMain.Location = New System.Drawing.Point(0, 272)
        '
        'frm_Info
        '
        Me.ClientSize = New System.Drawing.Size(266, 299)
        Me.Controls.Add(Me.pnlInfo)
        Me.Controls.Add(Me.tbarMain)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.MaximizeBox = False
        Me.Menu = Me.mnuMain
        Me.MinimizeBox = False
        Me.Text = "mySoccer"

    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

End Class
