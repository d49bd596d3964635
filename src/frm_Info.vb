' Shows an about-style dialog with the assembly version, current culture and license state, and
' lets an unregistered user enter a license key. Load sets up the labels and toolbar according to
' License.REGISTERED. The toolbar buttons set DialogResult, which closes the form and raises
' Closing. Closing then checks the key and can cancel the close. The soft input panel SIPmain is
' switched on when the key field gets focus and off again when the dialog actually closes.
Imports mySoccer2006.modMain
Imports OpenNETCF.Windows.Forms

Partial Public Class frm_Info

    Public Sub New()
        MyBase.New()

        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        'Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu

    End Sub

    Private Sub frm_Info_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' When registered, the key label and field are hidden and the owner name is moved up to y
        ' 24; otherwise it stays at y 59 with the key controls shown.
        If License.REGISTERED Then
            Me.lblOwnerName.Location = New System.Drawing.Point(8, 24)
            Me.lblLicenseInfo.Text = clsLang.getMessage("lbl_Registered")
            Me.lblOwnerName.ForeColor = Color.Black
            Me.lblOwnerName.Text = License.OWNER_NAME

            Me.lblLicenseKey.Visible() = False
            Me.dtvLicenseKey.Visible() = False
        Else
            Me.lblOwnerName.Location = New System.Drawing.Point(8, 59)

            Me.lblLicenseKey.Visible() = True
            Me.dtvLicenseKey.Visible() = True
            Me.lblLicenseInfo.Text = clsLang.getMessage("lbl_FillLicense")
            ' An empty owner name is shown as a red prompt message instead of the blank name.
            If License.OWNER_NAME = "" Then
                Me.lblOwnerName.ForeColor = Color.Red
                Me.lblOwnerName.Text = clsLang.getMessage("msg_NoOwnerName")
            Else
                Me.lblOwnerName.ForeColor = Color.Black
                Me.lblOwnerName.Text = License.OWNER_NAME

            End If
            Me.lblLicenseKey.Text = clsLang.getMessage("lbl_LicenseKey")
        End If

        Dim Namen As String = System.Reflection.Assembly.GetExecutingAssembly.FullName

        Dim VersNr() As String

        VersNr = Namen.Split(",")

        Me.lblVersNr.Text = VersNr(1) & " " & System.Globalization.CultureInfo.CurrentCulture.ToString

        If License.REGISTERED Then
            ' Registered users get the choice toolbar and unregistered users the dialog toolbar.
            MakeToolbar(Me.tbarMain, tbarType.choice)
        Else
            MakeToolbar(Me.tbarMain, tbarType.dialog)
        End If

        Me.pbxLogo.Image = FakeTransparency(Me.pbxLogo.Image, Me.BackColor)
        Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    Private Sub dtvLicenseKey_ItemGotFocus(ByVal sender As Object, ByVal e As Resco.Controls.ItemEventArgs) Handles dtvLicenseKey.ItemGotFocus
        ' Opens the input panel so the key can be typed on the device.
        If Not Me.SIPmain.Enabled Then
            Me.SIPmain.Enabled = True
        End If
    End Sub

    Private Sub frm_Info_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Cancel skips all license checks and only hides the input panel.
        If Me.DialogResult <> DialogResult.Cancel Then
            Cursor.Current = Cursors.WaitCursor
            If Me.dtvLicenseKey.Items("dtvtxtLicenseKey").Text <> "" Then
                ' Any non-empty key, even on an already registered copy, clears the current
                ' registration and then tries the new key.
                License.UnRegister()
                If Not License.Register(Me.dtvLicenseKey.Items("dtvtxtLicenseKey").Text) Then
                    MessageBox.Show(clsLang.getMessage("msgErr_WrongLicense"), clsLang.getMessage("msgCapt_Error"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    ' Keeps the form open and selects the whole key so the user can type over it.
                    e.Cancel = True
                    Me.pnlInfo.BringToFront()
                    Me.dtvLicenseKey.Items("dtvtxtLicenseKey").SetFocus()
                    CType(Me.dtvLicenseKey.Items("dtvtxtLicenseKey"), Resco.Controls.ItemTextBox).SelectionStart = 0
                    CType(Me.dtvLicenseKey.Items("dtvtxtLicenseKey"), Resco.Controls.ItemTextBox).SelectionLength = Me.dtvLicenseKey.Items("dtvtxtLicenseKey").Text.Length
                Else
                    If Me.SIPmain.Enabled Then
                        Me.SIPmain.Enabled = False
                    End If
                End If
            Else
                ' An empty key is only accepted when the copy is already registered.
                If Not License.REGISTERED Then
                    MessageBox.Show(clsLang.getMessage("msgErr_NoLicenseKey"), clsLang.getMessage("msgCapt_Error"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    Me.dtvLicenseKey.Items("dtvtxtLicenseKey").SetFocus()
                    e.Cancel = True
                End If
            End If
            Cursor.Current = Cursors.Default
        Else
            If Me.SIPmain.Enabled Then
                Me.SIPmain.Enabled = False
            End If
        End If
    End Sub

    Private Sub tbarMain_ButtonClick(ByVal sender As System.Object, _
        ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tbarMain.ButtonClick
        ' Evaluate which ToolBarButton was clicked using its index.
        Select Case Me.tbarMain.Buttons.IndexOf(e.Button)
            ' Index 0 cancels and index 1 confirms; both close the modal form, so Closing does the
            ' validation.
            Case 0
                Me.DialogResult = DialogResult.Cancel
            Case 1
                Me.DialogResult = DialogResult.OK
        End Select
    End Sub

    Private Sub SIP_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SIPmain.EnabledChanged
    End Sub
End Class
