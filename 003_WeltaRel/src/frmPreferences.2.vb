' Declares the preferences form's constructor and disposal, plus its state fields: a loading flag
' that starts True, an edit lock, the current tab index, separate dirty flags per settings area, a
' device number and a style id.
Imports System.Data.SqlClient
Partial Public Class frmPreferences
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

    Private bLoading As Boolean = True
    Public bFontRestyle As Boolean = False
    Private bLockEdit As Boolean = False
    Private iTabCurrent As Integer = 0
    ''' <summary>
    ''' These flags are Public, so code outside the form can read or reset each area's change state.
    ''' </summary>
    Public bDirty As Boolean = False
    Public bDirtyFonts As Boolean = False
    Public bDirtyFormat As Boolean = False
    Public bDirtyAutoComplete As Boolean = False
    Public bDirtyAudioDevice As Boolean = False
    Public myDevice As Integer = 0
    Private iStyleID As Integer = 1

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Runs in Finally so base disposal happens even if disposing the components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
