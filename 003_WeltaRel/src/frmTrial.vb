''' <summary>
''' Form whose Load and OK click handlers are empty, so opening it or clicking OK runs no code here.
''' </summary>
Public Class frmTrial

    Private Sub frmTrial_Load(ByVal sender As System.Object, _
                              ByVal e As System.EventArgs) _
                              Handles MyBase.Load

    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, _
                            ByVal e As System.EventArgs) _
                            Handles cmdOK.Click

    End Sub
End Class
