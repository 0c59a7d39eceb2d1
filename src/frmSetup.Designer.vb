<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSetup
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSetup))
        Me.lblHost = New System.Windows.Forms.Label()
        Me.lblMailPort = New System.Windows.Forms.Label()
        Me.ChkSSL = New System.Windows.Forms.CheckBox()
        Me.lblPassword = New System.Windows.Forms.Label()
        Me.txtHost = New System.Windows.Forms.TextBox()
        Me.txtMailPort = New System.Windows.Forms.TextBox()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.txtDefaultSubject = New System.Windows.Forms.TextBox()
        Me.lblSubject = New System.Windows.Forms.Label()
        Me.lblSecurity = New System.Windows.Forms.Label()
        Me.lblReceipient = New System.Windows.Forms.Label()
        Me.txtReceipient = New System.Windows.Forms.TextBox()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.lblUserName = New System.Windows.Forms.Label()
        Me.txtUserName = New System.Windows.Forms.TextBox()
        Me.txtSender = New System.Windows.Forms.TextBox()
        Me.lblSender = New System.Windows.Forms.Label()
        Me.txtListenPort = New System.Windows.Forms.TextBox()
        Me.lblListenPort = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblHost
        '
        Me.lblHost.AutoSize = True
        Me.lblHost.Location = New System.Drawing.Point(32, 65)
        Me.lblHost.Name = "lblHost"
        Me.lblHost.Size = New System.Drawing.Size(32, 13)
        Me.lblHost.TabIndex = 0
        Me.lblHost.Text = "Host:"
        '
        'lblMailPort
        '
        Me.lblMailPort.AutoSize = True
        Me.lblMailPort.Location = New System.Drawing.Point(32, 100)
        Me.lblMailPort.Name = "lblMailPort"
        Me.lblMailPort.Size = New System.Drawing.Size(51, 13)
        Me.lblMailPort.TabIndex = 1
        Me.lblMailPort.Text = "Mail Port:"
        '
        'ChkSSL
        '
        Me.ChkSSL.AutoSize = True
        Me.ChkSSL.Location = New System.Drawing.Point(139, 135)
        Me.ChkSSL.Name = "ChkSSL"
        Me.ChkSSL.Size = New System.Drawing.Size(92, 17)
        Me.ChkSSL.TabIndex = 4
        Me.ChkSSL.Text = "SSL Required"
        Me.ChkSSL.UseVisualStyleBackColor = True
        '
        'lblPassword
        '
        Me.lblPassword.AutoSize = True
        Me.lblPassword.Location = New System.Drawing.Point(32, 205)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(56, 13)
        Me.lblPassword.TabIndex = 4
        Me.lblPassword.Text = "Password:"
        '
        'txtHost
        '
        Me.txtHost.BackColor = System.Drawing.Color.White
        Me.txtHost.Location = New System.Drawing.Point(139, 65)
        Me.txtHost.Name = "txtHost"
        Me.txtHost.Size = New System.Drawing.Size(153, 20)
        Me.txtHost.TabIndex = 2
        '
        'txtMailPort
        '
        Me.txtMailPort.Location = New System.Drawing.Point(139, 100)
        Me.txtMailPort.Name = "txtMailPort"
        Me.txtMailPort.Size = New System.Drawing.Size(153, 20)
        Me.txtMailPort.TabIndex = 3
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(139, 205)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.Size = New System.Drawing.Size(153, 20)
        Me.txtPassword.TabIndex = 6
        Me.txtPassword.UseSystemPasswordChar = True
        '
        'txtDefaultSubject
        '
        Me.txtDefaultSubject.Location = New System.Drawing.Point(139, 275)
        Me.txtDefaultSubject.Name = "txtDefaultSubject"
        Me.txtDefaultSubject.Size = New System.Drawing.Size(153, 20)
        Me.txtDefaultSubject.TabIndex = 8
        '
        'lblSubject
        '
        Me.lblSubject.AutoSize = True
        Me.lblSubject.Location = New System.Drawing.Point(32, 275)
        Me.lblSubject.Name = "lblSubject"
        Me.lblSubject.Size = New System.Drawing.Size(83, 13)
        Me.lblSubject.TabIndex = 10
        Me.lblSubject.Text = "Default Subject:"
        '
        'lblSecurity
        '
        Me.lblSecurity.AutoSize = True
        Me.lblSecurity.Location = New System.Drawing.Point(32, 135)
        Me.lblSecurity.Name = "lblSecurity"
        Me.lblSecurity.Size = New System.Drawing.Size(48, 13)
        Me.lblSecurity.TabIndex = 11
        Me.lblSecurity.Text = "Security:"
        '
        'lblReceipient
        '
        Me.lblReceipient.AutoSize = True
        Me.lblReceipient.Location = New System.Drawing.Point(32, 310)
        Me.lblReceipient.Name = "lblReceipient"
        Me.lblReceipient.Size = New System.Drawing.Size(61, 13)
        Me.lblReceipient.TabIndex = 13
        Me.lblReceipient.Text = "Receipient:"
        '
        'txtReceipient
        '
        Me.txtReceipient.Location = New System.Drawing.Point(139, 310)
        Me.txtReceipient.Name = "txtReceipient"
        Me.txtReceipient.Size = New System.Drawing.Size(153, 20)
        Me.txtReceipient.TabIndex = 9
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(35, 366)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(75, 23)
        Me.btnOk.TabIndex = 10
        Me.btnOk.Text = "&Ok"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(217, 366)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 11
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'lblUserName
        '
        Me.lblUserName.AutoSize = True
        Me.lblUserName.Location = New System.Drawing.Point(32, 170)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(63, 13)
        Me.lblUserName.TabIndex = 3
        Me.lblUserName.Text = "User Name:"
        '
        'txtUserName
        '
        Me.txtUserName.Location = New System.Drawing.Point(139, 170)
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.Size = New System.Drawing.Size(153, 20)
        Me.txtUserName.TabIndex = 5
        '
        'txtSender
        '
        Me.txtSender.Location = New System.Drawing.Point(139, 240)
        Me.txtSender.Name = "txtSender"
        Me.txtSender.Size = New System.Drawing.Size(153, 20)
        Me.txtSender.TabIndex = 7
        '
        'lblSender
        '
        Me.lblSender.AutoSize = True
        Me.lblSender.Location = New System.Drawing.Point(32, 240)
        Me.lblSender.Name = "lblSender"
        Me.lblSender.Size = New System.Drawing.Size(44, 13)
        Me.lblSender.TabIndex = 16
        Me.lblSender.Text = "Sender:"
        '
        'txtListenPort
        '
        Me.txtListenPort.BackColor = System.Drawing.Color.White
        Me.txtListenPort.Location = New System.Drawing.Point(139, 30)
        Me.txtListenPort.Name = "txtListenPort"
        Me.txtListenPort.Size = New System.Drawing.Size(153, 20)
        Me.txtListenPort.TabIndex = 1
        '
        'lblListenPort
        '
        Me.lblListenPort.AutoSize = True
        Me.lblListenPort.Location = New System.Drawing.Point(32, 30)
        Me.lblListenPort.Name = "lblListenPort"
        Me.lblListenPort.Size = New System.Drawing.Size(60, 13)
        Me.lblListenPort.TabIndex = 18
        Me.lblListenPort.Text = "Listen Port:"
        '
        'frmSetup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.ClientSize = New System.Drawing.Size(339, 419)
        Me.Controls.Add(Me.txtListenPort)
        Me.Controls.Add(Me.lblListenPort)
        Me.Controls.Add(Me.txtSender)
        Me.Controls.Add(Me.lblSender)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.lblReceipient)
        Me.Controls.Add(Me.txtReceipient)
        Me.Controls.Add(Me.lblSecurity)
        Me.Controls.Add(Me.lblSubject)
        Me.Controls.Add(Me.txtDefaultSubject)
        Me.Controls.Add(Me.txtPassword)
        Me.Controls.Add(Me.txtUserName)
        Me.Controls.Add(Me.txtMailPort)
        Me.Controls.Add(Me.txtHost)
        Me.Controls.Add(Me.lblPassword)
        Me.Controls.Add(Me.lblUserName)
        Me.Controls.Add(Me.ChkSSL)
        Me.Controls.Add(Me.lblMailPort)
        Me.Controls.Add(Me.lblHost)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSetup"
        Me.Text = "Setup"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblHost As System.Windows.Forms.Label
    Friend WithEvents lblMailPort As System.Windows.Forms.Label
    Friend WithEvents ChkSSL As System.Windows.Forms.CheckBox
    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents txtHost As System.Windows.Forms.TextBox
    Friend WithEvents txtMailPort As System.Windows.Forms.TextBox
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents txtDefaultSubject As System.Windows.Forms.TextBox
    Friend WithEvents lblSubject As System.Windows.Forms.Label
    Friend WithEvents lblSecurity As System.Windows.Forms.Label
    Friend WithEvents lblReceipient As System.Windows.Forms.Label
    Friend WithEvents txtReceipient As System.Windows.Forms.TextBox
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblUserName As System.Windows.Forms.Label
    Friend WithEvents txtUserName As System.Windows.Forms.TextBox
    Friend WithEvents txtSender As System.Windows.Forms.TextBox
    Friend WithEvents lblSender As System.Windows.Forms.Label
    Friend WithEvents txtListenPort As System.Windows.Forms.TextBox
    Friend WithEvents lblListenPort As System.Windows.Forms.Label
End Class
