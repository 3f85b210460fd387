''' <summary>
''' Checks the gzip helper and the main form against real files. The window test writes gzipped PNGs
''' of known sizes next to the executable and expects the form to list them without the .gz suffix.
''' It also expects selecting an entry to show that image, and a deleted file to make selection
''' throw. After cleanup, a fresh form must list nothing. The other tests round-trip random bytes
''' through Compress and Decompress, and expect DecompressString to drop a UTF-8 byte order mark.
''' </summary>
Public Class GZipTests

    ''' <summary>
    ''' Disposing the GZipStream writes the gzip trailer and closes the FileStream it wraps, so the
    ''' file is complete on return.
    ''' </summary>
    Private Shared Sub WriteGZip(file As String, data As Byte())
        Using gz As New GZipStream(New FileStream(file, FileMode.Create), CompressionMode.Compress)
            gz.Write(data, 0, data.Length)
        End Using
    End Sub

    ''' <summary>
    ''' Only the image size is checked later, so the blank pixels do not matter.
    ''' </summary>
    Private Shared Function PngBytes(size As Size) As Byte()
        Using bmp As New Bitmap(size.Width, size.Height), ms As New MemoryStream()
            bmp.Save(ms, Imaging.ImageFormat.Png)
            Return ms.ToArray()
        End Using
    End Function

    <Fact>
    Public Sub WindowListsGZippedImagesAndShowsTheSelectedOne()
        Dim sizes As New Dictionary(Of String, Size) From {{"wide.png", New Size(40, 20)}, {"tall.png", New Size(10, 30)}}
        Dim gzFile = Function(name As String) Path.Combine(Application.StartupPath, name & ".gz")
        For Each name As String In sizes.Keys
            WriteGZip(gzFile(name), PngBytes(sizes(name)))
        Next
        Try
            Using form As New frmMain()
                form.Show()
                Dim split = DirectCast(form.Controls(0), SplitContainer)
                Dim list = DirectCast(split.Panel1.Controls(0), ListBox)
                ' Sorting first keeps the check independent of the order the form lists files in.
                Assert.Equal({"tall.png", "wide.png"}, list.Items.Cast(Of String)().OrderBy(Function(n) n))
                ' Selects index 1 and then 0, and each must show its own size; for example
                ' tall.png gives 10 by 30.
                For i As Integer = 1 To 0 Step -1
                    list.SelectedIndex = i
                    Assert.Equal(sizes(list.SelectedItem.ToString()), split.Panel2.BackgroundImage.Size)
                Next
                ' The entry stays listed after its file is gone, so reselecting it must raise
                ' FileNotFoundException.
                File.Delete(gzFile(list.Items(1).ToString()))
                Assert.Throws(Of FileNotFoundException)(Sub() list.SelectedIndex = 1)
                Using bmp As New Bitmap(50, 50)
                    ' Panel2 must still draw without throwing after the failed load.
                    split.Panel2.DrawToBitmap(bmp, New Rectangle(0, 0, 50, 50))
                End Using
            End Using
        Finally
            ' Runs even when an assertion fails, so the gz files never reach the next form.
            For Each name As String In sizes.Keys
                File.Delete(gzFile(name))
            Next
        End Try

        Using form As New frmMain()
            form.Show()
            Dim split = DirectCast(form.Controls(0), SplitContainer)
            Assert.Empty(DirectCast(split.Panel1.Controls(0), ListBox).Items)
            Assert.Null(split.Panel2.BackgroundImage)
        End Using
    End Sub

    <Fact>
    Public Sub CompressThenDecompressGivesTheSameBytesPastTheBuffer()
        Dim folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(folder)
        Try
            Dim data As Byte() = New Byte(39999) {}
            ' Seed 1 gives the same 40,000 bytes on every run.
            Call New Random(1).NextBytes(data)
            File.WriteAllBytes(Path.Combine(folder, "plain"), data)
            GZipHelper.Compress(Path.Combine(folder, "plain"), Path.Combine(folder, "packed.gz"))
            GZipHelper.Decompress(Path.Combine(folder, "packed.gz"), Path.Combine(folder, "back"))
            Assert.Equal(data, File.ReadAllBytes(Path.Combine(folder, "back")))
        Finally
            Directory.Delete(folder, True)
        End Try
    End Sub

    <Fact>
    Public Sub DecompressStringSkipsTheByteOrderMark()
        Dim source As String = Path.GetTempFileName()
        Try
            Dim expected As String = "Grüße, 你好"
            ' The preamble is the UTF-8 byte order mark, written before text with multi-byte
            ' characters.
            WriteGZip(source, New Text.UTF8Encoding(True).GetPreamble().Concat(Text.Encoding.UTF8.GetBytes(expected)).ToArray())
            Assert.Equal(expected, GZipHelper.DecompressString(source))
        Finally
            File.Delete(source)
        End Try
    End Sub

End Class
