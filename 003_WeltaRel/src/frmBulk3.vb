' Shows the progress and results of bulk track operations in a read-only grid with Status, Title,
' Source and Target columns, built when the form loads. The public bBusy flag and Finished method
' let the running operation lock the form, then switch it to its finished layout.
Imports TenTec.Windows.iGridLib

Partial Public Class frmBulk3

    ''' <summary>
    ''' While True, FormClosing cancels any close reported as UserClosing; closes with other reasons
    ''' still go through.
    ''' </summary>
    Public bBusy As Boolean = False

    Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Reveals the grid and bottom panel and hides the top progress panels.
    ''' </summary>
    Public Sub Finished()
        DoShowDetails()
        Me.pnlBottom1.Visible = True
        Me.pnlTop2.Visible = False
    End Sub
    Private Sub DoShowDetails()
        Me.pnlTop3.Visible = False
        Me.iGridTracks.Show()
    End Sub
    Private Sub frmBulk3_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then
            If Me.bBusy = True Then e.Cancel = True
        End If
    End Sub
    Private Sub frmBulk3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PrepareGrid()
    End Sub
    Private Sub PrepareGrid()
        With iGridTracks
            ' add default rows/cols
            .Cols.AddRange(2)
            .Rows.AddRange(2)
            ' The height is measured while placeholder rows and columns exist, and DefaultRow
            ' keeps it after they are cleared.
            .DefaultRow.Height = .GetPreferredRowHeight(True, True)
            ' reset
            .Rows.Clear()
            .Cols.Clear()
        End With
        ' Batches the column additions into one layout pass.
        Me.iGridTracks.SuspendLayout()
        Dim colST As iGCol
        colST = Me.iGridTracks.Cols.Add()
        ' The key lets cells be addressed by column name instead of index.
        colST.Key = "Status"
        colST.Text = "Status"
        colST.Width = 80
        Dim colTI As iGCol
        colTI = Me.iGridTracks.Cols.Add()
        colTI.Key = "Title"
        colTI.Text = "Title"
        colTI.Width = 200
        Dim colSO As iGCol
        colSO = Me.iGridTracks.Cols.Add()
        colSO.Key = "Source"
        colSO.Text = "Source"
        colSO.Width = 200
        Dim colTA As iGCol
        colTA = Me.iGridTracks.Cols.Add()
        colTA.Key = "Target"
        colTA.Text = "Target"
        colTA.Width = 200

        With Me.iGridTracks
            ' RowMode with ReadOnly selects whole rows and prevents editing.
            .ReadOnly = True
            .RowMode = True
        End With
        iGridTracks.ResumeLayout()
    End Sub
    Private Sub cmdDetails_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdDetails.Click
        DoShowDetails()
    End Sub
    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub


End Class
