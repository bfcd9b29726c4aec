Imports TagLib

''' <summary>
''' The details of an MP3 file: the file details of frmFI_any, then its ID3v2, ID3v1 and APE tags.
''' Each tag can be removed from the file; the options "Prompt to remove ... tags" ask first.
''' </summary>
Public Class frmFI_mp3
    Inherits frmFI_any

    Public Overrides Sub ReadFile()
        MyBase.ReadFile()
        Dim tag As New ID3Tag(myPath)
        If tag.m_id3v2 Then
            AddInfo("Tag", "id3v" & tag.m_id3v2ver)
            For Each sItem As String In New String() {"Title", "Artist", "Album", "Year", "Genre", "Track", "Comments", "Tempo", "TSSE"}
                AddInfo(sItem, tag.Items("id3v2" & sItem))
            Next
        End If
        If tag.m_id3v1 Then
            AddInfo("Tag", "id3v" & tag.m_id3v1ver)
            For Each sItem As String In New String() {"Title", "Artist", "Album", "Year", "Genre", "Track", "Comments"}
                AddInfo(sItem, tag.Items("id3v1" & sItem))
            Next
        End If
        Dim bApe As Boolean = False
        Try
            bApe = (TagLib.File.Create(myPath).TagTypesOnDisk And TagTypes.Ape) <> 0
        Catch ex As Exception
        End Try
        If bApe Then AddInfo("Tag", "APE")
        If Not (tag.m_id3v1 Or tag.m_id3v2 Or bApe) Then AddInfo("Tag", "None")
        pnlRemove.Visible = True
        cmdRemoveV1.Enabled = tag.m_id3v1
        cmdRemoveV2.Enabled = tag.m_id3v2
        cmdRemoveApe.Enabled = bApe
    End Sub

    ''' <summary>
    ''' Asks when the option sOption is on ("Don't ask me this question again" turns it off), then
    ''' removes the tag from the file and reads the file again.
    ''' </summary>
    Private Sub RemoveTag(ByVal tagType As TagTypes, ByVal sName As String, ByVal sOption As String)
        If CBool(fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Options", sOption, "1")) Then
            Dim fConfirm As New frmConfirm2
            fConfirm.lblInfo.Text = "Delete the " & sName & " tag data?"
            ' The warning speaks of the id3v2 tag's frames.
            fConfirm.lblInfo2.Visible = (tagType = TagTypes.Id3v2)
            fConfirm.ShowDialog(Me)
            If fConfirm.chkHideDialog.Checked Then SaveOption(sOption, False)
            Dim dResult As DialogResult = fConfirm.DialogResult
            fConfirm.Dispose()
            If dResult <> Windows.Forms.DialogResult.OK Then Return
        End If
        Try
            Dim f As TagLib.File = TagLib.File.Create(myPath)
            ' Also the empty tags TagLib gives a file that has none of their kind.
            f.RemoveTags(tagType Or (f.TagTypes And Not f.TagTypesOnDisk))
            f.Save()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Could not remove tag")
        End Try
        ReadFile()
    End Sub

    Private Sub cmdRemoveV1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRemoveV1.Click
        RemoveTag(TagTypes.Id3v1, "id3v1", "id3v1Prompt")
    End Sub

    Private Sub cmdRemoveV2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRemoveV2.Click
        RemoveTag(TagTypes.Id3v2, "id3v2", "id3v2Prompt")
    End Sub

    Private Sub cmdRemoveApe_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRemoveApe.Click
        RemoveTag(TagTypes.Ape, "APE", "apetagPrompt")
    End Sub
End Class
