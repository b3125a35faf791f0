Imports System.ComponentModel
Imports System.IO
Imports Xunit

Public Class Module1Test
    <Fact>
    Public Sub MainWritesFiveSecondsOf640By480Video()
        Directory.SetCurrentDirectory(AppDomain.CurrentDomain.BaseDirectory)
        ' Deleting first means a result.avi left by an earlier run cannot pass the assertions.
        File.Delete("result.avi")
        Try
            Module1.Main()
        Catch e As Win32Exception ' Mono on Linux cannot hand a document to its default application
        End Try
        Using r As New BinaryReader(File.OpenRead("result.avi"))
            ' Offset 48 is the avih total-frame count, after 32 header bytes and four avih fields.
            r.BaseStream.Position = 48
            Assert.Equal(60, r.ReadInt32())
            ' Offsets 64 and 68 hold the avih frame width and height.
            r.BaseStream.Position = 64
            Assert.Equal({640, 480}, {r.ReadInt32(), r.ReadInt32()})
        End Using
    End Sub
End Class
