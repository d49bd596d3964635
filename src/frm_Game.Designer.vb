Partial Class frm_Game
    Inherits System.Windows.Forms.Form

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents cmdBack As OpenNETCF.Windows.Forms.ButtonEx
    Friend WithEvents cmdSave As OpenNETCF.Windows.Forms.ButtonEx
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents lblPlace As System.Windows.Forms.Label
    Friend WithEvents pbxFlag1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblTeam1 As System.Windows.Forms.Label
    Friend WithEvents txtGoals1 As System.Windows.Forms.TextBox
    Friend WithEvents pbxFlag2 As System.Windows.Forms.PictureBox
    Friend WithEvents lblTeam2 As System.Windows.Forms.Label
    Friend WithEvents txtGoals2 As System.Windows.Forms.TextBox
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cmdBack = New OpenNETCF.Windows.Forms.ButtonEx
        Me.cmdSave = New OpenNETCF.Windows.Forms.ButtonEx
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.lblHeader = New System.Windows.Forms.Label
        Me.lblPlace = New System.Windows.Forms.Label
        Me.pbxFlag1 = New System.Windows.Forms.PictureBox
        Me.lblTeam1 = New System.Windows.Forms.Label
        Me.txtGoals1 = New System.Windows.Forms.TextBox
        Me.pbxFlag2 = New System.Windows.Forms.PictureBox
        Me.lblTeam2 = New System.Windows.Forms.Label
        Me.txtGoals2 = New System.Windows.Forms.TextBox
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
        Me.cmdSave.ImageAlign = OpenNETCF.Drawing.ContentAlignment.MiddleCenter
        Me.cmdSave.Location = New System.Drawing.Point(0, 296)
        Me.cmdSave.Size = New System.Drawing.Size(120, 24)
        Me.cmdSave.Text = "sa"
        Me.cmdSave.TransparentImage = False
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
        'lblPlace
        '
        Me.lblPlace.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.lblPlace.ForeColor = System.Drawing.Color.Black
        Me.lblPlace.Location = New System.Drawing.Point(10, 40)
        Me.lblPlace.Size = New System.Drawing.Size(220, 32)
        Me.lblPlace.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'pbxFlag1
        '
        Me.pbxFlag1.Location = New System.Drawing.Point(10, 84)
        Me.pbxFlag1.Size = New System.Drawing.Size(30, 20)
        Me.pbxFlag1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'lblTeam1
        '
        Me.lblTeam1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblTeam1.ForeColor = System.Drawing.Color.Black
        Me.lblTeam1.Location = New System.Drawing.Point(46, 86)
        Me.lblTeam1.Size = New System.Drawing.Size(144, 18)
        '
        'txtGoals1
        '
        Me.txtGoals1.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.txtGoals1.Location = New System.Drawing.Point(196, 82)
        Me.txtGoals1.MaxLength = 2
        Me.txtGoals1.Size = New System.Drawing.Size(34, 24)
        Me.txtGoals1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'pbxFlag2
        '
        Me.pbxFlag2.Location = New System.Drawing.Point(10, 116)
        Me.pbxFlag2.Size = New System.Drawing.Size(30, 20)
        Me.pbxFlag2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'lblTeam2
        '
        Me.lblTeam2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblTeam2.ForeColor = System.Drawing.Color.Black
        Me.lblTeam2.Location = New System.Drawing.Point(46, 118)
        Me.lblTeam2.Size = New System.Drawing.Size(144, 18)
        '
        'txtGoals2
        '
        Me.txtGoals2.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.txtGoals2.Location = New System.Drawing.Point(196, 114)
        Me.txtGoals2.MaxLength = 2
        Me.txtGoals2.Size = New System.Drawing.Size(34, 24)
        Me.txtGoals2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'frm_Game
        '
        Me.BackColor = System.Drawing.Color.Snow
        Me.ClientSize = New System.Drawing.Size(240, 320)
        Me.Controls.Add(Me.txtGoals2)
        Me.Controls.Add(Me.lblTeam2)
        Me.Controls.Add(Me.pbxFlag2)
        Me.Controls.Add(Me.txtGoals1)
        Me.Controls.Add(Me.lblTeam1)
        Me.Controls.Add(Me.pbxFlag1)
        Me.Controls.Add(Me.lblPlace)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.cmdBack)
        Me.Controls.Add(Me.cmdSave)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular)
        Me.Text = "frm_Game"

    End Sub

End Class
