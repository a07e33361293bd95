Imports System.Net       'Library for the WebRequest function
Imports System.Text      'Library for the Encoding class
Imports System.Xml       'Use XML files
Imports System.IO        'File and stream library
Imports System.ComponentModel 'Add component model library 
Imports System.Threading 'Thread library

Public Class SettingsForm

    '-- Properties --'
    Private newPropertyValue As String
    ''' <summary>
    ''' These hold the picked image's original width and height, used by the "Default" choice.
    ''' </summary>
    Private ImageWidthValue As String
    Private ImageHeightValue As String
    ''' <summary>
    ''' Holds the img tag built from the upload response.
    ''' </summary>
    Private ContentStringValue As String
    'Open FileDialog properties
    Friend OpenFileImage As New OpenFileDialog()


    '///////////////////////////////////////////////////////////
    '-- Methods --'
    '///////////////////////////////////////////////////////////

    '-- Define the public string properties --'

    'Image width property
    Public Property ImageWidth As String
        Get
            ' Get returns the spinner's current value. Set only stores the image's own size, which
            ' "Default" restores.
            Return NUD_Width.Value
        End Get
        Set(value As String)
            ImageWidthValue = value
        End Set
    End Property

    'Image height property
    Public Property ImageHeight As String
        Get
            ' Like ImageWidth, Get reads the spinner and Set keeps the original height.
            Return NUD_Height.Value
        End Get
        Set(value As String)
            ImageHeightValue = value
        End Set
    End Property

    'Content string
    Public Property ContentString As String
        Get
            Return ContentStringValue
        End Get
        Set(value As String)
            ContentStringValue = value
        End Set
    End Property

    ''' <summary>
    ''' Starts the http request to imageshack
    ''' </summary>
    ''' <returns>Object: image link </returns>
    Public Function ImageShackRequest()

        '//////////////////////////////////////////////////////////////////////
        '-- Http request --'
        '//////////////////////////////////////////////////////////////////////

        '-- Write the http request --'

        Dim encoding As New System.Text.UTF8Encoding()
        Dim sb As New System.Text.StringBuilder

        'Get the file location and file name from the open file dialog
        Dim FileLocation As String = OpenFileImage.FileName       'fill this string with the location of you image
        ' Only the bare file name is sent to the server, never the local path.
        Dim FileName As String = OpenFileImage.SafeFileName       'no location

        Dim http_request As HttpWebRequest = WebRequest.Create("http://www.imageshack.us/upload_api.php")
        http_request.AllowAutoRedirect = True
        http_request.Accept = "*/*"
        http_request.UserAgent = "Mozilla/4.0 (compatible; MSIE 6.0; Windows NT 5.1; .NET CLR 1.0.3705)"
        ' The connection is closed after this one response.
        http_request.KeepAlive = False
        ' Timeout is in milliseconds: 30 seconds for getting the request stream and the response.
        http_request.Timeout = 30000
        http_request.Method = "POST"
        ' The boundary here must match every "--7cf2a327f01ae" line in the body and in TailBuffer;
        ' change all of them together.
        http_request.ContentType = "multipart/form-data; boundary=7cf2a327f01ae"

        '-- Report progress and change statusstrip text --'
        BackgroundWorker1.ReportProgress(5)

        ''''''''''''''''''''''''''''''''''''''''''''''''''''
        '-- Construct the whole request --'
        ''''''''''''''''''''''''''''''''''''''''''''''''''''

        '-- Padding the beginning of the request
        sb.Append("--7cf2a327f01ae" + vbCrLf)

        '-- Adding the data to the request body: key --'
        'For more settings see imageshack API
        sb.Append("Content-Disposition: form-data; name=""key""" + vbCrLf)
        ' The blank line separates a part's headers from its value, as the multipart format
        ' requires.
        sb.Append(vbCrLf)
        sb.Append("YOUR_IMAGESHACK_API_KEY" + vbCrLf)

        sb.Append("--7cf2a327f01ae" + vbCrLf)

        '-- Adding the data to the request body: Image optimiser --'
        'For more settings see imageshack API
        sb.Append("Content-Disposition: form-data; name=""optimage""" + vbCrLf)
        sb.Append(vbCrLf)              'Start new line
        sb.Append("1" + vbCrLf)

        sb.Append("--7cf2a327f01ae" + vbCrLf)

        '-- Adding the data to the request body: Image size --'
        'For more settings see imageshack API
        sb.Append("Content-Disposition: form-data; name=""optsize""" + vbCrLf)
        sb.Append(vbCrLf)              'New line
        ' Sends the size as width X height with no spaces, e.g. "640X640".
        sb.Append(String.Format("{0}X{1}", NUD_Width.Value, NUD_Height.Value) + vbCrLf)

        sb.Append("--7cf2a327f01ae" + vbCrLf)

        '-- Adding the data to the request body: Image --'
        sb.Append("Content-Disposition: form-data; name=""fileupload""; filename=""" + FileName + """" + vbCrLf)
        sb.Append("Content-Type: image/jpeg" + vbCrLf)
        sb.Append(vbCrLf)

        '-- Read the image file and get the pixels --'
        Dim br As BinaryReader = New BinaryReader(File.OpenRead(FileLocation))
        ' The whole file is read into memory; Load limits it to under 1.5 MB.
        Dim FileBuffer As Byte() = br.ReadBytes(br.BaseStream.Length)
        br.Close()

        '-- Report progress and change statusstrip text --'
        BackgroundWorker1.ReportProgress(10)

        '-- The String content of Buffer before Image --'
        Dim HeadContent As String = sb.ToString()

        '-- Byte content of Buffer before image --'
        Dim HeadBuffer As Byte() = encoding.GetBytes(HeadContent)

        '-- Bytes after Image --'
        Dim TailBuffer As Byte() = encoding.GetBytes(vbCrLf + "--7cf2a327f01ae--" + vbCrLf)

        '-- Create buffer which contains Header Buffer + Image buffer + Tailbuffer -- 
        Dim Buffer As Byte() = New Byte(HeadBuffer.Length + FileBuffer.Length + TailBuffer.Length - 1) {}
        ' The order is header, then image bytes, then the closing boundary. Each copy starts where
        ' the previous one ended.
        Array.Copy(HeadBuffer, 0, Buffer, 0, HeadBuffer.Length)
        Array.Copy(FileBuffer, 0, Buffer, HeadBuffer.Length, FileBuffer.Length)
        Array.Copy(TailBuffer, 0, Buffer, HeadBuffer.Length + FileBuffer.Length, TailBuffer.Length)

        '-- Set content length --'
        http_request.ContentLength = Buffer.Length

        '-- Write data to the server --'
        '-- Get output stream --'
        Dim output_stream As Stream = http_request.GetRequestStream()

        ' Each write sends 1% of the body or 51200 bytes, whichever is larger. For a 1,000,000
        ' byte body, 1% is 10,000, so 51200 is used and the body goes out in 20 writes.
        Dim chunk_size As Integer = CInt(Math.Max(Buffer.Length / 100, 51200))
        Dim offset As Integer = 0
        Dim bytesWritten As Integer
        Dim totalBytesWritten As Integer = 0

        '-- Read data and write to output buffer --'
        Try
            While bytesWritten < Buffer.Length
                'get minimum of chunksize and number of bytes left to write
                Dim numBytesToWrite As Integer = Math.Min(chunk_size, Buffer.Length - bytesWritten)
                'update number of bytes written
                totalBytesWritten += numBytesToWrite
                output_stream.Write(Buffer, bytesWritten, numBytesToWrite)
                ' This steps by the full chunk size; the last write is cut short by Math.Min above, so
                ' the loop ends once the whole buffer is sent.
                bytesWritten += chunk_size

            End While
        Finally
            ' The bytes written must add up to ContentLength, or the request fails when the stream is
            ' closed.
            output_stream.Close()
        End Try

        '-- Report progress and change statusstrip text --'
        BackgroundWorker1.ReportProgress(20)

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '-- Get the response from the http request --'

        'create the response
        Dim response As HttpWebResponse = http_request.GetResponse

        '-- Create response string --'
        Dim response_stream As Stream = response.GetResponseStream
        Dim sr As New StreamReader(response_stream)
        Dim result As String
        Try
            result = sr.ReadToEnd
        Finally
            '-- Close the response --'
            response_stream.Close()
            sr.Close()
        End Try

        '-- Report progress and change statusstrip text --'
        BackgroundWorker1.ReportProgress(90)

        '-- Return the http request --'
        Return result


    End Function

    Private Sub CBResolutions_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBResolutions.SelectedIndexChanged

        ' This matches on the item text, so these cases must equal the combo box items exactly.
        ' The empty item matches no case and changes nothing.
        Select Case CBResolutions.Text
            Case "Default"
                ' Restores the picked image's own dimensions, saved in Load.
                NUD_Height.Value = ImageHeightValue
                NUD_Width.Value = ImageWidthValue
            ' Custom leaves the spinners as they are so the user can type any size.
            Case "Custom"

            Case "100 X 100"
                NUD_Height.Value = 100
                NUD_Width.Value = 100
            Case "150 X 150"
                NUD_Height.Value = 150
                NUD_Width.Value = 150
            Case "320 X 320"
                NUD_Height.Value = 320
                NUD_Width.Value = 320
            Case "640 X 640"
                NUD_Height.Value = 640
                NUD_Width.Value = 640
            Case "800 X 800"
                NUD_Height.Value = 800
                NUD_Width.Value = 800
            Case "1024 X 1024"
                NUD_Height.Value = 1024
                NUD_Width.Value = 1024
            Case "1280 X 1280"
                NUD_Height.Value = 1280
                NUD_Width.Value = 1280
            Case "1600 X 1600"
                NUD_Height.Value = 1600
                NUD_Width.Value = 1600
        End Select
    End Sub

    '-- Start the runworkerasync get the digest --'
    Private Sub BtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOK.Click

        'Enable the TSPRogress bar
        TSProgress1.Enabled = True
        'Make the progressbar visible
        TSProgress1.Visible = True
        'Add tekst to the bottom left
        TSLabel1.Text = "Status: working..."

        '-- Check if the BackgroundWorker is busy --'
        If BackgroundWorker1.IsBusy <> True Then
            '-- Start ascynchronous operation --'
            BackgroundWorker1.RunWorkerAsync()         'Start my asynchronous operation

            'Disable the after clicking once            
            BtnOK.Enabled = False

        Else
            MsgBox("I'm busy")

        End If
    End Sub

    'Start a new thread to send the request
    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        ' Any failure here, such as a network error, bad XML or a missing image_link element,
        ' shows the exception and cancels the dialog.
        Try
            'Create apps data dir(local disk)    
            If Not (System.IO.Directory.Exists(System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\Instant Imageshack")) Then
                System.IO.Directory.CreateDirectory(System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\Instant Imageshack")



            End If

            ' The response is saved to disk first and then loaded from that file as XML.
            Dim ResponseLocation As String = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\Instant Imageshack\ISResponse.xml"

            'Put the response in a file
            Dim imageshackresponse As String = ImageShackRequest()
            System.IO.File.WriteAllText(ResponseLocation, imageshackresponse)

            '-- Load xml file to program --'
            Dim doc As XmlDocument = New XmlDocument
            ' With no resolver, loading the response never fetches external DTDs or entities it
            ' refers to.
            doc.XmlResolver = Nothing
            doc.Load(ResponseLocation)

            '-- Attributes of img link tag --'
            ContentString = String.Format("<img src={0}{1}{0} />", Chr(34), doc.GetElementsByTagName("image_link").Item(0).InnerText)

            Me.DialogResult = DialogResult.OK
        Catch ex As Exception
            MessageBox.Show(ex.ToString, "Exception", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.DialogResult = DialogResult.Cancel
        Finally
        End Try
    End Sub

    Private Sub SettingsForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        OpenFileImage.Filter = "JPG files|*.jpg"

        Dim result As DialogResult = OpenFileImage.ShowDialog()
        If result = Windows.Forms.DialogResult.OK Then
            'Check if the image is not exceeding 1.5 megabytes
            'Made non asynchronous due to the fact that the framework only uses one
            'background thread
            Dim MyFi As New System.IO.FileInfo(OpenFileImage.FileName)
            Dim myFileSize As Long = MyFi.Length
            ' 1572864 bytes is 1.5 × 1024 × 1024, so a file of exactly 1.5 MB is rejected too.
            If myFileSize >= 1572864 Then
                MessageBox.Show("Maximum image size allowed = 1.5 megabytes", "File size limit", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.DialogResult = DialogResult.Cancel        'Close the form to avoid server disconnect
            End If

            'Get the width and height of the image
            Dim img_image As New Bitmap(OpenFileImage.FileName)
            ' The spinners allow at most 100000, so a larger image dimension throws here.
            NUD_Width.Value = img_image.Width
            NUD_Height.Value = img_image.Height

            'fill width and height valuers
            ImageWidth = img_image.Width
            ImageHeight = img_image.Height
            img_image.Dispose()

            'Set combobox
            CBResolutions.Text = "Default"
        Else
            ' Cancelling the file picker cancels the whole dialog.
            Me.DialogResult = DialogResult.Cancel
        End If

    End Sub

    Private Sub BackgroundWorker1_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorker1.ProgressChanged
        ' The worker reports 5, 10, 20 and 90, all within the bar's 0 to 100 range.
        TSProgress1.Value = e.ProgressPercentage
    End Sub
End Class
