' Supplies four formatters for grid cell values: dates, message sizes, BPM and play lengths. Each
' class serves as its own IFormatProvider and hands itself back only when ICustomFormatter is
' requested, so String.Format sends every placeholder to its Format method. Every Format turns
' DBNull into an empty string rather than text, and none of them reads the fmt argument.
Imports System.Windows.Forms

Public Class DateFormatProvider
    Implements System.IFormatProvider
    Implements System.ICustomFormatter


    ' based on :
    '   http://codeproject.com/KB/string/FileSizeFormatProvider.aspx
    ' et :
    '   http://msdn.microsoft.com/library/en-us/cpguide/html/cpconcustomnumericformatstring.asp

    Function GetFormat(ByVal service As System.Type) As Object Implements System.IFormatProvider.GetFormat
        ' Any other service type yields Nothing, so the caller falls back to its default
        ' formatting.
        If service Is GetType(System.ICustomFormatter) Then
            Return Me
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Picks the conversion by PooledConnection.DatabaseType: MSSQL values are read as dates, while
    ''' SQLite values are read as a Long tick count.
    ''' </summary>
    Function Format(ByVal fmt As String, ByVal arg As Object, ByVal provider As System.IFormatProvider) As String Implements System.ICustomFormatter.Format
        If arg Is Nothing Then
            Return ""
        End If
        Dim l As Long
        Select Case PooledConnection.DatabaseType
            Case DatabaseTypeEnum.MSSQL
                Try
                    ' CStr renders the date in the current culture; anything CDate rejects, DBNull
                    ' included, becomes an empty string.
                    Return CStr(CDate(arg))
                Catch ex As Exception
                    Return ""
                End Try
            Case DatabaseTypeEnum.SQLite
                Try
                    ' A value CLng cannot convert is treated as 0, so it shows as empty, just like
                    ' a zero tick count.
                    l = CLng(arg)
                Catch ex As Exception
                    l = 0
                End Try
                If l = 0 Then Return ""
                ' The Long is passed to DateTime as a tick count, and the result is rendered with
                ' CStr in the current culture.
                Return CStr(New DateTime(CLng(arg)))
        End Select

        ' Reached only for database types the Select does not handle.
        If arg.Equals(DBNull.Value) Then
            Return ""
        End If
        Try
            Return CStr(arg)
        Catch ex As Exception
            Return ""
        End Try
    End Function

End Class

Public Class MsgSizeFormatProvider
    Implements System.IFormatProvider
    Implements System.ICustomFormatter

    Function GetFormat(ByVal service As System.Type) As _
                 System.Object Implements _
                 System.IFormatProvider.GetFormat
        If service Is GetType(System.ICustomFormatter) Then
            Return Me
        Else
            Return Nothing
        End If
    End Function 'GetFormat


    Function Format(ByVal fmt As String, _
       ByVal arg As Object, _
       ByVal provider As System.IFormatProvider) As String _
       Implements System.ICustomFormatter.Format

        If arg Is Nothing Then Return ""
        If IsDBNull(arg) Then Return ""
        'Return filesize in either Decimal (0.00) =KB or megabytes with just the number.

        Dim l As Long = CLng(arg)
        ' Sizes use decimal units: 45,600 gives 45.6 KB and 2,345,678 gives 2.35 MB. For KB, "G3"
        ' keeps at most three significant digits. A value CLng cannot convert throws out of
        ' Format, since nothing here catches it.
        If l > 1000000 Then
            'Return the Megabytes
            Return (l / 1000000).ToString("0.00") & " MB"
        Else
            'Return the KB portion
            Return (l / 1000).ToString("G3") & " KB"
        End If
    End Function 'Format

End Class

Public Class BPMFormatProvider
    Implements System.IFormatProvider
    Implements System.ICustomFormatter

    Function GetFormat(ByVal service As System.Type) As _
                 System.Object Implements _
                 System.IFormatProvider.GetFormat
        If service Is GetType(System.ICustomFormatter) Then
            Return Me
        Else
            Return Nothing
        End If
    End Function 'GetFormat


    Function Format(ByVal fmt As String, _
       ByVal arg As Object, _
       ByVal provider As System.IFormatProvider) As String _
       Implements System.ICustomFormatter.Format

        If IsDBNull(arg) Then Return ""
        If CStr(arg) = "" Then Return ""
        ' Val reads only the leading number, so text such as "fast" gives 0 and is returned as it
        ' stands instead of being formatted.
        If Val(arg) = 0 Then Return CStr(arg)


        Try
            Dim p As Decimal = CDec(arg)
            If p = 0 Then
                Return ""
            Else
                ' "#.00" always keeps two decimals but drops a leading zero: 120 gives "120.00"
                ' and 0.5 gives ".50".
                Return p.ToString("#.00")
            End If
        Catch ex As Exception
            'do nothing
        End Try

        ' Reached only when CDec fails; the exception is swallowed and the cell shows empty.
        Return ""
    End Function

End Class

Public Class PlayLengthFormatProvider
    Implements System.IFormatProvider
    Implements System.ICustomFormatter

    Function GetFormat(ByVal service As System.Type) As _
                 System.Object Implements _
                 System.IFormatProvider.GetFormat
        If service Is GetType(System.ICustomFormatter) Then
            Return Me
        Else
            Return Nothing
        End If
    End Function 'GetFormat

    Function Format(ByVal fmt As String, _
       ByVal arg As Object, _
       ByVal provider As System.IFormatProvider) As String _
       Implements System.ICustomFormatter.Format

        If IsDBNull(arg) Then Return ""
        If arg Is Nothing Then Return ""


        ' The value is whole seconds; CInt rounds a fractional value first.
        Dim s As Integer = CInt(arg)
        If s = 0 Then
            Return ""
        ElseIf s > 3599 Then
            ' From one hour up: 3725 gives Int(3725/3600)=1, Int(125/60)=2 and 3725 Mod 60=5, so
            ' the result is "1:02:05".
            Return String.Format("{0:0}", Int(s / 3600)) & ":" & String.Format("{0:00}", Int((s Mod 3600) / 60)) & ":" & String.Format("{0:00}", (s Mod 60))
        Else
            ' Below an hour: 125 gives "2:05", with minutes unpadded and seconds padded to two
            ' digits.
            Return String.Format("{0:0}", Int(s / 60)) & ":" & String.Format("{0:00}", (s Mod 60))
        End If
    End Function 'Format

End Class
