' Holds the main window's designer-declared controls and its form-level state. The constructor
' builds the controls, and the Dispose override releases the component container before the base
' form. The form has ten numbered buttons and ten stop buttons in their own panels, menu items,
' and an ActiveX host control. Its fields track the current bank and section, the open library's
' names and unsaved state, three option flags, and a looping slot's timing. Option Strict Off lets
' late-bound calls on Collection items and ActiveX members compile without explicit casts.
Option Strict Off
Option Explicit On

Imports System.Threading
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinTabControl
Imports TenTec.Windows.iGridLib
Imports SharpLibrary.DateAndTime
Imports SharpLibrary.BaseConverting


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' InitializeComponent must run first, because every WithEvents control field stays Nothing
    ''' until it is assigned there, and any later code that touches a control would fail.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes MyBase.Dispose run even if disposing the container throws.
        Try
            ' Managed components are released only on an explicit Dispose call, not during
            ' finalization. The container is Nothing when no component was ever added to it.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ''' <summary>
    ''' This container owns the form's non-control components, and Dispose releases it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    Friend WithEvents mnuCustAdvanced As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents panelDJLogo As System.Windows.Forms.Panel
    Friend WithEvents mnuFileNewLibrary As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileSaveAs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents panelButtons As System.Windows.Forms.Panel
    Friend WithEvents Button9 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Button8 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Button7 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Button6 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Button5 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Button4 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Button3 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Button2 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Button1 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Button0 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents panelStops As System.Windows.Forms.Panel
    Friend WithEvents Stop9 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Stop8 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Stop7 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Stop6 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Stop5 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Stop4 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Stop3 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Stop2 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Stop1 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Stop0 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents mnuEditBank As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuEditTrackEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditTrackDrag As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWindowTop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AxABAX1 As AxABAXLib.AxABAX

#End Region

    ''' <summary>
    ''' Bank and section start at 0, and bAudioReady starts False, so the form opens on the first
    ''' bank without audio marked ready.
    ''' </summary>
    Private iCurrentBank As Integer = 0
    Private iCurrentSection As Integer = 0
    Private bAudioReady As Boolean = False
    Private dtNow As DateTime
    Private dtShort As String
    ''' <summary>
    ''' LiveSounds is declared without New, so it is Nothing until something assigns it. The same
    ''' goes for reg, which is set to Nothing explicitly.
    ''' </summary>
    Private LiveSounds As Collection
    ''' <summary>
    ''' The short name and file name start empty and bDirtyLibrary starts False, so a fresh form has
    ''' no library loaded and nothing unsaved.
    ''' </summary>
    Private sMyShortName As String = ""
    Private sMyFileName As String = ""
    Private bDirtyLibrary As Boolean = False
    ''' <summary>
    ''' All three option flags default to True, so track editing, track dragging and the top-most
    ''' window are on at start.
    ''' </summary>
    Private bAllowTrackEdit As Boolean = True
    Private bAllowTrackDrag As Boolean = True
    Private bTopWindow As Boolean = True
    Private reg As Collection = Nothing
    ''' <summary>
    ''' A looping slot's running time: when it began (its LoopStart cell), now, and the time between.
    ''' </summary>
    Private LoopStart As Date
    Private LoopNow As Date
    ''' <summary>
    ''' For example, a LoopStart of 10:00:00 and a LoopNow of 10:00:05 give a LoopElapsed of 5
    ''' seconds.
    ''' </summary>
    Private LoopElapsed As TimeSpan

End Class
