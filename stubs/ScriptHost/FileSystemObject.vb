' STAND-IN for the Windows Script Host "Scripting.FileSystemObject" COM object (no COM under Mono).
' CreateObject("Scripting.FileSystemObject") finds this class by its ProgId; OpenTextFile gives a
' TextStream that writes to a real file (mode 8 appends, any other mode overwrites).
<ProgId("Scripting.FileSystemObject")>
Public Class FileSystemObject
    Public Function OpenTextFile(ByVal FileName As String, Optional ByVal IOMode As Integer = 1, Optional ByVal Create As Boolean = False) As TextStream
        FileName = FileName.Replace("\"c, IO.Path.DirectorySeparatorChar)
        If Not Create AndAlso Not IO.File.Exists(FileName) Then Throw New IO.FileNotFoundException("File not found", FileName)
        Return New TextStream(New IO.StreamWriter(FileName, IOMode = 8))
    End Function
End Class

Public Class TextStream
    Private ReadOnly Writer As IO.StreamWriter

    Friend Sub New(ByVal Writer As IO.StreamWriter)
        Me.Writer = Writer
    End Sub

    Public Sub WriteLine(Optional ByVal Text As String = "")
        Writer.Write(Text & vbCrLf)
    End Sub

    Public Sub Close()
        Writer.Close()
    End Sub
End Class
