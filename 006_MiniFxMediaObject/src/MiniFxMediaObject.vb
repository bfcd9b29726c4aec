' A user control for one sound slot: it shows a name label with play and stop buttons, holds an
' id, sound number and paths set by its host, and passes button clicks, name-link clicks and file
' drops to the host as events whose sender is the control itself. The host drives its appearance
' through DisplayName, ProgressUpdate, DisplayActive and DisplayReset. While Locked is true, the
' name label gives no Copy effect, no highlight and no DropEvent.
Imports System.ComponentModel

Public Class MiniFxMediaObject
    Dim mObjId As Int32
    Dim mSoundNumber As Int32 = 0
    Dim mFullPath As String
    Dim mSafePath As String
    Dim mDisplayName As String
    Dim bLocked As Boolean

    ' events for interacting with the main form
    Event ClickPlay(ByVal sender As Object, ByVal e As System.EventArgs)
    Event ClickStop(ByVal sender As Object, ByVal e As System.EventArgs)
    Event ClickEdit(ByVal sender As Object, ByVal e As System.EventArgs)
    Event DropEvent(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)

    Public Property objID() As Int32
        Get
            Return mObjId
        End Get
        Set(ByVal value As Int32)
            mObjId = value
        End Set
    End Property

    Public Property DisplayName() As String
        Get
            ' The getter reads the label, not mDisplayName, so it returns whatever text the label
            ' currently shows.
            Return (lblName.Text)
        End Get
        Set(ByVal value As String)
            mDisplayName = value
            lblName.Text = mDisplayName
            ' Setting a new name also clears the time text left over from the previous sound.
            lblTime.Text = ""
        End Set
    End Property

    Public Property ProgressUpdate As String
        Get
            ' The getter gives the string "0" through implicit conversion; a value that is set
            ' goes only to lblTime.
            Return (0)
        End Get
        Set(value As String)
            lblTime.Text = value
        End Set
    End Property

    Public Property Sound() As Int32
        Get
            Return mSoundNumber
        End Get

        Set(ByVal value As Int32)
            mSoundNumber = value
        End Set
    End Property

    Public Property FullPath() As String
        Get
            Return mFullPath
        End Get
        Set(ByVal value As String)
            mFullPath = value
        End Set
    End Property

    Public Property SafePath() As String
        Get
            Return mSafePath
        End Get
        Set(ByVal value As String)
            mSafePath = value
        End Set
    End Property

    Public Property Locked As Boolean
        Get
            Return bLocked
        End Get
        Set(ByVal value As Boolean)
            bLocked = value
        End Set
    End Property

    Public Sub DisplayActive()
        DoSetGraphicsPlay(False)
    End Sub

    Public Sub DisplayReset()
        lblTime.Text = ""
        DoSetGraphicsPlay(True)
    End Sub

    ''' <summary>
    ''' True shows image index 2 and False shows index 3, so ImageListPlay needs at least four
    ''' images; DisplayActive passes False and DisplayReset passes True.
    ''' </summary>
    Private Sub DoSetGraphicsPlay(ByVal bPressed As Boolean)
        If (bPressed) Then
            btnPlay.Appearance.Image = ImageListPlay.Images.Item(2)
        Else
            btnPlay.Appearance.Image = ImageListPlay.Images.Item(3)
        End If
    End Sub


    Private Sub btnPlay_Click(sender As Object, e As EventArgs) Handles btnPlay.Click
        ' The control, not the button, is the sender, so a host with many slots can tell which
        ' slot was clicked.
        RaiseEvent ClickPlay(Me, e)
    End Sub

    Private Sub btnStop_Click(sender As Object, e As EventArgs) Handles btnStop.Click
        RaiseEvent ClickStop(Me, e)
    End Sub

    Private Sub lblName_DragDrop(sender As Object, e As DragEventArgs) Handles lblName.DragDrop
        ' Clears the DragOver highlight whether or not the drop is then passed on.
        lblName.BackColor = Me.BackColor

        If (Not bLocked) Then
            RaiseEvent DropEvent(Me, e)
        End If
    End Sub

    Private Sub lblName_DragEnter(sender As Object, e As DragEventArgs) Handles lblName.DragEnter
        If (Not bLocked) Then
            ' Only file-drop data gets the Copy effect; any other data leaves the effect
            ' unchanged.
            If e.Data.GetDataPresent(DataFormats.FileDrop) Then
                e.Effect = DragDropEffects.Copy
            End If
        End If
    End Sub

    Private Sub lblName_DragLeave(sender As Object, e As EventArgs) Handles lblName.DragLeave
        lblName.BackColor = Me.BackColor
    End Sub

    Private Sub lblName_DragOver(sender As Object, e As DragEventArgs) Handles lblName.DragOver
        If (Not bLocked) Then
            ' This highlight stays until DragLeave or DragDrop restores the control's own back
            ' colour.
            lblName.BackColor = System.Drawing.Color.DarkGray
        End If
    End Sub

    Private Sub lblName_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lblName.LinkClicked
        RaiseEvent ClickEdit(Me, e)
    End Sub

    Private Sub MiniFxMediaObject_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub

    Private Sub MiniFxMediaObject_RightToLeftChanged(sender As Object, e As EventArgs) Handles Me.RightToLeftChanged
        ' Swaps fixed pixel positions so the buttons sit on the right and the name label on the
        ' left in right-to-left mode, and back again otherwise.
        If (Me.RightToLeft = Windows.Forms.RightToLeft.Yes) Then
            btnPlay.Left = 164
            btnStop.Left = 222
            lblName.Left = 3
        Else
            btnPlay.Left = 3
            btnStop.Left = 60
            lblName.Left = 122
        End If
    End Sub


End Class
