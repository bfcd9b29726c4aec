' Adds hyperlink behaviour to an iGrid once Attach has been called. Link cells are decided by the
' CellIsLink event rather than stored anywhere: the owner's handler marks each cell it asks about,
' and such cells are drawn blue and underlined. On mouse enter, the link text is measured and its
' rectangle is cached in the cell's AuxValue. Mouse moves compare the pointer with that rectangle
' and set fPointerOverLink along with the hand cursor. A mouse down while the flag is set replaces
' the grid's default handling with CellLinkClick.
Imports TenTec.Windows.iGridLib
Imports System
Imports System.Windows.Forms
Imports System.Drawing

' https://www.codeproject.com/articles/20949/experimental-hyperlink-cells-for-the-ten-tec-igrid
Public Class iGHyperlinkCellManager

    ''' <summary>
    ''' IsLink is writable so that CellIsLink handlers can answer by setting it to True.
    ''' </summary>
    Public Class iGHCMCellIsLinkEventArgs
        Inherits EventArgs

        Private fCell As iGCell
        Private fIsLink As Boolean

        Public Sub New(ByVal Cell As iGCell, ByVal IsLink As Boolean)
            fCell = Cell
            fIsLink = IsLink
        End Sub

        Public ReadOnly Property Cell() As iGCell
            Get
                Return fCell
            End Get
        End Property

        Public Property IsLink() As Boolean
            Get
                Return fIsLink
            End Get
            Set(ByVal value As Boolean)
                fIsLink = value
            End Set
        End Property
    End Class

    Public Class iGHCMCellLinkClickEventArgs
        Inherits EventArgs

        Private fCell As iGCell

        Public Sub New(ByVal Cell As iGCell)
            fCell = Cell
        End Sub

        Public ReadOnly Property Cell() As iGCell
            Get
                Return fCell
            End Get
        End Property
    End Class

    Private WithEvents fGrid As iGrid

    Private fHyperlinkFont As Font

    Private fPointerOverLink As Boolean = False

    Delegate Sub CellIsLinkEventHandler(ByVal sender As Object, ByVal e As iGHCMCellIsLinkEventArgs)
    Public Event CellIsLink As CellIsLinkEventHandler

    Delegate Sub CellLinkClickEventHandler(ByVal sender As Object, ByVal e As iGHCMCellLinkClickEventArgs)
    Public Event CellLinkClick As CellLinkClickEventHandler

    Public Sub Attach(ByVal grid As iGrid)
        fGrid = grid
        ' The underline font is derived once from the grid font at attach time.
        fHyperlinkFont = New Font(fGrid.Font, FontStyle.Underline)

        AddHandler fGrid.CellDynamicFormatting, AddressOf fGrid_CellDynamicFormatting
        AddHandler fGrid.CellMouseEnter, AddressOf fGrid_CellMouseEnter
        AddHandler fGrid.CellMouseLeave, AddressOf fGrid_CellMouseLeave
        AddHandler fGrid.CellMouseDown, AddressOf fGrid_CellMouseDown
        AddHandler fGrid.CellMouseMove, AddressOf fGrid_CellMouseMove
    End Sub

    ''' <summary>
    ''' With no subscriber, the answer is False. When there are several handlers, they share one
    ''' args object, so the last assignment wins.
    ''' </summary>
    Private Function CellIsHyperlink(ByVal cell As iGCell) As Boolean
        Dim e As New iGHCMCellIsLinkEventArgs(cell, False)
        RaiseEvent CellIsLink(Me, e)

        Return e.IsLink
    End Function

    Private Sub fGrid_CellDynamicFormatting(ByVal sender As Object, ByVal e As iGCellDynamicFormattingEventArgs)
        If CellIsHyperlink(fGrid.Cells(e.RowIndex, e.ColIndex)) Then
            e.ForeColor = Color.Blue
            e.Font = fHyperlinkFont
        End If
    End Sub

    'Calculate and store the hyperlink text bounds in the AuxValue property of the cell
    Private Sub fGrid_CellMouseEnter(ByVal sender As Object, ByVal e As iGCellMouseEnterLeaveEventArgs)
        If CellIsHyperlink(fGrid.Cells(e.RowIndex, e.ColIndex)) Then
            ' The rectangle keeps the TextBounds position but takes the measured text size, with
            ' CInt rounding. For example, bounds of 4,2,120,18 and text measuring 52.6 by 15.4
            ' give 4,2,53,15, so the blank part of the cell is not clickable.
            Using g As Graphics = fGrid.CreateGraphics()
                Dim c As iGCell = fGrid.Cells(e.RowIndex, e.ColIndex)
                Dim s As SizeF = g.MeasureString(c.Text, c.EffectiveFont)
                Dim r As Rectangle = c.TextBounds
                r.Width = CInt(s.Width)
                r.Height = CInt(s.Height)
                c.AuxValue = r
            End Using
        End If

    End Sub

    Private Sub fGrid_CellMouseLeave(ByVal sender As Object, ByVal e As iGCellMouseEnterLeaveEventArgs)
        ' Leaving any cell clears the flag, so a stale value cannot trigger a click in the next
        ' cell.
        SetLinkCursor(False)
    End Sub

    Private Sub fGrid_CellMouseDown(ByVal sender As Object, ByVal e As iGCellMouseDownEventArgs)
        ' The flag reflects the last mouse move. Turning off DoDefault stops the grid's own
        ' handling, so the cell is made current here before the event is raised.
        If fPointerOverLink Then
            e.DoDefault = False
            fGrid.SetCurCell(e.RowIndex, e.ColIndex)
            RaiseEvent CellLinkClick(Me, New iGHCMCellLinkClickEventArgs(fGrid.Cells(e.RowIndex, e.ColIndex)))
        End If
    End Sub

    Private Sub fGrid_CellMouseMove(ByVal sender As Object, ByVal e As iGCellMouseMoveEventArgs)
        Dim c As iGCell = fGrid.Cells(e.RowIndex, e.ColIndex)
        If CellIsHyperlink(c) Then
            ' TextBounds is the bounding rectangle of the cell's text, taking 
            ' the text alignment settings into account.  We are not going to 
            ' modify it here as it would be if this was done when the cell
            ' was painted.
            SetLinkCursor(CType(c.AuxValue, Rectangle).Contains(e.MousePos))
        End If
    End Sub

    Private Sub SetLinkCursor(ByVal isLink As Boolean)
        fPointerOverLink = isLink
        ' IIf returns Object, so the result must be cast back to Cursor.
        fGrid.Cursor = CType(IIf(isLink, Cursors.Hand, Cursors.Default), Cursor)
    End Sub

End Class
