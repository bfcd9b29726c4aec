' Each test hosts a fresh tile on a shown form, finds its inner buttons and label by name, and
' acts on them as a user would. The tests expect clicks on the inner play and stop buttons to come
' out as the tile's ClickPlay and ClickStop events. A file drop on the name label should come out
' as DropEvent unless Locked is set. DisplayActive and DisplayReset should change the play
' button's image.
Imports Infragistics.Win.Misc

''' <summary>
''' The play/stop tile on a shown form, used as a host program uses it.
''' </summary>
Public Class MiniFxMediaObjectTests
    Implements IDisposable

    Private ReadOnly frmHost As New Form
    Private ReadOnly tile As New Global.MiniFxMediaObject.MiniFxMediaObject

    Public Sub New()
        frmHost.Controls.Add(tile)
        frmHost.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        frmHost.Dispose()
    End Sub

    ''' <summary>
    ''' Finds a direct child by its Name and returns Nothing if no such child exists.
    ''' </summary>
    Private Function Part(Of T As Control)(sName As String) As T
        Return CType(tile.Controls(sName), T)
    End Function

    <Fact>
    Public Sub PlayAndStopRaiseTheirEventsWithTheTileAsSender()
        Dim sRaised As String = ""
        AddHandler tile.ClickPlay, Sub(sender, e) sRaised &= If(sender Is tile, "play ", "?")
        AddHandler tile.ClickStop, Sub(sender, e) sRaised &= If(sender Is tile, "stop", "?")

        Part(Of UltraButton)("btnPlay").PerformClick()
        Part(Of UltraButton)("btnStop").PerformClick()

        Assert.Equal("play stop", sRaised)
    End Sub

    <Fact>
    Public Sub AFileDropRaisesDropEventUnlessLocked()
        Dim iDrops As Integer = 0
        AddHandler tile.DropEvent, Sub(sender, e) iDrops += 1
        Dim data As New DataObject(DataFormats.FileDrop, New String() {"/tmp/a.wav"})
        Dim drop As New DragEventArgs(data, 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy)
        Dim lblName As LinkLabel = Part(Of LinkLabel)("lblName")
        ' OnDragDrop is protected, so reflection calls it on the label as a real drop would.
        Dim onDragDrop = GetType(Control).GetMethod("OnDragDrop", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)

        onDragDrop.Invoke(lblName, New Object() {drop})
        tile.Locked = True
        onDragDrop.Invoke(lblName, New Object() {drop})

        Assert.Equal(1, iDrops)
    End Sub

    <Fact>
    Public Sub DisplayActiveShowsTheHotPlayImageAndDisplayResetTheNormalOne()
        Dim btnPlay As UltraButton = Part(Of UltraButton)("btnPlay")
        Dim hot As New Bitmap(32, 32)
        hot.SetPixel(0, 0, Color.Red)
        ' Replacing image 3 in the play button's list shows which image DisplayActive picks.
        btnPlay.ImageList.Images(3) = hot

        tile.DisplayActive()
        Assert.Equal(Color.Red.ToArgb(), CType(btnPlay.Image, Bitmap).GetPixel(0, 0).ToArgb())
        tile.DisplayReset()
        ' The corner pixel of the normal image is expected to be fully transparent (ARGB 0).
        Assert.Equal(0, CType(btnPlay.Image, Bitmap).GetPixel(0, 0).ToArgb())
    End Sub
End Class
