Imports System.IO
Imports WeltaRel

''' <summary>
''' Every form of the program is created and shown; frmMain, whose Load is the licence gate, is
''' started in StartTests. The tests run with HOME set by WeltaRel.runsettings, so the mapped
''' C:\AMPS folders are the test's own.
''' </summary>
Public Class FormTests

    <Fact>
    Public Sub EveryFormIsCreatedAndShown()
        ' The library pickers end the program when the data folder holds no library.
        Dim sData As String = MapPath("c:\AMPS\MediaManager\data2010")
        Directory.CreateDirectory(sData)
        File.WriteAllText(Path.Combine(sData, "MyMedia.mdb"), "")
        ' A message a form's Load shows (frmFileScan's "Nothing to do") is answered.
        Dim timer As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms
                                       If f.Modal AndAlso f.Visible Then f.Close() : Exit For
                                   Next
                               End Sub
        timer.Start()
        Dim failures As New List(Of String)
        ' Mono hands an exception in Load to ThreadException instead of the caller of Show.
        Dim onError As Threading.ThreadExceptionEventHandler = Sub(sender, e) failures.Add(e.Exception.ToString())
        AddHandler Application.ThreadException, onError
        For Each t As Type In GetType(frmMain).Assembly.GetTypes()
            If t.IsSubclassOf(GetType(Form)) AndAlso t IsNot GetType(frmMain) Then
                Try
                    Using f As Form = CType(Activator.CreateInstance(t), Form)
                        f.Show()
                        Application.DoEvents()
                    End Using
                Catch ex As Exception
                    failures.Add(t.Name & ": " & ex.ToString())
                End Try
            End If
        Next
        timer.Dispose()
        RemoveHandler Application.ThreadException, onError
        Assert.Empty(failures)
    End Sub
End Class
