Imports Microsoft.Win32
Imports System.IO

Public Class frmMain

    ''' <summary>
    ''' Migration runs only when the new file is absent and the legacy file exists. The settings
    ''' object is bound to the new path first so that migrated values are written there.
    ''' </summary>
    Private Sub PrepareSYMEDOR()
        Dim s As String = ""
        Dim needsUpgrading As Boolean = False
        s = System.IO.Path.Combine(MapPath("C:\AMPS_47"), "SYMEDOR.xml")
        ''Attempt to load the registration data file.
        ''First, should the new file exist.
        If File.Exists(s) = False Then
            ''If the new management file does NOT exist, then does the legacy file exist.
            If File.Exists(System.IO.Path.Combine(MapPath("C:\AMPS_47"), "Migrate.xml")) Then needsUpgrading = True
        End If
        modCommon.iniSYMEDOR = New XMLINI(s)
        ''Now, if the older file exists, convert over to the new one.
        If needsUpgrading Then
            DoMigrateXmlData()
        End If
    End Sub

	''' <summary>
	''' Every path ends the process with End, so the form is never shown; the dialogs are modal and
	''' run inside Load.
	''' </summary>
	Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ShowInTaskbar = False
		appDataFolder = MapPath("C:\AMPS_47\")

		''Fall back when the data folder does not exist.
		Try
			' Any error while checking the folder is treated as a missing folder.
			If My.Computer.FileSystem.DirectoryExists(appDataFolder) = False Then appDataFolder = ""
		Catch ex As Exception
			appDataFolder = ""
		End Try
		If appDataFolder = "" Then
			MsgBox("Unable to open registration data.", , "Critical Error")
			Me.Close()
            End
		End If

        PrepareSYMEDOR()

        ' The control must be assigned before Valid, which calls the engine.
        SongPlayObject.ABAX2 = AxABAX1

        ''Perform registration step #1 -> Determines if the user needs to register or if they just need to update their registration file.
        Dim s As String = SongPlayObject.Valid
        If s IsNot Nothing Then
            ' A case-sensitive match on "expired" covers both the expiry and blocked-key messages;
            ' every other failure goes to registration start.
            If s.Contains("expired") Then
                DoExpired(s)
            Else
                DoRegStart(s)
            End If

        Else
            ''This is the Valid Registration route.
            Dim regForm As New frmRegisterWizard
            regForm.ShowDialog()
        End If

        End

    End Sub

    Private Sub DoMigrateRegistryData()
        ''Migrate the registry data.
        Dim sLic As String = fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Register", "Key", "")
        Dim sSys As String = fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Register", "System", "")
        Dim sName As String = fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Register", "Name", "")
        Dim sEmail As String = fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Register", "Email", "")
        Dim sEmail2 As String = fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Register", "Email2", "")
        Dim sStage As String = fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, "SOFTWARE\SYMEDOR\AMPS4\Register", "Stage", "0")
        ''Set up AMPS 4.6's configuration (xml) file as the new repository for this information.
        iniSYMEDOR.SaveSetting("Register", "Stage", sStage)
        iniSYMEDOR.SaveSetting("Register", "License", sLic)
        iniSYMEDOR.SaveSetting("Register", "System", sSys)
        iniSYMEDOR.SaveSetting("Register", "Name", sName)
        iniSYMEDOR.SaveSetting("Register", "Email", sEmail)
        iniSYMEDOR.SaveSetting("Register", "Email2", sEmail2)
        iniSYMEDOR.SaveSetting("Register", "Stage", "100")
        iniSYMEDOR.Commit()

    End Sub

    Private Sub DoMigrateXmlData()
        Dim s As String = ""
        s = System.IO.Path.Combine(MapPath("C:\AMPS_47"), "Migrate.xml")
        iniABCSlegacy = New XMLINI(s)
        ''If the legacy registration data exist, then migrate them.
        Dim sLic As String = iniABCSlegacy.GetSetting("Register", "License", "")
        Dim sSys As String = iniABCSlegacy.GetSetting("Register", "System", "")
        Dim sName As String = iniABCSlegacy.GetSetting("Register", "Name", "")
        Dim sEmail As String = iniABCSlegacy.GetSetting("Register", "Email", "")
        Dim sEmail2 As String = iniABCSlegacy.GetSetting("Register", "Email2", "")
        Dim sStage As String = iniABCSlegacy.GetSetting("Register", "Stage", "0")

        ''If it is in the "no license key" state then correct it.
        If sStage = "10" Then sStage = "100"
        If sStage = "35" Then sStage = "100"
        If sLic = "" Then sStage = "0"
        ''Set up AMPS 4.6's configuration (xml) file as the new repository for this information.
        iniSYMEDOR.SaveSetting("Register", "Stage", sStage)
        iniSYMEDOR.SaveSetting("Register", "License", sLic)
        iniSYMEDOR.SaveSetting("Register", "System", sSys)
        iniSYMEDOR.SaveSetting("Register", "Name", sName)
        iniSYMEDOR.SaveSetting("Register", "Email", sEmail)
        iniSYMEDOR.SaveSetting("Register", "Email2", sEmail2)
        iniSYMEDOR.Commit()
        ''Delete the legacy file.
        File.Delete(s)
        MsgBox("Your AMPS license information has been migrated to the current version." & vbCrLf & vbCrLf & "Please restart the software.", , "AMPS License Update")
    End Sub

    Sub DoExpired(ByVal v As String)
        Dim kludge As New DebugLog
        kludge.Tick("Starting Expired")
        Dim regForm As New frmRegisterWizard With {
            .bExpired = True
        }
        regForm.ShowDialog()
        DoShutDown()
    End Sub

    Sub DoRegStart(ByVal v As String)
        Dim kludge As New DebugLog
        kludge.Tick("Starting RegStart")
        Dim mRegStart As New frmRegisterStart
        mRegStart.lblInfo2.Text = "Registration file not loaded."
        mRegStart.ShowDialog()
        ' Cancel ends the process; otherwise the wizard opens in reset mode.
        If mRegStart.DialogResult = System.Windows.Forms.DialogResult.Cancel Then
            mRegStart.Dispose()
            End
        End If
        mRegStart.Dispose()
        kludge.Tick("Starting registration Wizard  ")
        Dim regForm As New frmRegisterWizard
        regForm.bReset = True
        regForm.ShowDialog()
    End Sub

	Sub DoShutDown()
	End Sub

End Class
