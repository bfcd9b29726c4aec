' Lets the user point the program at another database, either by picking an existing one or by
' creating a new one, each through its own modal child form. Both button handlers hide this form
' and show the child at the same screen position. On OK they store the chosen path in the shared
' sMyDatabase and the registry, then end with an OK DialogResult. On cancel this form reappears
' where the child was left. The load handler reports which engine the shared sDataEngine names.
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb
Public Class frmDBSelect

    Public sMode As String = ""

    Private Sub cmdMSAccess_Click(sender As Object, e As EventArgs) Handles cmdSelect.Click
        Dim DBSel As New frmPickDatabase
        Dim val As String

        DBSel.Top = Me.Top
        DBSel.Left = Me.Left
        Me.Hide()
        DBSel.ShowDialog()
        If DBSel.DialogResult = Windows.Forms.DialogResult.OK Then
            val = DBSel._DataPath

            ' The registry and ini are written only when the path actually changes, so re-picking
            ' the current database skips the save but still returns OK.
            If sMyDatabase <> val Then
                fnSaveRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\WeltaRel\General", "Database", val)
                sMyDatabase = val
                'save it to the ini file
                iniLibrary.Commit()
            End If
            'OPEN THE MAIN SCREEN
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            Me.Left = DBSel.Left
            Me.Top = DBSel.Top
            Me.Show()
        End If
        ' _DataPath is read before this point because a form shown with ShowDialog is not disposed
        ' on close and must be released here.
        DBSel.Dispose()
    End Sub

    Private Sub frmDBSelect_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Select Case sDataEngine

            Case "MSACCESS"
                sbText.Text = "Currently using " & sMyDatabase

            Case "MSSQL"
                sbText.Text = "Currently using Microsoft SQL"

            Case "SQLITE"
                sbText.Text = "Currently using SQLite"

            Case Else
                sbText.Text = "No database engine selected."
        End Select

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub cmdCreate_Click(sender As Object, e As EventArgs) Handles cmdCreate.Click
        'CREATE A NEW DATABASE
        Dim DBnew As New frmNewDatabase
        Dim val As String

        DBnew.Top = Me.Top
        DBnew.Left = Me.Left
        Me.Hide()
        DBnew.ShowDialog()

        If DBnew.DialogResult = Windows.Forms.DialogResult.OK Then
            val = DBnew._DataPath

            If sMyDatabase <> val Then
                fnSaveRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\WeltaRel\General", "Database", val)
                sMyDatabase = val
                'ADD CATALOG PATH TO INI FILE - SO THAT EXTERNAL APPS CAN ACCESS THIS DATABASE.
                iniLibrary.Commit()
            End If
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            Me.Left = DBnew.Left
            Me.Top = DBnew.Top
            Me.Show()
        End If
        DBnew.Dispose()
    End Sub
End Class
