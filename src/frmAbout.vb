''' <summary>
''' Shows an About dialog: on load it fills labels with the listening port and version text and
''' builds a usage description. Pressing Escape or clicking OK closes it.
''' </summary>
Public Class frmAbout
    Private Sub frmAbout_KeyPress(ByVal sender As Object, _
      ByVal e As System.Windows.Forms.KeyPressEventArgs) _
      Handles Me.KeyPress

        ' Asc turns the pressed character into its code, and that code is compared with the Keys
        ' enum value. Escape's code 27 equals Keys.Escape, so Escape closes the form.
        Dim keyAscii As Short = Asc(e.KeyChar)
        If keyAscii = Keys.Escape Then
            Me.Close()
        End If

    End Sub

    Private Sub frmAbout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblPort.Text = "TCP/IP Port: " & gvlListenPort
        lblVersion.Text = gcVersionInfo

        ' Lines end in CR-LF pairs so the text box shows them on separate lines, and doubled pairs
        ' leave a blank line between paragraphs.
        Dim lcText As String = "GARRETRA Send Mail accepts a text string and attempts to send an E-Mail to the" & vbCrLf
        lcText = lcText & "programmed recipient using the defined mail server." & vbCrLf & vbCrLf
        lcText = lcText & "A subject can be added by including a : in the data.  Text before the : " & vbCrLf
        lcText = lcText & "will be the subject, text after will be the body of the message " & vbCrLf
        lcText = lcText & "If no subject is included the default subject will be used." & vbCrLf & vbCrLf
        lcText = lcText & "A ` (tilde) must be included at the end of the message. " & vbCrLf

        txtDescription.Text = lcText
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Me.Close()
    End Sub
End Class
