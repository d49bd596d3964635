Option Strict Off
Option Explicit On
Partial Class frm_Update
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        MyBase.Dispose(Disposing)
    End Sub
    Friend WithEvents detView As Resco.Controls.DetailView
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents pnlControl As System.Windows.Forms.Panel
    Friend WithEvents pnlHeader As System.Windows.Forms.Panel
    Friend WithEvents cmdMenu As OpenNETCF.Windows.Forms.ButtonEx
    Friend WithEvents cmdExit As OpenNETCF.Windows.Forms.ButtonEx
    Friend WithEvents ProgressBarEx1 As OpenNETCF.Windows.Forms.ProgressBarEx
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim CBXAction As Resco.Controls.ItemComboBox = New Resco.Controls.ItemComboBox
        Dim FakeBorder As Resco.Controls.ItemComboBox
        Dim CBXLocation As Resco.Controls.ItemComboBox
        Dim FakeBorder2 As Resco.Controls.ItemTextBox = New Resco.Controls.ItemTextBox
        FakeBorder = New Resco.Controls.ItemComboBox
        Dim CBXFiles As Resco.Controls.ItemTextBox = New Resco.Controls.ItemTextBox
        CBXLocation = New Resco.Controls.ItemComboBox
        Me.pnlControl = New System.Windows.Forms.Panel
        Me.lblInfo = New System.Windows.Forms.Label
        Me.ProgressBarEx1 = New OpenNETCF.Windows.Forms.ProgressBarEx
        Me.detView = New Resco.Controls.DetailView
        Me.pnlHeader = New System.Windows.Forms.Panel
        Me.lblHeader = New System.Windows.Forms.Label
        Me.cmdMenu = New OpenNETCF.Windows.Forms.ButtonEx
        Me.cmdExit = New OpenNETCF.Windows.Forms.ButtonEx
        '
        'pnlControl
        '
        Me.pnlControl.Controls.Add(Me.lblInfo)
        Me.pnlControl.Controls.Add(Me.ProgressBarEx1)
        Me.pnlControl.Controls.Add(Me.detView)
        Me.pnlControl.Controls.Add(Me.pnlHeader)
        Me.pnlControl.Size = New System.Drawing.Size(240, 296)
        '
        'lblInfo
        '
        Me.lblInfo.Location = New System.Drawing.Point(8, 112)
        Me.lblInfo.Size = New System.Drawing.Size(224, 48)
        '
        'ProgressBarEx1
        '
        Me.ProgressBarEx1.BackColor = System.Drawing.Color.Snow
        Me.ProgressBarEx1.BarColor = System.Drawing.Color.Green
        Me.ProgressBarEx1.BarGradientColor = System.Drawing.Color.White
        Me.ProgressBarEx1.BorderColor = System.Drawing.Color.Black
        Me.ProgressBarEx1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ProgressBarEx1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ProgressBarEx1.GradiantDrawmode = OpenNETCF.Windows.Forms.GradiantDrawMode.NoGradiant
        Me.ProgressBarEx1.Location = New System.Drawing.Point(8, 168)
        Me.ProgressBarEx1.Maximum = 100
        Me.ProgressBarEx1.Minimum = 0
        Me.ProgressBarEx1.ProgressBarExStyle = OpenNETCF.Windows.Forms.ProgressBarExStyle.Interleaved
        Me.ProgressBarEx1.ShowPercentValueText = False
        Me.ProgressBarEx1.ShowValueText = False
        Me.ProgressBarEx1.Size = New System.Drawing.Size(224, 23)
        Me.ProgressBarEx1.Step = 0
        Me.ProgressBarEx1.Text = "0%"
        Me.ProgressBarEx1.Value = 0
        Me.ProgressBarEx1.Visible = False
        '
        'detView
        '
        Me.detView.ForeColor = System.Drawing.SystemColors.ControlText
        CBXAction.DropDownStyle = Resco.Controls.RescoComboBoxStyle.DropDownList
        CBXAction.Height = 18
        CBXAction.Label = "Aktion:"
        CBXAction.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        CBXAction.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        CBXAction.Name = "cbxAction"
        CBXAction.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        FakeBorder2.Height = 6
        FakeBorder2.ItemBorder = Resco.Controls.ItemBorder.None
        FakeBorder.DropDownStyle = Resco.Controls.RescoComboBoxStyle.DropDownList
        FakeBorder.Height = 18
        FakeBorder.Label = "Speicherort:"
        FakeBorder.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        FakeBorder.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        FakeBorder.Name = "cbxLocation"
        FakeBorder.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        CBXFiles.Height = 6
        CBXFiles.ItemBorder = Resco.Controls.ItemBorder.None
        CBXLocation.DropDownStyle = Resco.Controls.RescoComboBoxStyle.DropDownList
        CBXLocation.Height = 18
        CBXLocation.Label = "Datei auswählen:"
        CBXLocation.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Left
        CBXLocation.LabelFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        CBXLocation.Name = "cbxFiles"
        CBXLocation.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.detView.Items.Add(CBXAction)
        Me.detView.Items.Add(FakeBorder2)
        Me.detView.Items.Add(FakeBorder)
        Me.detView.Items.Add(CBXFiles)
        Me.detView.Items.Add(CBXLocation)
        Me.detView.LabelWidth = 73
        Me.detView.Location = New System.Drawing.Point(0, 32)
        Me.detView.Size = New System.Drawing.Size(240, 72)
        '
        'pnlHeader
        '
        Me.pnlHeader.BackColor = System.Drawing.Color.Green
        Me.pnlHeader.Controls.Add(Me.lblHeader)
        Me.pnlHeader.Size = New System.Drawing.Size(240, 24)
        '
        'lblHeader
        '
        Me.lblHeader.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold)
        Me.lblHeader.ForeColor = System.Drawing.Color.Snow
        Me.lblHeader.Location = New System.Drawing.Point(0, 4)
        Me.lblHeader.Size = New System.Drawing.Size(240, 16)
        Me.lblHeader.TextAlign = System.Drawing.ContentAlignment.TopCenter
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
        'frm_Update
        '
        Me.ClientSize = New System.Drawing.Size(330, 369)
        Me.Controls.Add(Me.cmdMenu)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.pnlControl)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Text = "Shop2Go"

    End Sub
#End Region
End Class
