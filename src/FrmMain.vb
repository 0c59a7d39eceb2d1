Imports System
Imports System.Net
Imports System.Net.Sockets
Imports System.IO
Imports System.Timers
Imports System.Threading
Imports System.Security.Cryptography

Public Class FrmMain
    Public Sub New()
        InitializeComponent()
    End Sub

    'On form load, initialize winsock objects, define IP endpoints and start listening.
    Private Sub FrmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error GoTo ErrorHandler
        'Build the path to the program data on the local machine.

        gvsLocalPath = My.Application.Info.DirectoryPath
        Dim x As Integer
        x = Len(gvsLocalPath)
        gvsLocalPath = gvsLocalPath & IIf(Mid(My.Application.Info.DirectoryPath, x, 1) = "\", "", "\")
        mnuMenu.BackColor = Me.BackColor

        'Set up the variables to listen on the port defined the the ini file.
        ReadIniFile()
        Dim tLocalAddress As IPAddress = IPAddress.Any 'Listen on all interfaces for client.
        Dim tLocalEP As New IPEndPoint(tLocalAddress, gvlListenPort)

        'Bind to the local host IP address and start listening.
        listenSocket.Bind(tLocalEP)
        listenSocket.Listen(50)
        listenSocket.BeginAccept(New AsyncCallback(AddressOf OnAccept), Nothing)
        lblListen.Text = "Listen for messages on port: " & gvlListenPort
        ReDim Clients(0)
        Exit Sub
ErrorHandler:
        ErrorMessage("Form Load Error", "Form Main")
    End Sub


    Private Sub OnAccept(ByVal ar As IAsyncResult)
        On Error GoTo ErrorHandler
        'Define the ending point for the remote socket.
        ReDim Preserve Clients(gviClientCount)
        Clients(gviClientCount).tcpSocket = listenSocket.EndAccept(ar)
        'enter the IP of the connected client here so that we can print the IP of the client on the connect-event, etc
        Clients(gviClientCount).sIPAddress = Clients(gviClientCount).tcpSocket.RemoteEndPoint.ToString
        Clients(gviClientCount).iIndex = gviClientCount
        Clients(gviClientCount).bReceiverBuffer = New Byte(16383) {}

        'the "buffer reference" of the tcpSocket identifies the client to disconnect/send/... etc so don't change it
        Clients(gviClientCount).tcpSocket.BeginReceive(Clients(gviClientCount).bReceiverBuffer, 0, 16383, SocketFlags.None, _
                                                       New AsyncCallback(AddressOf OnReceive), Clients(gviClientCount))

        gviClientCount += 1
        listenSocket.BeginAccept(New AsyncCallback(AddressOf OnAccept), Nothing)
        Exit Sub
ErrorHandler:
        ErrorMessage("Error Accepting Client", "Socket Error")
    End Sub


    Private Sub OnReceive(ByVal ar As IAsyncResult)
        On Error GoTo ErrorHandler
        Dim tClient As Client = ar.AsyncState
        Dim iBytes As Integer = tClient.tcpSocket.EndReceive(ar)
        'The client closed its end: close ours and read no more.
        If iBytes = 0 Then
            tClient.tcpSocket.Close()
            Exit Sub
        End If
        Dim sData As String = System.Text.Encoding.UTF8.GetString(tClient.bReceiverBuffer, 0, iBytes)
        'Hand the text to the form's own thread: a timer started from a socket thread never ticks.
        Me.BeginInvoke(New Action(Of String)(AddressOf Client.srBuff.Append), sData)
        Me.BeginInvoke(New MethodInvoker(AddressOf tmrDecode.Start))
        tClient.tcpSocket.BeginReceive(tClient.bReceiverBuffer, 0, 16383, SocketFlags.None, _
                                       New AsyncCallback(AddressOf OnReceive), tClient)
        Exit Sub
ErrorHandler:
        ErrorMessage("Error Receiving Data", "Socket Error")
    End Sub


    Private Sub tmrDecode_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrDecode.Tick
        On Error GoTo ErrorHandler
        Dim i As Integer
        Dim iPos As Integer
        Dim iEnd As Integer
        Dim sTest As String

        For i = 0 To gviClientCount - 1
            If Client.srBuff.Length > 1 Then
                sTest = Client.srBuff.ToString
                iPos = InStr(1, sTest, "`")
                If iPos > 1 Then
                    iEnd = iPos
                    Client.srBuff.Remove(0, iEnd)
                    'The message might contain a subject line.
                    iPos = InStr(1, Mid(sTest, 1, iEnd), ":")
                    If iPos > 0 Then
                        gvsSubject = Mid(sTest, 1, iPos - 1)
                        gvsBody = Mid(sTest, iPos + 1, iEnd - iPos - 1)
                    Else
                        gvsSubject = gvsDefaultSubject
                        gvsBody = Mid(sTest, 1, iEnd - 1)
                    End If
                    SendMail()
                End If
            End If
        Next

        tmrDecode.Stop()
        Exit Sub
ErrorHandler:
        ErrorMessage("Error Decoding Data", "Timer Error")
    End Sub


    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        Me.Close()
    End Sub


    Private Sub mnuSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSetup.Click
        On Error GoTo ErrorHandler
        frmSetup.ShowDialog()
        frmSetup.Dispose()
        ' If we have changed the listen port, bind and listen on the new port
        If gvtNewPort Then
            Dim tLocalAddress As IPAddress = IPAddress.Any 'Listen on all interfaces for client.
            Dim tLocalEP As New IPEndPoint(tLocalAddress, gvlListenPort)
            'Close the old listener, then bind a new one to the local host IP address and start listening.
            listenSocket.Close()
            listenSocket = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
            listenSocket.Bind(tLocalEP)
            listenSocket.Listen(50)
            listenSocket.BeginAccept(New AsyncCallback(AddressOf OnAccept), Nothing)
            gvtNewPort = False
        End If
        Exit Sub
ErrorHandler:
        ErrorMessage("Error Changing Listen Port", "Setup Error")
    End Sub


    Private Sub mnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
        frmAbout.ShowDialog()
        frmAbout.Dispose()
    End Sub
End Class
