' Holds the program-wide state: a listening TCP socket, the mail settings that ReadIniFile fills
' and SendMail reads, the current subject and body, and an array of per-client records.
Imports System.Text
Imports System.Net.Sockets

Module Variables

    Public listenSocket As New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)

    Public gvsLocalPath As String
    Public gviClientCount As Short
    Public gvlListenPort As Integer
    Public gvsHost As String
    Public gvsUsername As String
    Public gvsPassword As String
    Public gvsSender As String
    Public gvsDefaultSubject As String
    Public gvsSubject As String
    Public gvsBody As String
    Public gvsSendAddress As String
    Public gvlMailport As Integer
    Public gvtSSL As Boolean
    Public gvtNewPort As Boolean
    Public Clients() As Client
    Public Structure Client
        Public sIPAddress As String
        Public bReceiverBuffer() As Byte
        Public tcpSocket As Socket
        Public iIndex As Integer

        ''' <summary>
        ''' Shared, so one buffer serves every Client value rather than one per record.
        ''' </summary>
        Public Shared srBuff As New StringBuilder
    End Structure


End Module
