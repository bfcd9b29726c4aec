''' <summary>
''' Edits the names of ten banks and of the ten sections in each bank, all held in frmMain.iGridFX.
''' On load the names are copied into two lists, the bank boxes are filled and the current bank's
''' sections are shown. Focusing a bank box makes it the current bank and the only editable bank
''' box, and refreshes the section boxes. Each box's Validated handler writes its text back into the
''' lists. Nothing reaches the grid until OK is clicked, which copies both lists back.
''' </summary>
Public Class frmEditBank

    Public sBank As New List(Of String)
    Public sSection As New List(Of String)
    ''' <summary>
    ''' Index 0 to 9 of the bank whose sections the section boxes show and edit; it is set by
    ''' BankFocus and read when building section list indexes.
    ''' </summary>
    Dim iCurrentBank As Integer = 0

    Private Sub frmEditBank_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadArrayFromGrid()
        iCurrentBank = 0
        PokeNames()
        DoShowBankNames()
    End Sub

    Private Sub LoadArrayFromGrid()
        Dim iRow As Integer
        Dim iCol As Integer

        ' Each bank's name is read only from the first grid row of its 100-row block.
        For iRow = 0 To 9
            sBank.Add(CStr(frmMain.iGridFX.Cells(iRow * 100, "Bank").Value))
        Next

        '' The 1 Dimension array Baby
        For iRow = 0 To 99
            ' Fills 100 placeholders so the indexed assignments below have slots to write into.
            sSection.Add(" ")
        Next

        For iRow = 0 To 9
            For iCol = 0 To 9
                ' Section s of bank b is read from grid row b*100 + s*10 and stored at index b*10
                ' + s; for bank 3, section 4 that is row 340 and index 34.
                sSection(iRow * 10 + iCol) = CStr(frmMain.iGridFX.Cells((iRow * 100) + iCol * 10, "Section").Value)
            Next
        Next
    End Sub

    Private Sub SaveArrayToGrid()
        Dim iRow As Integer
        Dim iCol As Integer

        For iRow = 0 To 9
            frmMain.iGridFX.Cells(iRow * 100, "Bank").Value = sBank(iRow)
        Next

        For iRow = 0 To 9
            For iCol = 0 To 9
                ' Writes back to the same rows the load read from, so the other rows in each block
                ' are left untouched.
                frmMain.iGridFX.Cells(iRow * 100 + iCol * 10, "Section").Value = sSection(iRow * 10 + iCol)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Section boxes 0 to 9 map to the current bank's ten consecutive list entries.
    ''' </summary>
    Private Sub PokeNames()
        txtSection0.Text = sSection(iCurrentBank * 10 + 0)
        txtSection1.Text = sSection(iCurrentBank * 10 + 1)
        txtSection2.Text = sSection(iCurrentBank * 10 + 2)
        txtSection3.Text = sSection(iCurrentBank * 10 + 3)
        txtSection4.Text = sSection(iCurrentBank * 10 + 4)
        txtSection5.Text = sSection(iCurrentBank * 10 + 5)
        txtSection6.Text = sSection(iCurrentBank * 10 + 6)
        txtSection7.Text = sSection(iCurrentBank * 10 + 7)
        txtSection8.Text = sSection(iCurrentBank * 10 + 8)
        txtSection9.Text = sSection(iCurrentBank * 10 + 9)
    End Sub

    Private Sub DoShowBankNames()
        txtBank0.Text = sBank(0)
        txtBank1.Text = sBank(1)
        txtBank2.Text = sBank(2)
        txtBank3.Text = sBank(3)
        txtBank4.Text = sBank(4)
        txtBank5.Text = sBank(5)
        txtBank6.Text = sBank(6)
        txtBank7.Text = sBank(7)
        txtBank8.Text = sBank(8)
        txtBank9.Text = sBank(9)
    End Sub

    Private Sub BankFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBank0.GotFocus, txtBank1.GotFocus, txtBank2.GotFocus, txtBank3.GotFocus, txtBank4.GotFocus, txtBank5.GotFocus, txtBank6.GotFocus, txtBank7.GotFocus, txtBank8.GotFocus, txtBank9.GotFocus
        Dim txtBox As TextBox = CType(sender, System.Windows.Forms.TextBox)
        ' The box's Tag holds its bank number; Val turns a missing or non-numeric Tag into 0.
        Dim iCurrentBank As Integer = CInt(Val(txtBox.Tag))
        ' The local shadows the field, so the field must be assigned explicitly for PokeNames and
        ' SectionValidate to see the new bank.
        Me.iCurrentBank = iCurrentBank
        txtBank0.ReadOnly = True
        txtBank1.ReadOnly = True
        txtBank2.ReadOnly = True
        txtBank3.ReadOnly = True
        txtBank4.ReadOnly = True
        txtBank5.ReadOnly = True
        txtBank6.ReadOnly = True
        txtBank7.ReadOnly = True
        txtBank8.ReadOnly = True
        txtBank9.ReadOnly = True
        ' After all ten bank boxes are locked, only the focused one is made editable again.
        txtBox.ReadOnly = False
        txtBox.SelectAll()
        PokeNames()
    End Sub

    Private Sub SectionValidate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSection0.Validated, txtSection1.Validated, txtSection2.Validated, txtSection3.Validated, txtSection4.Validated, txtSection5.Validated, txtSection6.Validated, txtSection7.Validated, txtSection8.Validated, txtSection9.Validated
        Dim txtBox As TextBox = CType(sender, System.Windows.Forms.TextBox)
        Dim iCurrentSection As Integer = CInt(Val(txtBox.Tag))

        ' An emptied box is refilled with its own index, so section 7 becomes "7" and no name is
        ' left blank.
        If txtBox.Text = "" Then
            txtBox.Text = CStr(iCurrentSection)
        End If

        sSection(iCurrentBank * 10 + iCurrentSection) = txtBox.Text
    End Sub

    Private Sub BankValidate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBank0.Validated, txtBank1.Validated, txtBank2.Validated, txtBank3.Validated, txtBank4.Validated, txtBank5.Validated, txtBank6.Validated, txtBank7.Validated, txtBank8.Validated, txtBank9.Validated
        Dim txtBox As TextBox = CType(sender, System.Windows.Forms.TextBox)
        ' This local is never copied to the field, so validating a bank name does not change which
        ' bank's sections are shown.
        Dim iCurrentBank As Integer = CInt(Val(txtBox.Tag))
        If txtBox.Text = "" Then
            txtBox.Text = CStr(iCurrentBank)
        End If

        sBank(iCurrentBank) = txtBox.Text

    End Sub


    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' Commits the list edits to the grid; until this runs, validated edits live only in sBank
        ' and sSection.
        SaveArrayToGrid()
    End Sub

End Class
