Public Class SMS
    ''' <summary>
    ''' Nonzero makes the form close after one send; zero keeps it open for further messages.
    ''' </summary>
    Public initiatedby As Short = 0

    Private Sub num1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Num1.TextChanged
        ' Moves on once the part holds 3 characters, its MaxLength, so typing flows through the
        ' number.
        If Len(Num1.Text) = 3 Then
            Num2.Focus()
        End If
    End Sub

    Private Sub num2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Num2.TextChanged
        If Len(Num2.Text) = 3 Then
            Num3.Focus()
        End If
    End Sub

    Private Sub num3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Num3.TextChanged
        If Len(Num3.Text) = 4 Then
            AxAeEntrybox4.Focus()
            ' Opens the carrier list as soon as the last four characters are in.
            AxAeEntrybox4.DroppedDown = True
        End If
    End Sub

    Private Sub btnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSend.Click

        ' Only lengths are checked, not digits; since MaxLength caps each part, passing means
        ' exactly 3, 3 and 4 characters.
        If Len(Num1.Text) < 3 Or Len(Num2.Text) < 3 Or Len(Num3.Text) < 4 Or AxAeEntrybox4.List.Data = "" Or Len(AxAeEntryBox3.Text) = 0 Then
            MsgBox("All text boxes must be filled out to send the sms message")
            Exit Sub
        End If

        ' Create a request using a URL that can receive a post.
        Dim request As System.Net.WebRequest = System.Net.WebRequest.Create(My.Settings.SMSGatewayURL)
        ' Set the Method property of the request to POST.
        request.Method = "POST"
        ' Create POST data and convert it to a byte array.
        Dim postData As String = "mobile_user_id=" + Num1.Text + "-" + Num2.Text + "-" + Num3.Text + "&gl=US&hl=en&client=navclient-ffsms&text=" _
        + System.Uri.EscapeDataString(AxAeEntryBox3.Text) + "&c=1&carrier=" & AxAeEntrybox4.List.Data & "&ec=checked&subject="
        ' ContentLength must be the UTF-8 byte count, not the string length, because non-ASCII
        ' message text takes more than one byte per character.
        Dim byteArray As Byte() = System.Text.Encoding.UTF8.GetBytes(postData)
        ' Set the ContentType property of the WebRequest.
        request.ContentType = "application/x-www-form-urlencoded"
        ' Set the ContentLength property of the WebRequest.
        request.ContentLength = byteArray.Length
        ' Get the request stream.
        Dim dataStream As System.IO.Stream = request.GetRequestStream()
        ' Write the data to the request stream.
        dataStream.Write(byteArray, 0, byteArray.Length)
        ' Close the Stream object.
        dataStream.Close()
        ' Get the response.
        Dim response As System.Net.WebResponse = request.GetResponse()
        ' Get the stream containing content returned by the server.
        dataStream = response.GetResponseStream()
        ' Open the stream using a StreamReader for easy access.
        Dim reader As New System.IO.StreamReader(dataStream)
        ' Read the content.
        Dim responseFromServer As String = reader.ReadToEnd()
        ' Display the content.
        Console.WriteLine(responseFromServer)
        ' Clean up the streams.
        reader.Close()
        dataStream.Close()
        response.Close()


        If initiatedby > 0 Then
            Me.Close()
        Else
            ' The message text and carrier are kept, so the same message can go to another number.
            Num1.Text = ""
            Num2.Text = ""
            Num3.Text = ""
            Num1.Focus()
        End If

    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        With AxAeEntrybox4
            ' The first entry is a placeholder with empty data; the second value of each entry is
            ' what gets posted as the carrier.
            .List.Add("Select Carrier", "")
            .List.Add("AT & T (now Cingular)", "ATT")
            .List.Add("Alltel", "ALLTEL")
            .List.Add("CellularOne", "CELLULARONE")
            .List.Add("Cincinnati Bell", "CINCINNATI")
            .List.Add("Cingular", "CINGULAR")
            .List.Add("Cricket Communications", "CRICKET")
            .List.Add("MetroPCS", "METROPCS")
            .List.Add("Midwest Wireless", "MIDWEST_WIRELESS")
            .List.Add("Nextel", "NEXTEL")
            .List.Add("Omnipoint", "OMNIPOINT")
            .List.Add("Qwest", "QWEST")
            .List.Add("Sprint", "SPRINT")
            .List.Add("SunCom Wireless", "SUNCOM")
            .List.Add("T-Mobile", "TMOBILE")
            .List.Add("US Cellular", "USCELLULAR")
            .List.Add("Verizon", "VERIZON")
            .List.Add("Virgin Mobile", "VIRGIN")
            .List.Add("Western Wirless", "WESTERN_WIRELESS")
            ' Start on the placeholder so no carrier is chosen by default.
            .SelectedIndex = 0
        End With
    End Sub
End Class
