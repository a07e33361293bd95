Imports System.Drawing.Imaging
Imports System.IO
Imports InstantImageshack.InstantImageshack
Imports WriterHost
Imports Xunit

''' <summary>
''' Tests IIPlugin uploads against a local UploadService process that the plug-in reaches as its
''' HTTP proxy.
''' </summary>
Public Class ImageUploadTests
    ''' <summary>
    ''' Port of both the local service and the proxy setting.
    ''' </summary>
    Private Const Port As Integer = 18089

    ''' <summary>
    ''' Writes a JPEG of the given size to the temp folder; seed 1 gives the same noise each run,
    ''' and random colour on every second pixel at quality 100 keeps files large enough for the
    ''' size-limit test.
    ''' </summary>
    Private Shared Function Picture(ByVal width As Integer, ByVal height As Integer, ByVal name As String) As String
        Dim file As String = Path.Combine(Path.GetTempPath(), name)
        Dim random As New Random(1)
        Using bmp As New Bitmap(width, height)
            For x As Integer = 0 To width - 1 Step 2
                For y As Integer = 0 To height - 1 Step 2
                    bmp.SetPixel(x, y, Color.FromArgb(random.Next(256), random.Next(256), random.Next(256)))
                Next
            Next
            Dim quality As New EncoderParameters(1)
            quality.Param(0) = New EncoderParameter(Encoder.Quality, 100L)
            ' Save with encoder parameters needs an ImageCodecInfo, so the JPEG encoder is found
            ' by its format GUID.
            bmp.Save(file, ImageCodecInfo.GetImageEncoders().First(Function(c) c.FormatID = ImageFormat.Jpeg.Guid), quality)
        End Using
        Return file
    End Function

    ''' <summary>Picks the file in the open-file dialog that SettingsForm shows as it loads.</summary>
    Private Shared Sub PickFile(ByVal dialog As Form, ByVal file As String)
        ' Searches every nested control of the open-file dialog, not just its top level.
        Dim controls As IEnumerable(Of Control) = AllControls(dialog)
        ' The file name box is the control of exactly type ComboBox with the editable DropDown
        ' style; the GetType check skips derived combo boxes.
        controls.OfType(Of ComboBox)().First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = file
        controls.OfType(Of Button)().First(Function(b) b.Text = "Open").PerformClick()
    End Sub

    Private Shared Function AllControls(ByVal parent As Control) As IEnumerable(Of Control)
        ' Each child comes before its own descendants, recursively; the parent itself is not
        ' included.
        Return parent.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function

    <Fact>
    Public Sub UploadsThePictureAndInsertsItsLink()
        ' Runs the service under mono with the port as its argument; stdout is redirected so the
        ' test can read its report lines.
        Dim service As Process = Process.Start(New ProcessStartInfo("mono", Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "UploadService.exe") & " " & Port) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Try
            ' Blocks until the service prints its first line, so no request is sent before it is
            ' listening.
            service.StandardOutput.ReadLine()
            ' Sends the plug-in's web requests through the local service.
            Environment.SetEnvironmentVariable("http_proxy", "http://127.0.0.1:" & Port)
            ' Mono reads http_proxy when the default proxy is first made; make it again from the variable.
            Net.WebRequest.DefaultWebProxy = Net.WebRequest.GetSystemWebProxy()
            Dim host As New PostEditorForm("")
            Dim plugin As New IIPlugin
            Dim file As String = Picture(800, 600, "upload.jpg")
            ' InsertContent first opens the file dialog, which the inner Answer handles, and then
            ' SettingsForm, which the outer one handles.
            Answer(Of SettingsForm)(Sub(form)
                                         ' The width spinner starts at the picked picture's width.
                                         Assert.Equal(800D, form.NUD_Width.Value)
                                         form.CBResolutions.Text = "320 X 320"
                                         form.BtnOK.PerformClick()
                                     End Sub, Sub() Answer(Of Form)(Sub(dialog) PickFile(dialog, file), Sub() host.InsertContent(plugin)))

            ' The service reports each upload: name, byte count, options and where it kept the
            ' file.
            Dim received As String = service.StandardOutput.ReadLine()
            Assert.StartsWith("Received upload.jpg (" & New FileInfo(file).Length & " bytes), optimage=1, optsize=320X320: kept as ", received)
            Dim kept As String = received.Substring(received.IndexOf("kept as ") + 8)
            Using scaled As New Bitmap(kept)
                ' Fitting 800x600 into 320x320 keeps the aspect: width 320, height 600*320/800 =
                ' 240.
                Assert.Equal(New Size(320, 240), scaled.Size)
            End Using
            ' The inserted HTML points at the service's /files/ copy of the kept file.
            Assert.Equal("<img src=""http://127.0.0.1:" & Port & "/files/" & Path.GetFileName(kept) & """ />", host.PostHtml)

            ' The plug-in's own request sends the picture and size chosen in the form it showed.
            Assert.Contains("<image_link>", plugin.ImageShackRequest())
            ' ImageShackRequest uploads again with the same picture and size, so the service
            ' reports a second identical line.
            Assert.StartsWith("Received upload.jpg (" & New FileInfo(file).Length & " bytes), optimage=1, optsize=320X320: kept as ", service.StandardOutput.ReadLine())
        Finally
            ' Kills the service even when an assertion fails.
            service.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub SizePresetsSetTheSpinnersAndDefaultRestoresThePicturesSize()
        ' 640x480 so the Default preset can be told apart from the 150 X 150 preset.
        Dim file As String = Picture(640, 480, "presets.jpg")
        Answer(Of SettingsForm)(Sub(form)
                                     Assert.Equal({640D, 480D}, {form.NUD_Width.Value, form.NUD_Height.Value})
                                     form.CBResolutions.Text = "150 X 150"
                                     Assert.Equal({150D, 150D}, {form.NUD_Width.Value, form.NUD_Height.Value})
                                     form.CBResolutions.Text = "Default"
                                     Assert.Equal({640D, 480D}, {form.NUD_Width.Value, form.NUD_Height.Value})
                                     form.BtnCancel.PerformClick()
                                 End Sub, Sub() Answer(Of Form)(Sub(dialog) PickFile(dialog, file), Sub() Assert.Equal(DialogResult.Cancel, (New IIPlugin).CreateContent(Nothing, ""))))
    End Sub

    <Fact>
    Public Sub PictureOfOnePointFiveMegabytesIsRefused()
        Dim host As New PostEditorForm("")
        Dim file As String = Picture(1600, 1600, "large.jpg")
        ' 1572864 is 1.5 * 1024 * 1024 bytes, the threshold the test name refers to.
        Assert.True(New FileInfo(file).Length >= 1572864)
        Dim refused As Boolean = False
        ' The outer Answer picks the file; the inner one waits for the form captioned "File size
        ' limit" and clicks its accept button.
        Answer(Of Form)(Sub(dialog) PickFile(dialog, file),
                        Sub() Answer(Of Form)(Sub(box)
                                                  refused = True
                                                  box.AcceptButton.PerformClick()
                                              End Sub, Sub() host.InsertContent(New IIPlugin), "File size limit"))
        Assert.True(refused)
        ' A refused picture inserts nothing into the post.
        Assert.Equal("", host.PostHtml)
    End Sub
End Class
