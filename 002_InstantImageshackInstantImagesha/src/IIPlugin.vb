' Uploads an image chosen by the user to an image hosting service from inside a writer plugin.
' CreateContent shows a settings form, keeps it in SEForm and, on OK, hands back that form's
' content string as the new post content. ImageShackRequest reads the chosen file path and the
' width and height from that same form, builds a multipart form-data POST by hand, writes it in
' chunks and returns the raw response text. CreateContent therefore has to run first, with a file
' picked, or ImageShackRequest reads from an unrelated form.
Imports System
Imports System.Data
Imports System.Text
Imports System.Net
Imports System.IO
Imports System.Windows.Forms

Imports WindowsLive.Writer.Api

''' <summary>
''' These attributes register the class with the writer host as an insertable content source; the
''' GUID is its identity there.
''' </summary>
<WriterPlugin("e195ee66-3bfc-4e4a-addc-63843ad84f0e", "Instant Imageshack", _
Description:="A simple plugin that will upload your image to www.imageshack.us (a free image hosting service) and insert it in your post.", _
PublisherUrl:="http://www.publisher.example")> _
<InsertableContentSource("Instant Imageshack")> _
Public Class IIPlugin
    Inherits ContentSource

    Dim OpenFileImage As New OpenFileDialog

    ''' <summary>
    ''' Replaced on every CreateContent call, so ImageShackRequest always reads the most recently
    ''' shown settings form.
    ''' </summary>
    Dim SEForm As New SettingsForm

    Public Done As Boolean = False
    Dim NC As String

    Public Overrides Function CreateContent(ByVal dialogOwner As System.Windows.Forms.IWin32Window, ByRef newContent As String) As System.Windows.Forms.DialogResult
        ' A fresh form on each call means earlier choices are not carried over.
        Dim SForm As New SettingsForm
        SEForm = SForm
        dialogOwner = SForm
        If SForm.ShowDialog() = DialogResult.OK Then
            newContent = SForm.ContentString
            Return DialogResult.OK
        Else
            Return DialogResult.Cancel
        End If
    End Function

    Public Function ImageShackRequest()
        Dim enc As New System.Text.UTF8Encoding
        Dim filename As String
        Dim safeFilename
        Dim myHttpWebRequest As HttpWebRequest
        Dim myHttpWebResponse As HttpWebResponse
        Dim responseStream As Stream
        Dim responseStreamReader As StreamReader
        Dim mystr As StringBuilder = New StringBuilder
        ' A file must already be chosen in the form shown by CreateContent, because OpenRead below
        ' reads from this path.
        filename = SEForm.OpenFileImage.FileName
        safeFilename = SEForm.OpenFileImage.SafeFileName
        myHttpWebRequest = WebRequest.Create("http://www.imageshack.us/upload_api.php")
        myHttpWebRequest.AllowAutoRedirect = True
        myHttpWebRequest.Accept = "*/*"
        myHttpWebRequest.UserAgent = "Mozilla/4.0 (compatible; MSIE 6.0; Windows NT 5.1; .NET CLR 1.0.3705)"
        myHttpWebRequest.KeepAlive = False
        myHttpWebRequest.Timeout = 30000
        myHttpWebRequest.Method = "POST"
        ' The boundary here must match every part separator below and the closing terminator in
        ' tailBytes.
        myHttpWebRequest.ContentType = "multipart/form-data; boundary=7cf2a327f01ae"
        '--------------------------
        mystr.Append("--7cf2a327f01ae" & vbCrLf)
        mystr.Append("Content-Disposition: form-data; name=""key""" & vbCrLf)
        mystr.Append(vbCrLf)
        mystr.Append("YOUR_IMAGESHACK_API_KEY" & vbCrLf)
        '--------------------------
        mystr.Append("--7cf2a327f01ae" & vbCrLf)
        mystr.Append("Content-Disposition: form-data; name=""optimage""" & vbCrLf)
        mystr.Append(vbCrLf)
        mystr.Append("1" & vbCrLf)
        '--------------------------
        mystr.Append("--7cf2a327f01ae" & vbCrLf)
        mystr.Append("Content-Disposition: form-data; name=""optsize""" & vbCrLf)
        mystr.Append(vbCrLf)
        ' For example, width 640 and height 480 give "640X480".
        mystr.Append(SEForm.NUD_Width.Value.ToString & "X" & SEForm.NUD_Height.Value.ToString & vbCrLf)
        '--------------------------
        mystr.Append("--7cf2a327f01ae" & vbCrLf)
        mystr.Append("Content-Disposition: form-data; name=""fileupload""; filename=""" & safeFilename & """" & vbCrLf)
        ' The type is sent as image/jpeg whatever the file's actual format.
        mystr.Append("Content-Type: image/jpeg" & vbCrLf)
        mystr.Append(vbCrLf)
        Dim binaryReader As BinaryReader
        binaryReader = New BinaryReader(File.OpenRead(filename))
        Dim fileBytes() As Byte = binaryReader.ReadBytes(binaryReader.BaseStream.Length)
        binaryReader.Close()

        ' The text head is UTF-8 encoded, then joined with the raw file bytes and the closing
        ' boundary. ContentLength must equal the sum of the three lengths.
        Dim headBytes() As Byte = enc.GetBytes(mystr.ToString)
        Dim tailBytes() As Byte = enc.GetBytes(vbCrLf & "--7cf2a327f01ae--" & vbCrLf)
        Dim requestBytes As Byte() = New Byte(headBytes.Length + fileBytes.Length + tailBytes.Length - 1) {}
        System.Buffer.BlockCopy(headBytes, 0, requestBytes, 0, headBytes.Length)
        System.Buffer.BlockCopy(fileBytes, 0, requestBytes, headBytes.Length, fileBytes.Length)
        System.Buffer.BlockCopy(tailBytes, 0, requestBytes, headBytes.Length + fileBytes.Length, tailBytes.Length)
        myHttpWebRequest.ContentLength = requestBytes.Length

        Dim newStream As Stream = myHttpWebRequest.GetRequestStream()
        Dim offset As Integer
        ' The chunk is a hundredth of the body, but at least 51200 bytes: 1,000,000 bytes gives
        ' 51200, while 10,000,000 gives 100000.
        Dim chunk As Integer = Math.Max(requestBytes.Length / 100, 51200)
        Dim UploadSize As Integer = 0
        Dim Size As Integer
        Try
            ' With 120000 bytes and 51200-byte chunks the writes are 51200, 51200 and 17600. The
            ' loop stops once offset reaches or passes the length.
            While offset < requestBytes.Length
                Size = Math.Min(chunk, requestBytes.Length - offset)
                UploadSize += Size
                newStream.Write(requestBytes, offset, Size)
                offset += chunk
            End While
        Finally
            ' Closing the request stream, even after a failed write, has to happen before
            ' GetResponse.
            newStream.Close()
        End Try
        myHttpWebResponse = myHttpWebRequest.GetResponse
        responseStream = myHttpWebResponse.GetResponseStream()
        responseStreamReader = New StreamReader(responseStream)
        Dim Data As String
        Try
            Data = responseStreamReader.ReadToEnd
        Finally
            responseStream.Close()
            responseStreamReader.Close()
        End Try
        ' The response text is returned unparsed.
        Return Data
    End Function
End Class
