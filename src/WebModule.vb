Imports System.Net

''' <summary>
''' Where attached documents go: an FTP folder to upload to, and the web address that serves the
''' same folder. The shell sets these.
''' </summary>
Public Module WebModule
    Public MFTP_HostName_Docs As String = ""
    Public MFTP_UserName_Docs As String = ""
    Public MFTP_Password_Docs As String = ""
    Public MWeb_URL_Docs As String = ""

    ''' <summary>Uploads the file over FTP to remoteUrl. Returns "" or the error's message.</summary>
    Public Function UploadFile(ByVal localFile As String, ByVal remoteUrl As String, ByVal user As String, ByVal password As String) As String
        Try
            Using wc As New WebClient
                wc.Credentials = New NetworkCredential(user, password)
                wc.UploadFile(remoteUrl, localFile)
            End Using
            Return ""
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function
End Module
