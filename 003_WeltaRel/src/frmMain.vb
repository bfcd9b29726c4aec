' Declares the controls and state fields of the main form as one part of a designer-generated
' partial class; every part of frmMain shares these fields, and each starts at its type's default
' of False, 0 or Nothing.
Imports TenTec.Windows.iGridLib

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handler methods in any part of the partial class attach to these controls'
    ''' events with Handles clauses.
    ''' </summary>
    Friend WithEvents lblTagArtist As System.Windows.Forms.Label
    Friend WithEvents txtTagTitle As System.Windows.Forms.TextBox
    Friend WithEvents lblTagTitle As System.Windows.Forms.Label
    Friend WithEvents pnlSideTop As System.Windows.Forms.Panel
    Friend WithEvents iGridLibrary As TenTec.Windows.iGridLib.iGrid
    Friend WithEvents uSplit1 As Infragistics.Win.Misc.UltraSplitter
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents mnuFilterAddArtistIs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFilterAddAlbumIs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator21 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents pnlTableTop As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents mnuToolsBulk As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpShowBulkHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator22 As System.Windows.Forms.ToolStripSeparator

    ''' <summary>
    ''' Public, so code outside the form can read and set it.
    ''' </summary>
    Public bGridLocked As Boolean
    Private myRowBookmark As Integer
    Private iTrackCount As Integer
    Private iTotalRows As Integer
    Private iVisibleRows As Integer

    Private bBlockSearch As Boolean
    Private bWorkerBusy As Boolean
    Private bRequestPending As Boolean
    Private bUseGrouping As Boolean
    Private bUseRegEx As Boolean
    ''' <summary>
    ''' Declared without WithEvents, so a Handles clause cannot attach to its events; AddHandler is
    ''' needed.
    ''' </summary>
    Private bgwData As System.ComponentModel.BackgroundWorker

    ''' <summary>
    ''' Stays Nothing until it is sized with ReDim or assigned an array, so indexing it before then
    ''' throws.
    ''' </summary>
    Private bShown As Boolean()

    Private bSearchNone As Boolean
    Private bSearchAny As Boolean
    Private bSearchFilePath As Boolean
    Private bSearchFileName As Boolean
    Private bSearchTitle As Boolean
    Private bSearchArtist As Boolean
    Private bSearchAlbum As Boolean
    Private sSearchAny As String
    Private sSearchFilePath As String
    Private sSearchFileName As String
    Private sSearchTitle As String
    Private sSearchArtist As String
    Private sSearchAlbum As String
    Private iDragCount As Integer
    Private bResetLayout As Boolean

    Private sOriginalValue As String
    Public bAudioReady As Boolean
    ''' <summary>
    ''' Like bgwData, it is declared without WithEvents, so its handlers must be attached with
    ''' AddHandler.
    ''' </summary>
    Private backgroundDictionary As System.ComponentModel.BackgroundWorker
    Private percent As Integer
    ''' <summary>
    ''' A Visual Basic Collection, whose items are indexed from 1.
    ''' </summary>
    Private reg As Collection

End Class
