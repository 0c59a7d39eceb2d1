' Program-wide constants: the version text shown on the About form and a size limit.
Imports System.Xml.XPath
Imports System.Net.Mail

Module Constants
    Public Const gcVersionInfo As String = "Version 01.00.0000 - 09/30/2014"
    Public Const gcMaxFileSize As Integer = 2000
End Module
