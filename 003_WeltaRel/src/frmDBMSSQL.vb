' Lets the user switch the program's data engine to a fixed local SQL Server Express database,
' once a test connection has succeeded. Loading the form locks the server, database, table and
' login fields and disables OK. A passing test enables OK, and a failing one disables it again. OK
' records "MSSQL" as the DataEngine registry value and sets bDirty before closing.
Option Strict On
Option Explicit On

Imports System.Data
Imports System.Data.SqlClient

Public Class frmDBMSSQL
    ''' <summary>
    ''' Becomes True only when OK saves the setting, so it stays False after Cancel or any other
    ''' close.
    ''' </summary>
    Public bDirty As Boolean = False

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        modReg.fnSaveRegKey(modReg.enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\WeltaRel\General", "DataEngine", "MSSQL")

        bDirty = True

        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub frmDBMSSQL_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtServer.Text = ".\SQLEXPRESS"
        txtDatabase.Text = "AMPS"
        txtDataTable.Text = "MyMedia"
        txtServer.ReadOnly = True
        txtDatabase.ReadOnly = True
        txtDataTable.ReadOnly = True

        chkTrusted.Checked = True
        chkTrusted.Enabled = False
        txtUsername.ReadOnly = True
        txtPassword.ReadOnly = True

        ' The status line reflects whether sDataEngine already holds "MSSQL".
        If sDataEngine = "MSSQL" Then
            sbText.Text = "Currently using SQL server"
        Else
            sbText.Text = "SQL server connection not tested"
        End If
        ' OK stays disabled until cmdTestSQL reports a successful open.
        cmdOK.Enabled = False
    End Sub

    Private Sub cmdTestSQL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTestSQL.Click
        Dim bGood As Boolean = False
        Me.Cursor = Cursors.WaitCursor

        Dim sConn As String
        Dim sServer As String = ".\SQLEXPRESS"
        Dim sDBName As String = "AMPS"
        Dim sTable As String = "MyMedia"
        Dim cnConnection As IDbConnection = Nothing
        ' Uses Windows integrated login, matching the checked and locked Trusted box.
        sConn = "Server=" & sServer & "; Database=" & sDBName & ";Trusted_Connection=True;"


        cnConnection = New SqlClient.SqlConnection(sConn)
        Try
            cnConnection.Open()
            bGood = True
        Catch ex As Exception
            MsgBox(ex.Message, , "Data Error")
        Finally
            ' Runs whether Open succeeded or threw.
            cnConnection.Close()
        End Try

        Me.Cursor = Cursors.Default
        If bGood Then
            cmdOK.Enabled = True
            sbText.Text = "SQL server connection passed"
        Else
            ' A failed retest disables OK again even after an earlier pass.
            cmdOK.Enabled = False
            sbText.Text = "SQL server connection failed"
        End If
    End Sub

End Class
