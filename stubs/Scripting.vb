' 置き換え: Windows Script Runtime (Scripting.FileSystemObject, TextStream) の代わりです。ファイルを本当に書きます。
Namespace Scripting

    Public Class FileSystemObject

        Public Function CreateTextFile(ByVal FileName As String, Optional ByVal Overwrite As Boolean = True, Optional ByVal Unicode As Boolean = False) As TextStream
            ' Overwrite が False なら、あるファイルは作らない
            Dim mode As IO.FileMode = If(Overwrite, IO.FileMode.Create, IO.FileMode.CreateNew)
            Dim enc As Text.Encoding = If(Unicode, Text.Encoding.Unicode, Text.Encoding.Default)
            Return New TextStream(New IO.StreamWriter(New IO.FileStream(FileName, mode), enc))
        End Function

    End Class

    ''' <summary>
    ''' Only WriteLine and Close exist in this stub; the real TextStream also has Write,
    ''' WriteBlankLines and reading methods.
    ''' </summary>
    Public Class TextStream

        Private writer As IO.StreamWriter

        Friend Sub New(ByVal writer As IO.StreamWriter)
            Me.writer = writer
            Me.writer.NewLine = vbCrLf
        End Sub

        Public Sub WriteLine(Optional ByVal Text As String = "")
            writer.WriteLine(Text)
        End Sub

        Public Sub Close()
            writer.Close()
        End Sub

    End Class

End Namespace
