''' <summary>
''' Thrown when a car file name can not be read; filename is the file that caused it.
''' </summary>
Public Class filenameError
    Inherits Exception

    Public ReadOnly filename As String

    Public Sub New(ByVal filename As String, ByVal message As String)
        MyBase.New(message)
        Me.filename = filename
    End Sub
End Class
