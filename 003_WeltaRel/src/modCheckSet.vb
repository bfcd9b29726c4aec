''' <summary>
''' Prepares the program's folders and a new or existing library database. DoCheckSetPaths makes the
''' root folder read from the registry, defaulting to C:\AMPS\, and its MediaManager, data2010,
''' filters and xml subfolders when missing. It must run before DoCreateAccess, whose database goes
''' in data2010. The two create routines record the chosen engine in sDataEngine and in the
''' registry, and LibraryExtension reads sDataEngine.
''' </summary>
Module modCheckSet
    '[!directories
    Public Sub DoCheckSetPaths()
        Dim sTmp As String = ""
        ' The stored root is joined to subfolder names with no separator added, so it must end in
        ' a backslash.
        Dim sRoot As String = _
              modReg.fnGetRegKey(modReg.enRegRoot.HKEY_LOCAL_MACHINE, _
              "SOFTWARE\SYMEDOR\WeltaRel\General", "RootPath", _
              "C:\AMPS\")
        sTmp = MapPath(sRoot)
        If My.Computer.FileSystem.DirectoryExists(sTmp) = False Then
            MkDir(sTmp)
        End If

        sTmp = MapPath(sRoot & "MediaManager\")
        If My.Computer.FileSystem.DirectoryExists(sTmp) = False Then
            MkDir(sTmp)
        End If

        sTmp = MapPath(sRoot & "MediaManager\data2010\")
        If My.Computer.FileSystem.DirectoryExists(sTmp) = False Then
            MkDir(sTmp)
        End If

        sTmp = MapPath(sRoot & "MediaManager\filters\")
        If My.Computer.FileSystem.DirectoryExists(sTmp) = False Then
            MkDir(sTmp)
        End If

        sTmp = MapPath(sRoot & "xml\")
        If My.Computer.FileSystem.DirectoryExists(sTmp) = False Then
            MkDir(sTmp)
        End If
    End Sub


    Public Sub DoCreateAccess()
        '[!check for existing database
        Dim sPath As String = ""
        Dim bDBExists As Boolean = False
        Dim bDBOpened As Boolean = False
        ' The path is the data2010 folder under the stored root plus modCommon.sMyDatabase and
        ' .mdb; with the default root that gives C:\AMPS\MediaManager\data2010\<name>.mdb.
        sPath = fnGetRegKey(enRegRoot.HKEY_LOCAL_MACHINE, _
                            "SOFTWARE\SYMEDOR\WeltaRel\General", _
                            "RootPath", "C:\AMPS\") & _
                            "MediaManager\data2010\" & _
                            modCommon.sMyDatabase & ".mdb"

        If System.IO.File.Exists(sPath) = True Then
            bDBExists = True        'found
        Else
            ' A missing file is made by copying blank.mdb from the program folder; File.Copy
            ' throws if that template or the data2010 folder is missing.
            System.IO.File.Copy((My.Application.Info.DirectoryPath & _
                                "\blank.mdb"), sPath)
            bDBExists = False       'made a copy
        End If

        ' Tables are built only in a freshly copied file; an existing database is left as it is.
        If bDBExists = False Then   'was only made a copy so far
            'make access tables
            modDataAccess.DoMakeAccessTables(sPath)
        End If

        'try to open
        If System.IO.File.Exists(sPath) = True Then
            bDBOpened = True        'found
        Else
            bDBOpened = False
        End If

        ' End stops the whole application at once when the file is still absent.
        If bDBOpened = False Then
            'give error
            MsgBox("Error opening database.", , "Data Error")
            End
        End If

        If bDBExists = True Then    'already existed
            MsgBox("Connected to existing database.", , "Access Database")
        Else                        'a new db was made
            MsgBox(sPath & vbCrLf & vbCrLf & _
                   "Blank database prepared.", , "New Media Database")
        End If

        '   set values
        sDataEngine = "MSACCESS"
        ' The engine name and file path are kept in the registry for later runs.
        modReg.fnSaveRegKey(modReg.enRegRoot.HKEY_LOCAL_MACHINE, _
                            "SOFTWARE\SYMEDOR\WeltaRel\General", _
                            "DataEngine", _
                            "MSACCESS")
        modReg.fnSaveRegKey(modReg.enRegRoot.HKEY_LOCAL_MACHINE, _
                            "SOFTWARE\SYMEDOR\WeltaRel\General", _
                            "AccessPath", _
                            sPath)
    End Sub


    ''' <summary>
    ''' The SQLite step of DoCreateAccess: makes the library file at sTargetPath with its tables, and
    ''' stores SQLITE as the data engine and sTargetPath as SQLitePath.
    ''' </summary>
    Public Sub DoCreateSQLITE(sTargetPath As String)
        modDataAccess.DoMakeSQLITETables(sTargetPath)

        ' No template is copied here, so the file must exist once DoMakeSQLITETables returns, or
        ' the program ends.
        If System.IO.File.Exists(sTargetPath) = False Then
            MsgBox("Error opening database.", , "Data Error")
            End
        End If
        MsgBox(sTargetPath & vbCrLf & vbCrLf & _
               "Blank database prepared.", , "New Media Database")

        sDataEngine = "SQLITE"
        modReg.fnSaveRegKey(modReg.enRegRoot.HKEY_LOCAL_MACHINE, _
                            "SOFTWARE\SYMEDOR\WeltaRel\General", _
                            "DataEngine", _
                            "SQLITE")
        modReg.fnSaveRegKey(modReg.enRegRoot.HKEY_LOCAL_MACHINE, _
                            "SOFTWARE\SYMEDOR\WeltaRel\General", _
                            "SQLitePath", _
                            sTargetPath)
    End Sub

    ''' <summary>
    ''' The file extension of a library of the data engine in use: ".db3" for SQLite, else ".mdb".
    ''' </summary>
    Public Function LibraryExtension() As String
        ' Any other engine value, including MSACCESS, gives .mdb.
        If sDataEngine = "SQLITE" Then Return ".db3"
        Return ".mdb"
    End Function

End Module
