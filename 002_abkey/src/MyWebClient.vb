Imports System.IO
Imports System.Net
Imports System.Threading
Imports System.Text
Imports System.Windows.Forms

Public Class MyWebClient
    ' Usage considerations
    '   - Designed to synchronously download a file or data from known location whose file size is smaller than 20KB
    '   - Throws exceptions only if client asks for a Request that is not issued or if arguments are missing
    '       - Otherwise logs are written and the return values are nothing, as in the series of If statements below:
    '       - 
    '             Dim ocw As New MyWebClient("http://www.somewhere.example/wanted.txt")
    '             If ocw.Request Is Nothing Then Exit Sub
    '             If Not ocw.Download Then Exit Sub
    '             Dim data As String = ocw.DownloadString
    '             if data  Is Nothing Then Exit Sub
    '       - 
    Private mURL As String
    Private mFile As String

    Private mRequest As HttpWebRequest = Nothing
    Private mResponse As HttpWebResponse = Nothing

    ' The fThread/ThreadDone members help prevent other threads from returning before this thead is done
    Private fThread As Thread = Nothing
    Private ThreadDone As Boolean = True
    Private DownloadOK As Boolean = True
    Private mData As String = Nothing
    Public LastError As String = Nothing

    ' Error handling. Abstract this code to ease integration into other classes
    '   and simply because I am a lazy coder
    Public Sub Log(ByVal message As String)
        ' Log always throws, so any branch that calls it ends in an exception and never returns
        ' normally.
        Throw New Exception(message)
    End Sub
    Public Sub Log(ByVal message As String, ByVal e As Exception)
        Log(message & vbCrLf & e.Message)
    End Sub

    ''' <summary>
    ''' Touching Response performs the request and the response on first use, so this call goes to
    ''' the network.
    ''' </summary>
    Public Function Exists() As Boolean
        If Response Is Nothing Then Return False
        Return True
    End Function

    ' Constructors
    Public Sub New(ByVal url As String, ByVal file As String)
        mURL = url
        mFile = file
    End Sub
    Public Sub New(ByVal url As String)
        mURL = url
        mFile = Nothing
    End Sub

    Public ReadOnly Property Request() As HttpWebRequest
        Get
            'Throws exception of no suitable URL available. 
            'Do not want to catch the exception because it cannot happen in the app lifetime
            '   unless the URL is invalid/inaccessible, which is not considered an exception
            '   but normal processing
            If mRequest Is Nothing Then
                If mURL Is Nothing Then
                    Log("Request attempted without url ")
                    mRequest = Nothing
                    Return Nothing
                End If
                ' GetResponse throws exceptions in special cases. We do not intend to catch them.
                '   We intend to read the http response in a thread but we do not want to exit
                '   May have to decide how to handle 'request' timeouts.
                DoThread(AddressOf DoGetRequest)
            End If
            Return mRequest
        End Get
    End Property
    Private Sub DoGetRequest()
        Try
            mRequest = DirectCast(WebRequest.Create(mURL), HttpWebRequest)
        Catch ex As Exception
            mRequest = Nothing
            LastError = "Error getting request " & mURL & vbCrLf & ex.Message
        Finally
            ' Every worker run by DoThread must set ThreadDone in Finally, or the wait loop in
            ' DoThread never ends.
            ThreadDone = True
        End Try
    End Sub
    ' The Check method
    '   allows the client to check whether the file/item is available in the cloud
    '   It differs from Response in that it provides LastError diagnostics
    Public Function [Check]() As String
        If Response Is Nothing Then
            Return LastError
        End If
        Return Nothing
    End Function
    ' Go online and try to get a response
    '   The idea is to work with IsNothing for a quick check on availability of last modified, etc.
    Private ReadOnly Property Response() As HttpWebResponse
        Get
            If Request Is Nothing Then
                mResponse = Nothing
                Return Nothing
            End If
            ' The response is cached, so Exists, Check, LastModified and the next download share one
            ' GET.
            If (mResponse Is Nothing) Then
                DoThread(AddressOf DoGetResponse)
            End If
            Return mResponse
        End Get
    End Property
    Private Sub DoGetResponse()
        Try
            mResponse = DirectCast(mRequest.GetResponse, HttpWebResponse)
        Catch ex As Exception
            mResponse = Nothing
            LastError = "Error getting response " & mURL & vbCrLf & ex.Message
        Finally
            ThreadDone = True
        End Try
    End Sub

    ' Provide last modified date
    '   Try not to use this
    Public ReadOnly Property LastModified() As DateTime
        Get
            If Response Is Nothing Then Return Nothing
            Return Response.LastModified
        End Get
    End Property
    ' Multithreading per MS samples
    Private Sub DoThread(ByRef [method] As ThreadStart)
        ' Only one worker may run per instance. A second call while waiting, for example from an
        ' event dispatched by DoEvents, throws.
        If Not (ThreadDone) Then
            Throw New Exception("Strange OSN multithreading issue")
        End If
        ThreadDone = False
        fThread = New Thread([method])
        fThread.IsBackground = True
        fThread.Start()
        ' The caller blocks until the worker finishes. DoEvents keeps the form responsive, and the
        ' loop polls every 150 ms.
        Application.DoEvents()
        Do While Not ThreadDone
            Thread.Sleep(150)
            Application.DoEvents()
        Loop
    End Sub
    Public Function Download() As Boolean
        If mFile Is Nothing Then
            Log("Download attempted without destination file " & mURL)
        ElseIf Response Is Nothing Then
            Log("Bad Request for " & mURL)
        Else
            Dim serverTime As DateTime = mResponse.LastModified
            DoThread(AddressOf DoDownload)
            mResponse = Nothing
            mRequest = Nothing
            ' DownloadOK starts True and is only ever set False, so after one failure this
            ' instance reports False on every later download.
            If DownloadOK Then
                Dim fi As New FileInfo(mFile)
                ' The local file takes the server's Last-Modified time as its write time.
                fi.LastWriteTime = serverTime
            End If
            Return DownloadOK
        End If
    End Function
    Public Function DownloadString() As String
        If Response Is Nothing Then
            Log("Bad Request for " & mURL)
            Return Nothing
        Else
            DoThread(AddressOf DoDownloadToString)
            mResponse = Nothing
            mRequest = Nothing
            Return mData
        End If
    End Function
    Private Sub DoDownload()
        Dim mInStream As Stream = Nothing
        Dim mOutStream As FileStream = Nothing
        Try
            mInStream = mResponse.GetResponseStream
            mOutStream = New FileStream(mFile, FileMode.Create, FileAccess.Write)
            Dim nCount As Integer

            ' VB arrays are declared by upper bound, so this holds 1025 bytes, and reads use 1024
            ' of them.
            Dim arrBytes(1024) As Byte ' Same as VB6
            nCount = mInStream.Read(arrBytes, 0, 1024)
            While nCount > 0
                mOutStream.Write(arrBytes, 0, nCount)
                nCount = mInStream.Read(arrBytes, 0, 1024)
            End While
            mInStream.Close()
            mOutStream.Flush()
            mOutStream.Close()
            mOutStream.Dispose()
        Catch ex As Exception
            DownloadOK = False
            LastError = "Error downloading " & mURL & vbCrLf & ex.Message
        Finally
            Try
                If mInStream IsNot Nothing Then mInStream.Close()
                If mOutStream IsNot Nothing Then mOutStream.Dispose()
            Catch
            End Try
            ThreadDone = True
        End Try
    End Sub
    Private Sub DoDownloadToString()
        Try
            ' Starting from "" means an empty body returns "" rather than Nothing. Nothing is left
            ' only for a failed read.
            mData = ""
            Dim mInStream As Stream = mResponse.GetResponseStream
            Dim arrBytes(1024) As Byte ' Same as VB6
            Dim mBuffer As New MemoryStream
            Dim nCount As Integer
            nCount = mInStream.Read(arrBytes, 0, 1024)
            While nCount > 0
                mBuffer.Write(arrBytes, 0, nCount)
                nCount = mInStream.Read(arrBytes, 0, 1024)
            End While
            mInStream.Close()
            mData = Encoding.UTF8.GetString(mBuffer.ToArray)
        Catch ex As Exception
            mData = Nothing
            LastError = "Error downloading " & mURL & vbCrLf & ex.Message
        Finally
            ThreadDone = True
        End Try
    End Sub
End Class
