' Stores the mail-relay settings in GARRETRASend.dat, sends one message over SMTP using those
' settings, and keeps timestamped event and error logs in the same folder. ReadIniFile and
' WriteIniFile fill and dump the shared globals from Variables using one Key:value line per
' setting and a position-shifted password. SendMail reads those same globals, plus gvsSubject and
' gvsBody, which must be set before it is called. The error handlers of the reader, the writer and
' the event logger report through ErrorMessage, which formats the current Err state and passes it
' to LogError.
Imports System
Imports System.IO
Imports System.Net.Mail
Module Utility
    ''' <summary>
    ''' Returns True after loading the file, or after filling in defaults when the file is absent;
    ''' it returns False only through the error handler.
    ''' </summary>
    Public Function ReadIniFile()
        On Error GoTo ErrorMessage

        Dim i, j As Short
        Dim h, sWork As String
        ReadIniFile = False
        Dim decPass As Short
        Dim cPass As String = ""
        ' Assigned here so the handler's FileClose(file_num) has a value even if the failure
        ' happens before the file is opened.
        Dim file_num As Short = FreeFile()

        sWork = gvsLocalPath & "GARRETRASend.dat"
        If Dir(sWork) <> "" Then
            file_num = FreeFile()
            FileOpen(file_num, sWork, OpenMode.Input)

            Do While Not EOF(file_num)
                sWork = LineInput(file_num)
                ' Splits at the first colon only, so a value may itself contain colons; a line
                ' with no colon, such as the CONFIGURATION header, leaves h empty and matches no
                ' case.
                j = InStr(sWork, ":")
                If j > 0 Then
                    h = Microsoft.VisualBasic.Left(sWork, j - 1)
                    sWork = Mid(sWork, j + 1)
                Else
                    h = ""
                    sWork = ""
                End If

                ' Keys must match the labels WriteIniFile writes exactly, including spaces and
                ' case; unknown keys are skipped, and a repeated key keeps its last value.
                Select Case h
                    Case "Listen Port"
                        ' Val takes the leading numeric part, so a malformed port becomes 0
                        ' instead of raising an error.
                        gvlListenPort = Val(sWork)
                    Case "Mail Client"
                        gvsHost = sWork
                    Case "Mail Port"
                        gvlMailport = Val(sWork)
                    Case "SSL"
                        ' Only the exact text True enables SSL; true or any other text turns it
                        ' off.
                        gvtSSL = IIf(sWork <> "True", False, True)
                    Case "User Name"
                        gvsUsername = sWork
                    Case "Password"
                        cPass = sWork
                        sWork = ""
                        ' Undoes WriteIniFile's shift by subtracting each character's 1-based
                        ' position from its code; stored bd becomes a (b minus 1) and b (d minus
                        ' 2).
                        For i = 1 To Len(cPass)
                            decPass = AscW(Mid(cPass, i, 1)) - i
                            sWork = sWork & ChrW(decPass)
                        Next i
                        gvsPassword = sWork
                    Case "From"
                        gvsSender = sWork
                    Case "To"
                        gvsSendAddress = sWork
                    Case "Default Subject"
                        gvsDefaultSubject = sWork
                End Select
            Loop

            FileClose(file_num)
        Else
            'looks like a first run so put in some default stuff
            gvlListenPort = 1450
            ' This branch only sets values in memory and does not create the file.
            gvsHost = "smtp.mail.yahoo.com"
            gvlMailport = 587
            gvtSSL = True
            gvsUsername = "mailer@contoso.example"
            gvsPassword = "CHANGE_ME"
            gvsSendAddress = "recipient@contoso.example"
            gvsSender = "mailer@contoso.example"
            gvsDefaultSubject = "No Subject"
        End If

        Return True

' Reached only on a runtime error; deleting the file makes the next read fall into the default
' branch instead of failing on the same content.
ErrorMessage:
        gvsSubject = "Error Reading GARRETRASend.dat file"
        ErrorMessage("File Error", gvsSubject)
        FileClose(file_num)
        Kill(gvsLocalPath & "GARRETRASend.dat")
        Return False
    End Function
    ''' <summary>
    ''' Rewrites the whole settings file from the globals, and returns True only once every line has
    ''' been printed.
    ''' </summary>
    Public Function WriteIniFile()
        On Error GoTo ErrorMessage

        Dim i, j, nKey As Short
        Dim cKey, cOut, sWork As String
        WriteIniFile = False

        cKey = ""
        ' Adds each character's 1-based position to its code, the inverse of ReadIniFile's
        ' subtraction; a then b is stored as b then d.
        For i = 1 To Len(gvsPassword)
            nKey = AscW(Mid(gvsPassword, i, 1)) + i
            cKey = cKey & ChrW(nKey)
        Next i

        If Dir(gvsLocalPath & "GARRETRASend.dat") <> "" Then
            Kill(gvsLocalPath & "GARRETRASend.dat")
        End If

        'Open File
        j = FreeFile()
        sWork = gvsLocalPath & "GARRETRASend.dat"
        FileOpen(j, sWork, OpenMode.Output)

        ' This line has no colon, so ReadIniFile ignores it.
        cOut = "CONFIGURATION"
        PrintLine(j, cOut)


        cOut = "Listen Port:" & gvlListenPort
        PrintLine(j, cOut)

        cOut = "Mail Client:" & gvsHost
        PrintLine(j, cOut)

        cOut = "Mail Port:" & gvlMailport
        PrintLine(j, cOut)

        cOut = "SSL:"
        If gvtSSL = True Then cOut = cOut & "True"
        If gvtSSL = False Then cOut = cOut & "False"
        PrintLine(j, cOut)

        cOut = "User Name:" & gvsUsername
        PrintLine(j, cOut)

        cOut = "Password:" & cKey
        PrintLine(j, cOut)

        cOut = "From:" & gvsSender
        PrintLine(j, cOut)

        cOut = "To:" & gvsSendAddress
        PrintLine(j, cOut)

        cOut = "Default Subject:" & gvsDefaultSubject
        PrintLine(j, cOut)

        WriteIniFile = True
        FileClose(j)

        Exit Function

