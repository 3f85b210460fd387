' Lists each .gz file in the application folder by its base name and shows the selected one,
' decompressed, as the background of the right split panel. The list holds only names, so showing
' an item rebuilds its path from StartupPath and EXTENSION.
Imports System.IO

Public Class frmMain 

    Private Const EXTENSION As String = ".gz"

    Private ReadOnly ImagePanel As Control
    Private ReadOnly StartupPath As String

#Region "Constructor"

    Public Sub New()
        InitializeComponent()

        ImagePanel = SplitContainer1.Panel2

        StartupPath = Application.StartupPath
        ' The trailing separator lets plain string concatenation in the selection handler form a
        ' full path, for example "app" becoming "app\".
        If Not StartupPath.EndsWith(Path.DirectorySeparatorChar) Then
            StartupPath += Path.DirectorySeparatorChar
        End If

        FileListRefresh()
    End Sub

#End Region

    Private Sub lstFile_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstFile.SelectedIndexChanged

        ' The old image is disposed before replacement to free its resources, and is cleared so
        ' that an empty selection leaves the panel blank.
        If ImagePanel.BackgroundImage IsNot Nothing Then
            ImagePanel.BackgroundImage.Dispose()
            ImagePanel.BackgroundImage = Nothing
        End If

        If lstFile.SelectedIndex >= 0 Then
            ImagePanel.BackgroundImage = GZipHelper.DecompressImage(StartupPath + lstFile.SelectedItem.ToString + EXTENSION)
        End If

    End Sub

    Private Sub FileListRefresh()
        Dim files As String() = Directory.GetFiles(StartupPath, "*" & EXTENSION)

        If files Is Nothing OrElse files.Length <= 0 Then
            lstFile.DataSource = Nothing
        Else
            For I As Integer = 0 To files.Length - 1
                ' Only the last extension is stripped, so "photo.png.gz" is listed as "photo.png",
                ' which the selection handler turns back into the full name.
                files(I) = Path.GetFileNameWithoutExtension(files(I))
            Next
            lstFile.DataSource = files
        End If
    End Sub

    <STAThread()> _
    Public Shared Sub Main()
        Application.EnableVisualStyles()
        Application.Run(New frmMain())
    End Sub

End Class
