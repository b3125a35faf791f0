' Stand-in for the SWF-to-video COM library, which renders Flash and runs on Windows only.
' RunAndWait reads the movie's frame rate and writes an uncompressed AVI of blank frames
' for ConversionTimeOut milliseconds; it renders nothing and grants or refuses no licence.
Imports System.IO
Imports System.IO.Compression
Imports System.Text

Public Class SWFToVideo
    Public RegistrationName, RegistrationKey, InputSWFFileName, OutputVideoFileName As String
    Public ConversionTimeOut, OutputWidth, OutputHeight As Integer

    Public Sub RunAndWait()
        Dim d = File.ReadAllBytes(InputSWFFileName), o = 8
        Select Case Encoding.ASCII.GetString(d, 0, Math.Min(3, d.Length))
            Case "CWS"
                ' zlib after the 8-byte header: skip the 2-byte zlib header
                d = New BinaryReader(New DeflateStream(New MemoryStream(d, 10, d.Length - 10), CompressionMode.Decompress)).ReadBytes(19)
                o = 0
            Case Is <> "FWS"
                Throw New InvalidDataException(InputSWFFileName & " is not a SWF movie.")
        End Select
        ' The 8.8 frame rate follows the stage RECT: 5 bits Nbits, 4 x Nbits bits, padded to a byte
        Dim i = o + (12 + 4 * (d(o) >> 3)) \ 8
        Dim rate = d(i) + 256 * d(i + 1), fps = rate / 256
        Dim frames = CInt(Fix(fps * ConversionTimeOut / 1000))
        Dim size = ((OutputWidth * 3 + 3) And Not 3) * OutputHeight, movi = 4 + frames * (8 + size)
        Using w As New BinaryWriter(File.Create(OutputVideoFileName))
            Put(w, "RIFF", 212 + movi, "AVI ", "LIST", 192, "hdrl",
                "avih", 56, CInt(1000000 / fps), CInt(size * fps), 0, 0, frames, 0, 1, size, OutputWidth, OutputHeight, 0, 0, 0, 0,
                "LIST", 116, "strl",
                "strh", 56, "vids", "DIB ", 0, 0, 0, 256, rate, 0, frames, size, -1, size, 0, CShort(OutputWidth), CShort(OutputHeight),
                "strf", 40, 40, OutputWidth, OutputHeight, 1S, 24S, 0, size, 0, 0, 0, 0,
                "LIST", movi, "movi")
            Dim blank(size - 1) As Byte
            For f = 1 To frames
                Put(w, "00db", size)
                w.Write(blank)
            Next
        End Using
    End Sub

    Private Shared Sub Put(w As BinaryWriter, ParamArray values() As Object)
        For Each v In values
            If TypeOf v Is String Then w.Write(CStr(v).ToCharArray()) Else w.Write(v)
        Next
    End Sub
End Class

Public Class SWFToVideoClass
    Inherits SWFToVideo
End Class
