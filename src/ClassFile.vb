''' <summary>
''' A program file that gets an inbound firewall program rule: the name shown in the rule and the
''' file's full path.
''' </summary>
Public Class ClassFile
    Public strName As String
    Public strPath As String

    Public Sub New(name As String, path As String)
        strName = name
        strPath = path
    End Sub
End Class
