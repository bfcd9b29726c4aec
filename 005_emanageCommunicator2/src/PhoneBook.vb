''' <summary>
''' Runs two lookups, each opening a brwse form owned by this form with a query URL: one for a
''' company from three fields and one for a reverse phone search. Entering a field makes Enter press
''' that lookup's button. Leaving the phone field reformats its digits.
''' </summary>
Public Class PhoneBook

    ''' <summary>
    ''' Leaves empty text and text starting with "0" untouched, and writes back only a non-zero
    ''' digit value.
    ''' </summary>
    Public Sub FormatPhone2(ByVal entryBox As SharpLibrary.WinControls.TextBoxEx)
        ''''''''''''''''''''''''''''''''''''''''''
        ' Format Phone number to (xxx) xxx-xxxx
        '''''''''''''''''''''''''''''''''''''''''''
        Dim entryBoxVal As Long
        Dim tempChar As Short
        If entryBox.Text <> "" Then
            If Mid(entryBox.Text, 1, 1) <> "0" Then
                For tempChar = 1 To Len(entryBox.Text)
                    If IsNumeric(Mid(entryBox.Text, tempChar, 1)) Then
                        ' Appends the digit as text and converts back to Long, so 55 followed by 5
                        ' becomes 555; non-digit characters are skipped.
                        entryBoxVal = entryBoxVal & Val(Mid(entryBox.Text, tempChar, 1))
                    End If
                Next tempChar
                ' Drops a leading 1 from eleven-digit values, so 15551234567 becomes 5551234567
                ' and formats as (555) 123-4567.
                If entryBoxVal >= 10000000000 And entryBoxVal < 20000000000 Then entryBoxVal = entryBoxVal - 10000000000
                If entryBoxVal <> 0 Then entryBox.Text = Format(entryBoxVal, "(###) ###-####")
            End If
        End If
    End Sub


    ''' <summary>
    ''' Enter in any of the three company fields triggers the company lookup.
    ''' </summary>
    Private Sub TextBoxEx1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxEx1.Enter, TextBoxEx3.Enter, TextBoxEx2.Enter
        Me.AcceptButton = Button1
    End Sub

    Private Sub TextBoxEx4_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxEx4.Enter
        Me.AcceptButton = Button2
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If TextBoxEx1.Text <> "" And TextBoxEx2.Text <> "" And TextBoxEx3.Text <> "" Then
            Dim zero As Integer = 0
            ' Spaces escaped as %20 are rewritten as + in the name and city values.
            Dim brwse1 As New brwse(CShort(zero), "http://yellowpages.superpages.com/listings.jsp?SRC=&STYPE=S&PG=L&CB=&R=N&C=&N=" & Replace(Uri.EscapeDataString(TextBoxEx1.Text), "%20", "+") & "&T=" & Replace(Uri.EscapeDataString(TextBoxEx2.Text), "%20", "+") & "&S=" & TextBoxEx3.Text & "&PS=15&search=Find+It", Nothing)
            'here owner is explicitly set to current form
            brwse1.Owner = Me
            brwse1.Show()
        Else
            MsgBox("All fields are required to lookup a company")
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If TextBoxEx4.Text <> "" Then
            Dim brwse3 As New brwse(0, "http://find.person.superpages.com/search/Reverse_Phone?phone=" & TextBoxEx4.Text, Nothing)
            'here owner is explicitly set to current form
            brwse3.Owner = Me
            brwse3.Show()
        Else
            MsgBox("All fields are required to lookup a Phone Number")
        End If
    End Sub

    Private Sub TextBoxEx4_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBoxEx4.Leave
        If TextBoxEx4.Text <> "" Then
            ' The number is reformatted before Button2 puts it into the query.
            FormatPhone2(TextBoxEx4)
        End If
    End Sub
End Class
