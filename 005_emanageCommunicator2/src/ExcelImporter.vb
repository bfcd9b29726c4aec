' Lets the user pick an older Excel workbook, choose one of its sheets, preview it in a grid and
' choose a column, then turns every grid row into a list item for the owning IPTools form.
' Choosing the file fills the sheet list. Choosing a sheet fills the grid and the column list. The
' import button then reads that column from each row. On Windows the sheets are read through the
' Jet OLE DB provider, and on other platforms through ReadWorkbook. The header checkbox decides in
' both paths whether the first row names the columns.
Imports Divelements.SandRibbon
Imports DevComponents.DotNetBar

Public Class ExcelImporter
    ''' <summary>
    ''' Collects the items built by each import click; it is recreated at the start of every click.
    ''' </summary>
    Dim ar As ArrayList
    ''' <summary>
    ''' Prefix set by the constructor and put in front of every imported cell value.
    ''' </summary>
    Dim KeepType As String

    Private Sub ExcelImporter_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        OpenFileDialog1.Filter = "Microsoft Excel (*.xls)|*.xls"
    End Sub

    Private Sub ButtonX2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonX2.Click

        ' Both lists are emptied and disabled before the dialog opens, so sheets and columns from
        ' an earlier workbook never stay on offer.
        TextComboBox1.List.Clear()
        TextComboBox1.Enabled = False

        AxAeEntrybox4.List.Clear()
        AxAeEntrybox4.Enabled = False


        OpenFileDialog1.ShowDialog()
        Dim ExcelFile As String = OpenFileDialog1.FileName

        If ExcelFile <> "" Then
            Num1.Text = OpenFileDialog1.FileName

            Dim HDR As String

            If CheckBoxX1.Checked = False Then
                HDR = "No"
            ElseIf CheckBoxX1.Checked = True Then
                HDR = "Yes"
            End If

            If Environment.OSVersion.Platform = PlatformID.Win32NT Then
                Dim MyConnection As System.Data.OleDb.OleDbConnection = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + Num1.Text + ";Extended Properties='Excel 8.0;HDR=" + HDR + ";'")
                MyConnection.Open()
                ' The restriction array filters only on the fourth schema column, keeping entries
                ' of type TABLE. Jet lists the worksheets and any named ranges this way.
                Dim tblcount As DataTable = MyConnection.GetOleDbSchemaTable(System.Data.OleDb.OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "TABLE"})
                For Each row As DataRow In tblcount.Rows
                    AxAeEntrybox4.List.Add(row.Item("TABLE_NAME"))
                Next
                MyConnection.Close()
            Else
                ' Jet reads workbooks only on Windows; elsewhere ExcelDataReader reads the same sheets.
                For Each sheet As DataTable In ReadWorkbook(HDR = "Yes").Tables
                    AxAeEntrybox4.List.Add(sheet.TableName)
                Next
            End If

            ' The sheet list is enabled only when the workbook yielded at least one sheet name.
            If AxAeEntrybox4.List.Count > 0 Then
                AxAeEntrybox4.Enabled = True
            Else
                AxAeEntrybox4.Enabled = False
            End If
        End If
    End Sub

    Private Sub TextComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextComboBox1.SelectedIndexChanged
        If TextComboBox1.Text <> "" Then
            ButtonX1.Enabled = True
        Else
            ButtonX1.Enabled = False
        End If
    End Sub

    Private Sub ButtonX1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonX1.Click
        Dim IPAddr As System.Windows.Forms.ListViewItem

        Cursor.Current = Cursors.WaitCursor

        ' Any exception is shown and leaves the dialog open with nothing added.
        Try
            ar = New ArrayList()
            For Each Row As Janus.Windows.GridEX.GridEXRow In GridEX1.GetRows

                ' With either of the two lookup prefixes, the prefix is chosen per row from the
                ' value's last character. A value ending in 7 gets the first prefix, and one
                ' ending in a letter gets the second.
                If KeepType = "http://www.dnsstuff.com/tools/whois.ch?ip=" Or KeepType = "http://www.dnsstuff.com/tools/ptr.ch?ip=" Then
                    If IsNumeric(Microsoft.VisualBasic.Right(Row.Cells.Item(TextComboBox1.Text).Value & "", 1)) Then
                        IPAddr = New System.Windows.Forms.ListViewItem("http://www.dnsstuff.com/tools/whois.ch?ip=" & RTrim(Row.Cells.Item(TextComboBox1.Text).Value & ""))
                    Else
                        IPAddr = New System.Windows.Forms.ListViewItem("http://www.dnsstuff.com/tools/ptr.ch?ip=" & RTrim(Row.Cells.Item(TextComboBox1.Text).Value & ""))
                    End If
                Else
                    ' Appending an empty string makes the cell value a string, so a cell holding
                    ' Nothing adds just the prefix. RTrim drops trailing spaces left in
                    ' spreadsheet text.
                    IPAddr = New System.Windows.Forms.ListViewItem(KeepType + RTrim(Row.Cells.Item(TextComboBox1.Text).Value & ""))
                End If

                ar.Add(IPAddr)
            Next

            If ar.Count > 0 Then
                ' The count check ensures IPAddr holds the last item built, so its type can give
                ' the array element type. The owner must be an IPTools form; otherwise an
                ' exception reaches the catch below.
                CType(Owner, IPTools).ListViewEx1.Items.AddRange(ar.ToArray(IPAddr.GetType))
            End If

            Me.Close()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub AxAeEntrybox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AxAeEntrybox4.SelectedIndexChanged
        Dim View1 As DataTable
        Dim MyAdapter As System.Data.OleDb.OleDbDataAdapter
        Dim MyConnection As System.Data.OleDb.OleDbConnection
        Try
            If AxAeEntrybox4.Text <> "" Then
                ButtonX1.Enabled = True
                TextComboBox1.Enabled = True
                TextComboBox1.List.Clear()

                For lenFile As Int16 = Len(OpenFileDialog1.FileName) To 1 Step -1
                    Dim KeepChar As String = Mid(OpenFileDialog1.FileName, lenFile, 1)

                    If KeepChar = "\" Then
                        lenFile = lenFile - 1
                        Dim FileName As String = Microsoft.VisualBasic.Left(OpenFileDialog1.FileName, lenFile)
                        Exit For
                    End If
                Next

                Dim InTable As String = AxAeEntrybox4.Text


                If InTable <> "" And Environment.OSVersion.Platform = PlatformID.Win32NT Then
                    Dim HDR As String

                    If CheckBoxX1.Checked = False Then
                        HDR = "No"
                    ElseIf CheckBoxX1.Checked = True Then
                        HDR = "Yes"
                    End If


                    MyConnection = New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + Num1.Text + ";Extended Properties='Excel 8.0;HDR=" + HDR + ";'")
                    ' Closing brackets in the sheet name are doubled so the name stays inside the
                    ' bracketed identifier.
                    MyAdapter = New System.Data.OleDb.OleDbDataAdapter("SElect * from [" & Replace(AxAeEntrybox4.Text, "]", "]]") & "]", MyConnection)
                End If

                View1 = New System.Data.DataTable
                If MyAdapter IsNot Nothing Then
                    MyAdapter.Fill(View1)
                    MyConnection.Close()
                Else
                    ' Jet reads workbooks only on Windows; elsewhere ExcelDataReader reads the sheet.
                    View1 = ReadWorkbook(CheckBoxX1.Checked).Tables(InTable)
                End If

                GridEX1.DataSource = View1
                ' RetrieveStructure builds the grid columns from the new table. The loop below
                ' then reads their captions to fill the column list.
                GridEX1.RetrieveStructure()
                GridEX1.RowHeaders = Janus.Windows.GridEX.InheritableBoolean.True
                GridEX1.AutoSizeColumns()
                GridEX1.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic
                GridEX1.GroupByBoxVisible = False

                For Each IndexCol As Janus.Windows.GridEX.GridEXColumn In GridEX1.Tables(0).Columns
                    TextComboBox1.List.Add(IndexCol.Caption, 1)
                Next


            Else
                ButtonX1.Enabled = False
                ' Clearing the sheet choice also disables the import button and drops the grid
                ' columns.
                GridEX1.ClearStructure()
            End If
        Catch
            MsgBox(Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Reads every sheet of the workbook named in Num1 into a table of the sheet's name. As with
    ''' Jet's HDR setting, the first row names the columns, or the columns are named F1, F2, ...
    ''' and the first row is data.
    ''' </summary>
    Private Function ReadWorkbook(ByVal bHeaders As Boolean) As DataSet
        ' Each sheet becomes one table named after it, filled one row per reader row; NextResult
        ' moves the reader to the next sheet.
        Dim dsBook As New DataSet
        Using stream As IO.Stream = IO.File.OpenRead(Num1.Text), reader As ExcelDataReader.IExcelDataReader = ExcelDataReader.ExcelReaderFactory.CreateReader(stream)
            Do
                Dim sheet As DataTable = dsBook.Tables.Add(reader.Name)
                ' Every column starts as F1 to Fn and holds Object, so mixed cell types load
                ' without conversion.
                For iCol As Integer = 1 To reader.FieldCount
                    sheet.Columns.Add("F" & iCol, GetType(Object))
                Next
                ' bNamed starts true when there are no headers, so the first row is added as data.
                ' Otherwise that first row only renames the columns.
                Dim bNamed As Boolean = Not bHeaders
                While reader.Read()
                    Dim values(reader.FieldCount - 1) As Object
                    reader.GetValues(values)
                    If Not bNamed Then
                        For iCol As Integer = 0 To values.Length - 1
                            ' Only cells holding a value rename their column. A header row of
                            ' "Name", empty, "IP" gives the columns Name, F2 and IP.
                            If values(iCol) IsNot Nothing Then sheet.Columns(iCol).ColumnName = CStr(values(iCol))
                        Next
                        bNamed = True
                    Else
                        sheet.Rows.Add(values)
                    End If
                End While
            Loop While reader.NextResult()
        End Using
        Return dsBook
    End Function

    ''' <summary>
    ''' kType becomes KeepType, the prefix used by every import from this dialog.
    ''' </summary>
    Public Sub New(ByVal kType As String)
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        KeepType = kType
    End Sub
End Class