' WriteIniFile is still False here, so the caller sees a failure; any partly written file stays on
' disk.
ErrorMessage:
        gvsSubject = "Error Writing GARRETRASend.dat file"
        ErrorMessage("File Error", gvsSubject)
        FileClose(j)
        Return WriteIniFile
    End Function
    ''' <summary>
    ''' Returns True only if Send completes; the message and client are built entirely from the
    ''' globals.
    ''' </summary>
    Public Function SendMail()
        SendMail = False
        Dim basicMessage As New MailMessage(gvsSender, gvsSendAddress, gvsSubject, gvsBody)
        Dim basicSmtpClient As New SmtpClient(gvsHost, gvlMailport)
        Dim basicCredential As New System.Net.NetworkCredential(gvsUsername, gvsPassword)
        basicSmtpClient.EnableSsl = gvtSSL
        ' Default credentials are switched off so that the stored user name and decoded password
        ' are sent to the server.
        basicSmtpClient.UseDefaultCredentials = False
        basicSmtpClient.Credentials = basicCredential

        Try
            basicSmtpClient.Send(basicMessage)
            SendMail = True
            ' A success is logged and shown on the main form's two labels; a failure goes to
            ' LogError with the full exception text and leaves the labels unchanged.
            LogEvent(gvsSubject & ": to " & gvsSendAddress)
            FrmMain.lblLast.Text = "Last sent: " & Now()
            FrmMain.lblLast2.Text = gvsSubject & ": to " & gvsSendAddress
        Catch ex As Exception
            LogError("Error: " & ex.ToString)
        End Try
        ' Because the Try catches every exception, both objects are disposed after either outcome.
        basicMessage.Dispose()
        basicSmtpClient.Dispose()
    End Function

    ''' <summary>
    ''' OpenMode.Output truncates the file, so this writes a new banner and column header; LogEvent
    ''' calls it only when Eventlog.txt does not exist.
    ''' </summary>
    Public Sub CreateLogFile()
        On Error GoTo ErrorMessage

        Dim sWork As String
        Dim intLogFile As Short
        sWork = gvsLocalPath & "Eventlog.txt"

        intLogFile = FreeFile()
        FileOpen(intLogFile, sWork, OpenMode.Output)

        sWork = "             "
        sWork = sWork + "C O N T O S O    L A B S"
        PrintLine(intLogFile, sWork)

        sWork = vbCrLf
        sWork = sWork + "                   100 Main Street"
        PrintLine(intLogFile, sWork)

        sWork = "                   Springfield, ST 00000"
        PrintLine(intLogFile, sWork)

        sWork = "                   (555) 555-0100 - http://contoso.example"
        sWork = sWork + vbCrLf + vbCrLf
        PrintLine(intLogFile, sWork)

        sWork = "GARRETRA Send Mail Event Logfile"
        PrintLine(intLogFile, sWork)

        sWork = "Version: " & gcVersionInfo
        sWork = sWork + vbCrLf
        PrintLine(intLogFile, sWork)

        sWork = "DATE      TIME           MESSAGE DESCRIPTION"
        PrintLine(intLogFile, sWork)

        sWork = "--------------------------------------------------------------------------------"
        PrintLine(intLogFile, sWork)

        FileClose(intLogFile)
        Exit Sub


