''' <summary>
''' Edits the mail settings held in shared gv-prefixed variables. Load copies those variables into
''' the text boxes and the SSL check box. OK copies the values back, flags a change of listen port,
''' then calls WriteIniFile before closing. Cancel closes without touching the variables. Both port
''' boxes accept only digit keys and Backspace.
''' </summary>
Public Class frmSetup

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        On Error GoTo SetupError

        If gvlListenPort <> Val(txtListenPort.Text) Then
            gvtNewPort = True
        End If

        gvlListenPort = Val(txtListenPort.Text)
        gvsHost = txtHost.Text
        gvlMailport = Val(txtMailPort.Text)
        gvsUsername = txtUserName.Text
        gvsPassword = txtPassword.Text
        gvsSender = txtSender.Text

        gvsSendAddress = txtReceipient.Text
        gvsDefaultSubject = txtDefaultSubject.Text

        If ChkSSL.Checked = True Then
            gvtSSL = True
        Else
            gvtSSL = False
        End If

        ' Runs only after every variable above is updated, so all of the form's values are written
        ' together.
        WriteIniFile()

        Me.Close()
        Exit Sub

SetupError:
        ' On any error, including one from WriteIniFile, the form stays open, and variables
        ' already assigned keep their new values.
        ErrorMessage("Error Saving Setup", "Setup Error")
        Exit Sub

    End Sub

    Private Sub frmSetup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo SetupError

        Dim ToolTip1 As New ToolTip
        ToolTip1.ShowAlways = True
        ToolTip1.InitialDelay = 100

        ToolTip1.SetToolTip(Me.txtListenPort, "IP Port for GARRETRA SendMail to listen for incoming clients")
        ToolTip1.SetToolTip(Me.lblListenPort, "IP Port for GARRETRA SendMail to listen for incoming clients")
        ToolTip1.SetToolTip(Me.txtHost, "SMTP Server")
        ToolTip1.SetToolTip(Me.lblHost, "SMTP Server")
        ToolTip1.SetToolTip(Me.txtMailPort, "SMTP Server Port")
        ToolTip1.SetToolTip(Me.lblMailPort, "SMTP Server Port")
        ToolTip1.SetToolTip(Me.ChkSSL, "Check if SSL is required")
        ToolTip1.SetToolTip(Me.lblSecurity, "Check if SSL is required")
        ToolTip1.SetToolTip(Me.txtUserName, "User Name")
        ToolTip1.SetToolTip(Me.lblUserName, "User Name")
        ToolTip1.SetToolTip(Me.txtPassword, "Password")
        ToolTip1.SetToolTip(Me.lblPassword, "Password")
        ToolTip1.SetToolTip(Me.txtSender, "From E-Mail Address")
        ToolTip1.SetToolTip(Me.lblSender, "From E-Mail Address")
        ToolTip1.SetToolTip(Me.txtReceipient, "To E-Mail Address")
        ToolTip1.SetToolTip(Me.lblReceipient, "To E-Mail Address")
        ToolTip1.SetToolTip(Me.txtDefaultSubject, "Default E-Mail subject used if none is included with message")
        ToolTip1.SetToolTip(Me.lblSubject, "Default E-Mail subject used if none is included with message")

        ' The numeric port variables are converted to text implicitly.
        txtListenPort.Text = gvlListenPort
        txtHost.Text = gvsHost
        txtMailPort.Text = gvlMailport
        txtUserName.Text = gvsUsername
        txtPassword.Text = gvsPassword
        txtSender.Text = gvsSender
        txtDefaultSubject.Text = gvsDefaultSubject
        txtReceipient.Text = gvsSendAddress

        If gvtSSL Then
            ChkSSL.Checked = True
        Else
            ChkSSL.Checked = False
        End If

        Exit Sub

SetupError:
        ErrorMessage("Error Loading Form", "Setup Error")
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub txtListenPort_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtListenPort.KeyPress
        Dim vlReturn As Short

        vlReturn = Asc(e.KeyChar)

        ' 48 to 57 are the ASCII digit codes and 8 is Backspace. Any other key, for example "a"
        ' (97), is turned into character 0.
        If (vlReturn < 48 Or vlReturn > 57) And vlReturn <> 8 Then vlReturn = 0

        e.KeyChar = Chr(vlReturn)

        ' Marking the event handled keeps the zeroed key out of the box.
        If vlReturn = 0 Then e.Handled = True

    End Sub

    Private Sub txtMailPort_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtMailPort.KeyPress
        Dim vlReturn As Short

        vlReturn = Asc(e.KeyChar)

        ' Same digit-and-Backspace filter as the listen-port box.
        If (vlReturn < 48 Or vlReturn > 57) And vlReturn <> 8 Then vlReturn = 0

        e.KeyChar = Chr(vlReturn)

        If vlReturn = 0 Then e.Handled = True

    End Sub

    Private Sub txtListenPort_TextChanged(sender As Object, e As System.EventArgs) Handles txtListenPort.TextChanged

    End Sub
End Class
