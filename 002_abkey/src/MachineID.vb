Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' The identity of this computer. The registration file names the computer it was issued for
''' in its System line; the wizard keeps the same code in the Register/System setting.
''' </summary>
Public Class MachineID
    Private sError As String = ""

    ''' <summary>
    ''' A stable code for this computer: a hash of the system's machine id, or of the computer
    ''' name where there is none, shown as four groups of five characters.
    ''' </summary>
    Public ReadOnly Property SystemID() As String
        Get
            Dim sIdentity As String = Environment.MachineName
            If File.Exists("/etc/machine-id") Then sIdentity = File.ReadAllText("/etc/machine-id").Trim()
            Dim sHash As String = BitConverter.ToString(SHA1.Create().ComputeHash(Encoding.UTF8.GetBytes(sIdentity))).Replace("-", "")
            Return sHash.Substring(0, 5) & "-" & sHash.Substring(5, 5) & "-" & sHash.Substring(10, 5) & "-" & sHash.Substring(15, 5)
        End Get
    End Property

    ''' <summary>
    ''' True when the registration record was issued for this computer. Otherwise ErrorString
    ''' tells why.
    ''' </summary>
    Public Function Verify(ByVal reg As Collection) As Boolean
        If reg.Contains("System") = False Then
            sError = "The Registration file does not name a computer."
            Return False
        End If
        If String.Compare(reg("System").ToString().Trim(), SystemID, True) <> 0 Then
            sError = "The Registration file was issued for another computer."
            Return False
        End If
        sError = ""
        Return True
    End Function

    Public Function ErrorString() As String
        Return sError
    End Function
End Class
