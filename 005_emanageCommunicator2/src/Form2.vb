''' <summary>
''' Acts as a launcher menu: each click handler builds a new window and shows it non-modally, so
''' this form stays usable and repeated clicks open more copies. No state is shared between the
''' opened windows or kept by this form.
''' </summary>
Public Class Form2

  Private Sub ButtonItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem2.Click
    Dim pb As New PhoneBook
    pb.Show()
  End Sub

  Private Sub ButtonItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem4.Click
    Dim sms As New SMS
    sms.Show()
  End Sub

  Private Sub ButtonItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem5.Click
    Dim iptool As New IPTools
    iptool.Show()
  End Sub

  Private Sub ButtonX1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Me.Close()
  End Sub


  Private Sub ButtonItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    ' The second argument passes the page address to the new brwse window.
    Dim brwse As New brwse(0, "http://groups.google.com/group/e-manage-by-fabrikam-labs?lnk=iggc", Nothing)
    brwse.Show()
  End Sub

  Private Sub ButtonItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonItem7.Click
    ' Same call shape as above, with a different address.
    Dim brwse As New brwse(0, "http://fabrikamlabs.example/index-1.html", Nothing)
    brwse.Show()

  End Sub
End Class
