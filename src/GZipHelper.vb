' Wraps GZipStream to convert files between plain and gzip form, and to read a gzip file straight
' into an Image or a UTF-8 string. Compress and Decompress stream through a 16 KB buffer, so file
' size does not set their memory use. The two read helpers instead hold the whole decompressed
' content in memory.
Imports System.IO
Imports System.IO.Compression

Public NotInheritable Class GZipHelper

    Private Const BUFFERSIZE As Integer = 16384

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Reads the source in chunks of up to BUFFERSIZE bytes and writes each one through the
    ''' compressor. The GZipStream is disposed before the destination FileStream, so its final
    ''' output reaches the file before that file closes.
    ''' </summary>
    Public Shared Sub Compress(sourcefile As String, destinfile As String)
        Dim buffer As Byte() = New Byte(BUFFERSIZE - 1) {}
        Using sf As New FileStream(sourcefile, FileMode.Open, FileAccess.Read)
            Using df As New FileStream(destinfile, FileMode.Create, FileAccess.Write)
                Using gz As New GZipStream(df, CompressionMode.Compress)
                    While True
                        ' Read may return fewer bytes than asked, so only count bytes are passed
                        ' on, and a count of 0 marks the end of the source.
                        Dim count As Integer = sf.Read(buffer, 0, BUFFERSIZE)
                        If count <= 0 Then Exit While
                        gz.Write(buffer, 0, count)
                    End While
                End Using
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Mirrors Compress, except that the GZipStream wraps the source; FileMode.Create replaces any
    ''' existing destination file.
    ''' </summary>
    Public Shared Sub Decompress(sourcefile As String, destinfile As String)
        Dim buffer As Byte() = New Byte(BUFFERSIZE - 1) {}
        Using sf As New FileStream(sourcefile, FileMode.Open, FileAccess.Read)
            Using df As New FileStream(destinfile, FileMode.Create, FileAccess.Write)
                Using gz As New GZipStream(sf, CompressionMode.Decompress)
                    While True
                        Dim count As Integer = gz.Read(buffer, 0, BUFFERSIZE)
                        If count <= 0 Then Exit While
                        df.Write(buffer, 0, count)
                    End While
                End Using
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' GZipStream cannot seek, so the data is decompressed fully into memory before decoding.
    ''' </summary>
    Public Shared Function DecompressImage(sourcefile As String) As Image
        Using fs As New FileStream(sourcefile, FileMode.Open, FileAccess.Read)
            Using gz As New GZipStream(fs, CompressionMode.Decompress)
                ' An image reads its stream for as long as it lives, so it gets a seekable copy that
                ' stays open.
                Dim ms As New MemoryStream()
                gz.CopyTo(ms)
                ms.Position = 0
                Return Image.FromStream(ms)
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Decodes the whole decompressed payload as UTF-8 into one string.
    ''' </summary>
    Public Shared Function DecompressString(sourcefile As String) As String
        Using fs As New FileStream(sourcefile, FileMode.Open, FileAccess.Read)
            Using gz As New GZipStream(fs, CompressionMode.Decompress)
                Using sr As New StreamReader(gz, System.Text.Encoding.UTF8)
                    Return sr.ReadToEnd()
                End Using
            End Using
        End Using
    End Function

End Class
