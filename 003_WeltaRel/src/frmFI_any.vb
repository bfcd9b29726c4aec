Imports System.IO

''' <summary>
''' The details of one media file: ReadFile lists the file's name, folder, size, times, format,
''' length, bit rate and channels for myPath.
''' </summary>
Public Class frmFI_any

    Public myPath As String = ""

    Protected Sub AddInfo(ByVal sItem As String, ByVal sValue As String)
        lvInfo.Items.Add(New ListViewItem(New String() {sItem, sValue}))
    End Sub

    Public Overridable Sub ReadFile()
        lvInfo.Items.Clear()
        Dim fi As New FileInfo(myPath)
        Me.Text = fi.Name
        AddInfo("File name", fi.Name)
        AddInfo("Folder", fi.DirectoryName)
        If Not fi.Exists Then
            AddInfo("Status", "File not found")
            Return
        End If
        AddInfo("Size", GetFileSize(fi.Length))
        AddInfo("Created", fi.CreationTime.ToString)
        AddInfo("Modified", fi.LastWriteTime.ToString)
        Dim tag As New ID3Tag(myPath)
        Dim iSeconds As Long = tag.GetDuration
        AddInfo("Format", tag.GetFormat)
        AddInfo("Length", (iSeconds \ 60) & ":" & (iSeconds Mod 60).ToString("00"))
        AddInfo("Bit rate", tag.Items("id3v2BitRate") & " kbps")
        AddInfo("Channels", tag.Items("id3v2Channels"))
    End Sub

    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
End Class
