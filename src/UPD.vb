Imports System.Net
Imports System.IO
Imports System.Web

Public Class UPD

    Dim request As System.Net.HttpWebRequest
    Dim response As System.Net.HttpWebResponse
    Dim BAK As System.Drawing.Bitmap
    Dim BAK2 As System.Drawing.Bitmap
    Dim fileName As String
    Dim buffer As Short = 10000
    Dim writeCounter As Integer = 0
    Dim blocks() As Boolean

    ''' <summary>
    ''' Copies the HTTP response body from addr into filename; returns an empty string on success,
    ''' or the exception message instead of throwing.
    ''' </summary>
    Public Function DownloadUpd(ByVal addr As String, ByVal filename As String)
        Dim length As Integer = 0
        Dim sock As Stream = Nothing
        Dim fs As FileStream = Nothing

        Try
            request = DirectCast(WebRequest.Create(addr), System.Net.HttpWebRequest)

            response = DirectCast(request.GetResponse(), System.Net.HttpWebResponse)
            sock = response.GetResponseStream()
            length = CInt(response.ContentLength)

            ' FileMode.Create overwrites any existing file, so a failure mid-copy leaves a partial
            ' file behind.
            fs = New FileStream(filename, FileMode.Create)
            Dim bytesRead As Integer = 1

            ' VB array bounds are inclusive, so this holds exactly buffer bytes, 10000 by default.
            Dim BR(buffer - 1) As Byte
            Do While (True)
                bytesRead = sock.Read(BR, 0, BR.Length)
                ' Read returns zero only at end of stream.
                If bytesRead <= 0 Then Exit Do
                fs.Write(BR, 0, bytesRead)
            Loop

            sock.Close()
            fs.Close()
            Return ""
        Catch ex As Exception
            Return ex.Message
        Finally
            ' Runs after success too; closing an already closed stream does nothing.
            If fs IsNot Nothing Then fs.Close()
            If sock IsNot Nothing Then sock.Close()
            If response IsNot Nothing Then response.Close()
        End Try
    End Function
End Class