ErrorMessage:
        sWork = "Error creating logfile"
        ErrorMessage("Log File Error", sWork)
        FileClose(intLogFile)

    End Sub
    ''' <summary>
    ''' Writes the same banner as CreateLogFile, but to Errorlog.txt; its handler only closes the
    ''' file and reports nothing.
    ''' </summary>
    Public Sub CreateErrorLog()
        On Error GoTo ErrorMessage

        Dim sWork As String
        Dim intLogFile As Short
        sWork = gvsLocalPath & "Errorlog.txt"

        intLogFile = FreeFile()
        FileOpen(intLogFile, sWork, OpenMode.Output)

        sWork = "             "
        sWork = sWork + "C O N T O S O    L A B S"
        PrintLine(intLogFile, sWork)

        sWork = vbCrLf
        sWork = sWork + "                   100 Main Street"
        PrintLine(intLogFile, sWork)

        sWork = "                   Springfield, ST 00000"
        PrintLine(intLogFile, sWork)

        sWork = "                   (555) 555-0100 - http://contoso.example"
        sWork = sWork + vbCrLf + vbCrLf
        PrintLine(intLogFile, sWork)

        sWork = "GARRETRA Send Mail Error Logfile"
        PrintLine(intLogFile, sWork)

        sWork = "Version: " & gcVersionInfo
        sWork = sWork + vbCrLf
        PrintLine(intLogFile, sWork)

        sWork = "DATE      TIME           MESSAGE DESCRIPTION"
        PrintLine(intLogFile, sWork)

        sWork = "--------------------------------------------------------------------------------"
        PrintLine(intLogFile, sWork)

        FileClose(intLogFile)
        Exit Sub

ErrorMessage:
        sWork = "Error creating logfile"
        FileClose(intLogFile)
    End Sub

    ''' <summary>
    ''' Appends the current timestamp, padded to 25 characters, followed by the message; an empty
    ''' message writes nothing.
    ''' </summary>
    Public Sub LogEvent(ByVal sLogString As String)
        On Error GoTo ErrorMessage

        Dim lFileSize As Integer
        Dim iChars As Short
        Dim sWork As String
        Dim sEntry As String
        Dim intLogFile As Short

        If Len(sLogString) < 1 Then Exit Sub

        sWork = gvsLocalPath & "Eventlog.txt"

        'Check for large file size and copy

        If Dir(sWork) <> "" Then
            lFileSize = FileLen(sWork)
        End If

        ' (20000 * 1024) / 10 is 2,048,000 bytes; at or above that size, the log is copied to a
        ' name stamped with month, day, year, hour and minute, then deleted.
        If lFileSize >= (20000 * 1024) / 10 Then

            Dim sTemp As String
            sTemp = gvsLocalPath & "Eventlog" & Format(Now, "MMddyy HHmm") & ".txt"
            FileCopy(sWork, sTemp)
            Kill(sWork)
        End If

        If Dir(sWork) = "" Then
            CreateLogFile()
        End If

        sEntry = Now()
        iChars = Len(sEntry)
        ' Pads the timestamp so that messages start at column 26; a 19-character timestamp gets 6
        ' spaces.
        sEntry = sEntry & Space(25 - iChars)
        sEntry = sEntry & sLogString
        intLogFile = FreeFile()
        FileOpen(intLogFile, sWork, OpenMode.Append)

        PrintLine(intLogFile, sEntry)

        FileClose(intLogFile)

        Exit Sub

ErrorMessage:
        sWork = "Error Logging Message"
        ErrorMessage("Log File Error", sWork)
        ' Called without an argument, FileClose closes every open file number, not only this log.
        FileClose()

    End Sub
    ''' <summary>
    ''' Works like LogEvent, but writes to Errorlog.txt, with the same 2,048,000-byte rotation and
    ''' 25-character padding.
    ''' </summary>
    Public Sub LogError(ByVal sLogString As String)

        On Error GoTo ErrorMessage

        Dim lFileSize As Integer
        Dim iChars As Short
        Dim sWork As String
        Dim sEntry As String
        Dim intLogFile As Short

        If Len(sLogString) < 1 Then Exit Sub

        sWork = gvsLocalPath & "Errorlog.txt"

        'Check for large file size and copy

        If Dir(sWork) <> "" Then
            lFileSize = FileLen(sWork)
        End If

        If lFileSize >= (20000 * 1024) / 10 Then

            Dim sTemp As String
            sTemp = gvsLocalPath & "Errorlog" & Format(Now, "MMddyy HHmm") & ".txt"
            FileCopy(sWork, sTemp)
            Kill(sWork)
        End If

        If Dir(sWork) = "" Then
            CreateErrorLog()
        End If

        sEntry = Now()
        iChars = Len(sEntry)
        sEntry = sEntry & Space(25 - iChars)
        sEntry = sEntry & sLogString
        intLogFile = FreeFile()
        FileOpen(intLogFile, sWork, OpenMode.Append)

        PrintLine(intLogFile, sEntry)

        FileClose(intLogFile)

        Exit Sub

ErrorMessage:
        ' This handler does not call ErrorMessage, since that logs through here and would fail again.
        sWork = "Error logging error"
        FileClose(intLogFile)

    End Sub
    ''' <summary>
    ''' Reads Err, so the line carries a real error number and description only when called from
    ''' inside an On Error handler.
    ''' </summary>
    Public Sub ErrorMessage(ByRef sLocation As String, ByRef sMessage As String)

        Dim sError As String

        sError = sLocation & ": Error # " & Str(Err.Number) & " - " & Err.Description
        sError = sError & " - " & sMessage
        LogError(sError)
    End Sub
End Module
