Partial Public Class frm_Overview
    Inherits System.Windows.Forms.Form

    Friend WithEvents cmdBack As OpenNETCF.Windows.Forms.ButtonEx
    Friend WithEvents ladvCups As Resco.Controls.AdvancedList
    Friend WithEvents lbl_GamesOverview As Label
    Friend WithEvents lbl_FirstRound As Label
    Friend WithEvents lbl_SecondRound As Label
    Friend WithEvents lbl_TotalGames As Label
    Friend WithEvents prgrBarFirstRound As OpenNETCF.Windows.Forms.ProgressBarEx
    Friend WithEvents prgrBarLastRound As OpenNETCF.Windows.Forms.ProgressBarEx
    Friend WithEvents prgrBarTotal As OpenNETCF.Windows.Forms.ProgressBarEx

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim RowTemplate1 As Resco.Controls.RowTemplate = New Resco.Controls.RowTemplate()
        Dim ImageCell1 As Resco.Controls.ImageCell = New Resco.Controls.ImageCell()
        Dim TextCell1 As Resco.Controls.TextCell = New Resco.Controls.TextCell()
        Dim TextCell17 As Resco.Controls.TextCell = New Resco.Controls.TextCell()
        Dim TextCell22 As Resco.Controls.TextCell = New Resco.Controls.TextCell()
        Dim TextCell23 As Resco.Controls.TextCell = New Resco.Controls.TextCell()
        Dim TextCell24 As Resco.Controls.TextCell = New Resco.Controls.TextCell()
        Dim TextCell25 As Resco.Controls.TextCell = New Resco.Controls.TextCell()
        Dim TextCell26 As Resco.Controls.TextCell = New Resco.Controls.TextCell()
        Dim ImageCell2 As Resco.Controls.ImageCell = New Resco.Controls.ImageCell()
        Dim TextCell21 As Resco.Controls.TextCell = New Resco.Controls.TextCell()
        Dim ImageCell3 As Resco.Controls.ImageCell = New Resco.Controls.ImageCell()
        Dim TextCell28 As Resco.Controls.TextCell = New Resco.Controls.TextCell()
        Dim ImageCell4 As Resco.Controls.ImageCell = New Resco.Controls.ImageCell()
        Dim TextCell32 As Resco.Controls.TextCell = New Resco.Controls.TextCell()
        Dim TextCell3 As Resco.Controls.TextCell = New Resco.Controls.TextCell()
        Me.cmdBack = New OpenNETCF.Windows.Forms.ButtonEx()
        Me.ladvCups = New Resco.Controls.AdvancedList()
        Me.lbl_GamesOverview = New System.Windows.Forms.Label()
        Me.lbl_FirstRound = New System.Windows.Forms.Label()
        Me.prgrBarFirstRound = New OpenNETCF.Windows.Forms.ProgressBarEx()
        Me.prgrBarLastRound = New OpenNETCF.Windows.Forms.ProgressBarEx()
        Me.lbl_SecondRound = New System.Windows.Forms.Label()
        Me.prgrBarTotal = New OpenNETCF.Windows.Forms.ProgressBarEx()
        Me.lbl_TotalGames = New System.Windows.Forms.Label()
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
        'ladvCups
        '
        Me.ladvCups.BackColor = System.Drawing.Color.Green
        Me.ladvCups.Border = False
        Me.ladvCups.GridColor = System.Drawing.Color.Black
        Me.ladvCups.Location = New System.Drawing.Point(2, 1)
        Me.ladvCups.SelectionMode = Resco.Controls.SelectionMode.MultiExtended
        Me.ladvCups.Size = New System.Drawing.Size(236, 122)
        ImageCell1.AutoHeight = False
        ImageCell1.Bounds = New System.Drawing.Rectangle(0, 0, 24, 24)
        ImageCell1.ImageList = Nothing
        ImageCell1.Name = "imgSelect"
        TextCell1.Alignment = Resco.Controls.Alignment.MiddleCenter
        TextCell1.AutoHeight = False
        TextCell1.Bounds = New System.Drawing.Rectangle(24, 0, -1, 24)
        TextCell1.Name = "txtCupTitle"
        TextCell1.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        TextCell17.AutoHeight = False
        TextCell17.Bounds = New System.Drawing.Rectangle(24, 24, 80, 16)
        TextCell17.Name = "lblCountry"
        TextCell17.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        TextCell22.AutoHeight = False
        TextCell22.Bounds = New System.Drawing.Rectangle(104, 24, -1, 16)
        TextCell22.Name = "txtCountry"
        TextCell22.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        TextCell23.AutoHeight = False
        TextCell23.Bounds = New System.Drawing.Rectangle(24, 40, 80, 16)
        TextCell23.Name = "lblStart"
        TextCell23.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        TextCell24.AutoHeight = False
        TextCell24.Bounds = New System.Drawing.Rectangle(104, 40, -1, 16)
        TextCell24.Name = "txtStart"
        TextCell24.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        TextCell25.AutoHeight = False
        TextCell25.Bounds = New System.Drawing.Rectangle(24, 56, 80, 16)
        TextCell25.Name = "lblEnds"
        TextCell25.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        TextCell26.AutoHeight = False
        TextCell26.Bounds = New System.Drawing.Rectangle(104, 56, -1, 16)
        TextCell26.Name = "txtEnds"
        TextCell26.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        ImageCell2.AutoHeight = False
        ImageCell2.AutoTransparent = True
        ImageCell2.Bounds = New System.Drawing.Rectangle(24, 72, 16, 16)
        ImageCell2.ImageList = Nothing
        ImageCell2.Name = "imgFirst"
        TextCell21.AutoHeight = False
        TextCell21.Bounds = New System.Drawing.Rectangle(40, 72, -1, 16)
        TextCell21.Name = "txtFirst"
        TextCell21.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        ImageCell3.AutoHeight = False
        ImageCell3.AutoTransparent = True
        ImageCell3.Bounds = New System.Drawing.Rectangle(40, 88, 16, 16)
        ImageCell3.ImageList = Nothing
        ImageCell3.Name = "imgSec"
        TextCell28.AutoHeight = False
        TextCell28.Bounds = New System.Drawing.Rectangle(56, 88, -1, 16)
        TextCell28.Name = "txtSec"
        TextCell28.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        ImageCell4.AutoHeight = False
        ImageCell4.AutoTransparent = True
        ImageCell4.Bounds = New System.Drawing.Rectangle(56, 104, 16, 16)
        ImageCell4.ImageList = Nothing
        ImageCell4.Name = "imgThird"
        TextCell32.AutoHeight = False
        TextCell32.Bounds = New System.Drawing.Rectangle(72, 104, -1, 16)
        TextCell32.Name = "txtThird"
        TextCell32.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        TextCell3.AutoHeight = False
        TextCell3.Bounds = New System.Drawing.Rectangle(0, 0, 0, 0)
        TextCell3.Name = "txtCupID"
        RowTemplate1.CellTemplates.Add(ImageCell1)
        RowTemplate1.CellTemplates.Add(TextCell1)
        RowTemplate1.CellTemplates.Add(TextCell17)
        RowTemplate1.CellTemplates.Add(TextCell22)
        RowTemplate1.CellTemplates.Add(TextCell23)
        RowTemplate1.CellTemplates.Add(TextCell24)
        RowTemplate1.CellTemplates.Add(TextCell25)
        RowTemplate1.CellTemplates.Add(TextCell26)
        RowTemplate1.CellTemplates.Add(ImageCell2)
        RowTemplate1.CellTemplates.Add(TextCell21)
        RowTemplate1.CellTemplates.Add(ImageCell3)
        RowTemplate1.CellTemplates.Add(TextCell28)
        RowTemplate1.CellTemplates.Add(ImageCell4)
        RowTemplate1.CellTemplates.Add(TextCell32)
        RowTemplate1.CellTemplates.Add(TextCell3)
        RowTemplate1.Height = 120
        RowTemplate1.Name = "tmplCups"
        Me.ladvCups.Templates.Add(RowTemplate1)
        '
        'lbl_GamesOverview
        '
        Me.lbl_GamesOverview.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold)
        Me.lbl_GamesOverview.Location = New System.Drawing.Point(8, 128)
        Me.lbl_GamesOverview.Size = New System.Drawing.Size(232, 20)
        '
        'lbl_FirstRound
        '
        Me.lbl_FirstRound.Location = New System.Drawing.Point(8, 152)
        Me.lbl_FirstRound.Size = New System.Drawing.Size(232, 20)
        '
        'prgrBarFirstRound
        '
        Me.prgrBarFirstRound.BackColor = System.Drawing.Color.Snow
        Me.prgrBarFirstRound.BarColor = System.Drawing.Color.Green
        Me.prgrBarFirstRound.BarGradientColor = System.Drawing.Color.White
        Me.prgrBarFirstRound.BorderColor = System.Drawing.Color.Black
        Me.prgrBarFirstRound.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.prgrBarFirstRound.ForeColor = System.Drawing.SystemColors.ControlText
        Me.prgrBarFirstRound.GradiantDrawmode = OpenNETCF.Windows.Forms.GradiantDrawMode.Blocks
        Me.prgrBarFirstRound.Location = New System.Drawing.Point(8, 173)
        Me.prgrBarFirstRound.Maximum = 10
        Me.prgrBarFirstRound.Minimum = 0
        Me.prgrBarFirstRound.ProgressBarExStyle = OpenNETCF.Windows.Forms.ProgressBarExStyle.Classic
        Me.prgrBarFirstRound.ShowPercentValueText = False
        Me.prgrBarFirstRound.ShowValueText = False
        Me.prgrBarFirstRound.Size = New System.Drawing.Size(216, 23)
        Me.prgrBarFirstRound.Step = 0
        Me.prgrBarFirstRound.Text = "0%"
        Me.prgrBarFirstRound.Value = 0
        '
        'prgrBarLastRound
        '
        Me.prgrBarLastRound.BackColor = System.Drawing.Color.Snow
        Me.prgrBarLastRound.BarColor = System.Drawing.Color.Green
        Me.prgrBarLastRound.BarGradientColor = System.Drawing.Color.White
        Me.prgrBarLastRound.BorderColor = System.Drawing.Color.Black
        Me.prgrBarLastRound.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.prgrBarLastRound.ForeColor = System.Drawing.SystemColors.ControlText
        Me.prgrBarLastRound.GradiantDrawmode = OpenNETCF.Windows.Forms.GradiantDrawMode.Blocks
        Me.prgrBarLastRound.Location = New System.Drawing.Point(8, 221)
        Me.prgrBarLastRound.Maximum = 10
        Me.prgrBarLastRound.Minimum = 0
        Me.prgrBarLastRound.ProgressBarExStyle = OpenNETCF.Windows.Forms.ProgressBarExStyle.Classic
        Me.prgrBarLastRound.ShowPercentValueText = False
        Me.prgrBarLastRound.ShowValueText = False
        Me.prgrBarLastRound.Size = New System.Drawing.Size(216, 23)
        Me.prgrBarLastRound.Step = 0
        Me.prgrBarLastRound.Text = "0%"
        Me.prgrBarLastRound.Value = 0
        '
        'lbl_SecondRound
        '
        Me.lbl_SecondRound.Location = New System.Drawing.Point(8, 200)
        Me.lbl_SecondRound.Size = New System.Drawing.Size(232, 20)
        '
        'prgrBarTotal
        '
        Me.prgrBarTotal.BackColor = System.Drawing.Color.Snow
        Me.prgrBarTotal.BarColor = System.Drawing.Color.Green
        Me.prgrBarTotal.BarGradientColor = System.Drawing.Color.White
        Me.prgrBarTotal.BorderColor = System.Drawing.Color.Black
        Me.prgrBarTotal.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.prgrBarTotal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.prgrBarTotal.GradiantDrawmode = OpenNETCF.Windows.Forms.GradiantDrawMode.Blocks
        Me.prgrBarTotal.Location = New System.Drawing.Point(8, 270)
        Me.prgrBarTotal.Maximum = 10
        Me.prgrBarTotal.Minimum = 0
        Me.prgrBarTotal.ProgressBarExStyle = OpenNETCF.Windows.Forms.ProgressBarExStyle.Classic
        Me.prgrBarTotal.ShowPercentValueText = False
        Me.prgrBarTotal.ShowValueText = False
        Me.prgrBarTotal.Size = New System.Drawing.Size(216, 23)
        Me.prgrBarTotal.Step = 0
        Me.prgrBarTotal.Text = "0%"
        Me.prgrBarTotal.Value = 0
        '
        'lbl_TotalGames
        '
        Me.lbl_TotalGames.Location = New System.Drawing.Point(8, 250)
        Me.lbl_TotalGames.Size = New System.Drawing.Size(232, 20)
        '
        'frm_Overview
        '
        Me.BackColor = System.Drawing.Color.Snow
        Me.ClientSize = New System.Drawing.Size(570, 344)
        Me.Controls.Add(Me.prgrBarTotal)
        Me.Controls.Add(Me.lbl_TotalGames)
        Me.Controls.Add(Me.prgrBarLastRound)
        Me.Controls.Add(Me.lbl_SecondRound)
        Me.Controls.Add(Me.prgrBarFirstRound)
        Me.Controls.Add(Me.lbl_FirstRound)
        Me.Controls.Add(Me.lbl_GamesOverview)
        Me.Controls.Add(Me.ladvCups)
        Me.Controls.Add(Me.cmdBack)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.Text = "frm_Cups"

    End Sub

End Class
