Imports System.Net
Imports System.IO

Public Class clsFTP

    ''' <summary>
    ''' Send_Files and Get_Files create a new client for each transfer and dispose of it after each
    ''' success.
    ''' </summary>
    Dim ftp As System.Net.WebClient
    Dim ftp2 As System.Net.FtpWebRequest


    Private mLog As clsLog
    Private mLogin As String = ""
    Private mPsw As String = ""
    ''' <summary>
    ''' Value in milliseconds, applied only to the FtpWebRequest-based calls; the WebClient
    ''' transfers do not use it.
    ''' </summary>
    Private mTimeout As Integer = 5000
    ''' <summary>
    ''' Number of attempts made for each file in Send_Files.
    ''' </summary>
    Private mRetry As Integer = 3
    Private mAddr As String = ""
    Private mTcpPort As Integer = 21

    Public Sub New()
    End Sub

    Public Sub setLog(ByRef log As clsLog)
        mLog = log
    End Sub

    ''' <summary>
    ''' Does nothing when no log has been attached with setLog.
    ''' </summary>
    Public Sub addLog(ByVal msg As String)
        If mLog IsNot Nothing Then mLog.addEvent(msg)
    End Sub

    ''' <summary>
    ''' Only stores the target; no connection is opened here. Paths passed to the other methods are
    ''' appended directly after the port, so they should begin with "/".
    ''' </summary>
    Public Sub setFTPserver(ByVal addr As String, Optional ByVal login As String = "", Optional ByVal psw As String = "", _
                            Optional ByVal tmo As Integer = 5000, Optional ByVal tcpPort As Integer = 21)
        mAddr = addr
        mLogin = login
        mPsw = psw
        mTimeout = tmo
        mTcpPort = tcpPort
    End Sub

    'salva un file sul server
    Public Function Send_Files(ByRef files() As String, ByRef remotePath() As String) As Integer
        Try

            Dim k As Integer
            For i As Integer = 0 To files.Length - 1
                ' An exception inside an attempt is discarded and the next attempt starts; Exit
                ' For leaves this loop after a successful upload.
                For k = 1 To mRetry
                    Try
                        Dim rmt As New System.Uri("ftp://" & mAddr & String.Format(":{0}", mTcpPort) & remotePath(i))
                        addLog(My.Resources.ftpStartUpload & " : " & rmt.AbsoluteUri)
                        '# Client ftp per trasferimento
                        ftp = New WebClient()

                        ftp.Credentials = New System.Net.NetworkCredential(mLogin, mPsw)
                        ftp.CachePolicy = New System.Net.Cache.RequestCachePolicy(System.Net.Cache.RequestCacheLevel.NoCacheNoStore)
                        Dim buff() As Byte = System.IO.File.ReadAllBytes(files(i))
                        ftp.UploadData(rmt, buff)
                        addLog(My.Resources.ftpOkUpload & " : " & rmt.AbsoluteUri)
                        ftp.Dispose()
                        Exit For
                    Catch ex As Exception

                    End Try
                Next
                ' The counter passes mRetry only when every attempt failed: with mRetry = 3, three
                ' failures leave k at 4.
                If k > mRetry Then
                    addLog(My.Resources.ftpErrFileUpload & " : ")
                    Return 1
                End If
            Next

        Catch ex As Exception
            ' Reached only by errors outside the per-attempt Try, such as a null files array.
            addLog(My.Resources.ftpErrFileUpload & " : " & ex.Message)
            Return 1
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Deletes each remote path in order and stops at the first failure. Files before the failure
    ''' stay deleted and later ones are not touched.
    ''' </summary>
    Public Function Delete_Files(ByRef files() As String, Optional ByVal alive As Boolean = False) As Integer
        Try
            For i As Integer = 0 To files.Length - 1
                Dim rmt As Uri = New System.Uri("ftp://" & mAddr & String.Format(":{0}", mTcpPort) & files(i))
                addLog(My.Resources.ftpStartDelete & " : " & rmt.AbsoluteUri)
                Dim request As FtpWebRequest = WebRequest.Create(rmt)
                request.Credentials = New NetworkCredential(mLogin, mPsw)
                ' The alive flag lets a caller such as Delete_Dir_All keep the control connection
                ' open between consecutive requests.
                request.KeepAlive = alive
                request.Timeout = mTimeout
                request.CachePolicy = New System.Net.Cache.RequestCachePolicy(System.Net.Cache.RequestCacheLevel.NoCacheNoStore)
                request.UsePassive = True
                request.Method = WebRequestMethods.Ftp.DeleteFile
                Dim response As WebResponse = request.GetResponse()
                response.Close()
                addLog(My.Resources.ftpOkDelete & " : " & rmt.AbsoluteUri)
            Next
        Catch ex As Exception
            addLog(My.Resources.ftpErrFileDelete & " : " & ex.Message)
            Return 1
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Downloads files(i) into localPath(i) and stops at the first failure. Each whole file is held
    ''' in memory before it is written.
    ''' </summary>
    Public Function Get_Files(ByRef files() As String, ByRef localPath() As String) As Integer
        Try
            For i As Integer = 0 To files.Length - 1
                Dim rmt As New System.Uri("ftp://" & mAddr & String.Format(":{0}", mTcpPort) & files(i))
                addLog(My.Resources.ftpStartDownload & " : " & rmt.AbsoluteUri)
                '# Client ftp per trasferimento
                ftp = New WebClient()
                ftp.Credentials = New System.Net.NetworkCredential(mLogin, mPsw)
                ftp.CachePolicy = New System.Net.Cache.RequestCachePolicy(System.Net.Cache.RequestCacheLevel.NoCacheNoStore)
                Dim fileByte As Byte() = ftp.DownloadData(rmt)
                addLog(My.Resources.ftpOkDownload & " : " & rmt.AbsoluteUri)
                ' Any existing local file with that name is replaced.
                If IO.File.Exists(localPath(i)) Then IO.File.Delete(localPath(i))
                IO.File.WriteAllBytes(localPath(i), fileByte)
                addLog(My.Resources.ftpSaveFileDownload & " : " & localPath(i))
                ftp.Dispose()
            Next
        Catch ex As Exception
            addLog(My.Resources.ftpErrFileDownload & " : " & ex.Message)
            Return 1
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Fills files with one entry per non-empty line of the detailed listing of dir. On failure,
    ''' files keeps its previous value and 1 is returned.
    ''' </summary>
    Public Function Get_Dir_Files(ByVal dir As String, ByRef files() As String, Optional ByVal alive As Boolean = False) As Integer
        Try
            Dim rmt As New System.Uri("ftp://" & mAddr & String.Format(":{0}", mTcpPort) & dir)
            addLog(My.Resources.ftpStartGetDir & " : " & rmt.AbsoluteUri)
            Dim request As FtpWebRequest = WebRequest.Create(rmt)
            request.Credentials = New NetworkCredential(mLogin, mPsw)
            request.KeepAlive = alive
            request.UsePassive = True
            request.Method = WebRequestMethods.Ftp.ListDirectoryDetails
            request.Timeout = mTimeout
            request.CachePolicy = New System.Net.Cache.RequestCachePolicy(System.Net.Cache.RequestCacheLevel.NoCacheNoStore)
            Dim response As WebResponse = request.GetResponse()
            Dim responseStream As Stream = Nothing
            Dim reader As StreamReader = Nothing
            responseStream = response.GetResponseStream()
            reader = New StreamReader(responseStream, System.Text.Encoding.UTF8)
            Dim fileList As String = reader.ReadToEnd()
            Dim fileByte As Byte() = System.Text.Encoding.UTF8.GetBytes(fileList)
            ' Splitting on both CR and LF with empty entries removed handles either line ending:
            ' "a\r\nb\r\n" gives two entries.
            files = fileList.Split(ControlChars.CrLf.ToCharArray(), StringSplitOptions.RemoveEmptyEntries)

            responseStream.Close()
            response.Close()
            addLog(My.Resources.ftpOkGetDir & " : " & rmt.AbsoluteUri)
        Catch ex As Exception
            addLog(My.Resources.ftpErrGetDir & " : " & ex.Message)
            Return 1
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Removes a single directory with one request; Delete_Dir_All calls it only after emptying
    ''' that directory.
    ''' </summary>
    Public Function Delete_Dir(ByRef dir As String, Optional ByVal alive As Boolean = False) As Integer
        Try

            Dim rmt As New System.Uri("ftp://" & mAddr & String.Format(":{0}", mTcpPort) & dir)
            addLog(My.Resources.ftpStartDelDir & " : " & rmt.AbsoluteUri)
            Dim request As FtpWebRequest = WebRequest.Create(rmt)
            request.Credentials = New NetworkCredential(mLogin, mPsw)
            request.KeepAlive = alive
            request.UsePassive = True
            request.Method = WebRequestMethods.Ftp.RemoveDirectory
            request.Timeout = mTimeout
            request.CachePolicy = New System.Net.Cache.RequestCachePolicy(System.Net.Cache.RequestCacheLevel.NoCacheNoStore)
            Dim response As WebResponse = request.GetResponse()
            response.Close()
            addLog(My.Resources.ftpOkDelDir & " : " & rmt.AbsoluteUri)

        Catch ex As Exception
            addLog(My.Resources.ftpErrDelDir & " : " & ex.Message)
            Return 1
        End Try
        Return 0
    End Function

    'cancella le dir e i files in maniera ricorsiva
    Public Function Delete_Dir_All(ByRef dir As String, Optional ByVal alive As Boolean = False) As Integer
        Try
            Dim files() As String = New String() {}
            If Me.Get_Dir_Files(dir, files, alive) = 0 Then
                If files.Length > 0 Then
                    'ric su tutte le dir trovate poi cancella le dir
                    'cancella tutti i files trovati nella dir
                    Dim ftpfiles(0) As String
                    For i As Integer = 0 To files.Length - 1
                        ' The name is taken after the last space of the detailed listing line.
                        ftpfiles(0) = dir & "/" & files(i).Substring(files(i).LastIndexOf(" ") + 1)
                        'root + nome della dir se è una dir allora ric
                        If files(i).StartsWith("d") Then
                            'ric per le dir
                            If Delete_Dir_All(ftpfiles(0), alive) <> 0 Then Return 1
                        Else
                            'cancella il file
                            If Delete_Files(ftpfiles, alive) <> 0 Then Return 1
                        End If
                    Next
                End If
                'cancella la dir
                If Delete_Dir(dir, alive) <> 0 Then Return 1
            End If
            Return 0
        Catch ex As Exception
            Return 1
        End Try
    End Function

    ''' <summary>
    ''' Creates dir on the server with a single MakeDirectory request.
    ''' </summary>
    Public Function Make_Dir(ByRef dir As String, Optional ByVal alive As Boolean = False) As Integer
        Try

            Dim rmt As New System.Uri("ftp://" & mAddr & String.Format(":{0}", mTcpPort) & dir)
            addLog(My.Resources.ftpStartMakeDir & " : " & rmt.AbsoluteUri)
            Dim request As FtpWebRequest = WebRequest.Create(rmt)
            request.Credentials = New NetworkCredential(mLogin, mPsw)
            request.KeepAlive = alive
            request.UsePassive = True
            request.Method = WebRequestMethods.Ftp.MakeDirectory
            request.Timeout = mTimeout
            request.CachePolicy = New System.Net.Cache.RequestCachePolicy(System.Net.Cache.RequestCacheLevel.NoCacheNoStore)

            Dim response As WebResponse = request.GetResponse()
            response.Close()
            addLog(My.Resources.ftpOkMakeDir & " : " & rmt.AbsoluteUri)

        Catch ex As Exception
            addLog(My.Resources.ftpErrMakeDir & " : " & ex.Message)
            Return 1
        End Try
        Return 0
    End Function


    ''' <summary>
    ''' Performs a root listing with KeepAlive False and returns its 0 or 1 status; it clears no
    ''' state of this object.
    ''' </summary>
    Public Function Close() As Integer
        Dim l() As String = New String() {}
        Return Me.Get_Dir_Files("/", l, False)
    End Function

End Class
