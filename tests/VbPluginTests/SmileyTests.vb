Imports System.IO
Imports SmileyForWLW
Imports WriterHost
Imports Xunit

Public Class SmileyTests
    ''' <summary>
    ''' The same SmileyInfo.txt beside the executable that AddCustomPictureSmiley appends to.
    ''' </summary>
    Private Shared ReadOnly dataFile As String = Path.Combine(Application.StartupPath, "SmileyInfo.txt")

    ''' <summary>
    ''' Deleted once before the class's tests so the first InsertSmiley load starts from a fresh
    ''' copy.
    ''' </summary>
    Shared Sub New()
        File.Delete(dataFile)
    End Sub

    <Fact>
    Public Sub MarkedSmileysAreInsertedOnceInOrder()
        Dim host As New PostEditorForm("<p>post</p>")
        Dim plugin As New Smiley
        Answer(Of InsertSmiley)(Sub(form)
                                     ' Marks MSN smileys 0 and 2 and Yahoo smiley 2, expected
                                     ' after the existing post text as Smile, Sad, Cool.
                                     ClickOn(ControlsOn(Of PictureBox)(form.tpMSN)(0))
                                     ClickOn(ControlsOn(Of PictureBox)(form.tpMSN)(2))
                                     ClickOn(ControlsOn(Of PictureBox)(form.tpYahoo)(2))
                                     form.btnInsert.PerformClick()
                                 End Sub, Sub() host.InsertContent(plugin))
        Assert.Equal("<p>post</p><image src='http://smileys.example/msn/smile.gif' alt='Smile'/>" &
                     "<image src='http://smileys.example/msn/sad.gif' alt='Sad'/>" &
                     "<image src='http://smileys.example/yahoo/cool.gif' alt='Cool'/>", host.PostHtml)

        ' Inserting again with nothing newly marked, then cancelling after marking Wink, must
        ' leave the post still ending with Cool: earlier marks are not inserted twice and cancel
        ' adds nothing.
        Answer(Of InsertSmiley)(Sub(form) form.btnInsert.PerformClick(), Sub() host.InsertContent(plugin))
        Answer(Of InsertSmiley)(Sub(form)
                                     ClickOn(ControlsOn(Of PictureBox)(form.tpMSN)(1))
                                     form.btnCancel.PerformClick()
                                 End Sub, Sub() host.InsertContent(plugin))
        Assert.EndsWith("cool.gif' alt='Cool'/>", host.PostHtml)
        ' Calling CreateContent directly and cancelling must return Cancel.
        Answer(Of InsertSmiley)(Sub(form) form.btnCancel.PerformClick(), Sub() Assert.Equal(DialogResult.Cancel, plugin.CreateContent(host, "")))
    End Sub

    <Fact>
    Public Sub CustomSmileyIsAddedToTheCustomTab()
        Dim host As New PostEditorForm("")
        ' -1 until the callback records the Custom tab's count on the test thread.
        Dim before As Integer = -1
        Answer(Of InsertSmiley)(Sub(form)
                                     before = form.tpCustom.Controls.Count
                                     ' An empty location adds no picture, so only the second add
                                     ' counts.
                                     Answer(Of AddCustomPictureSmiley)(Sub(add) add.btnAdd.PerformClick(), Sub() form.btnCustomSmileys.PerformClick())
                                     Answer(Of AddCustomPictureSmiley)(Sub(add)
                                                                           add.txtLocation.Text = "http://mine.example/me.png"
                                                                           add.txtTooltip.Text = "Me"
                                                                           add.btnAdd.PerformClick()
                                                                       End Sub, Sub() form.btnCustomSmileys.PerformClick())
                                     Assert.Equal(before + 1, form.tpCustom.Controls.Count)
                                     ClickOn(ControlsOn(Of PictureBox)(form.tpCustom).Last())
                                     form.btnInsert.PerformClick()
                                 End Sub, Sub() host.InsertContent(New Smiley))
        ' The added picture's tooltip becomes the alt text.
        Assert.Equal("<image src='http://mine.example/me.png' alt='Me'/>", host.PostHtml)
    End Sub

    <Fact>
    Public Sub FirstLoadCopiesTheDataFileAndReadsItsSectionsInOrder()
        ' Deleted again so this Show has to recreate the file.
        File.Delete(dataFile)
        Using form As New InsertSmiley
            ' Showing the form runs its load, which copies the data file and fills the tabs.
            form.Show()
            ' The recreated file must match the embedded SmileyInfo.txt resource byte for byte as
            ' text.
            Assert.Equal(New StreamReader(GetType(InsertSmiley).Assembly.GetManifestResourceStream("SmileyForWLW.SmileyInfo.txt")).ReadToEnd(), File.ReadAllText(dataFile))
            ' Each tab's tooltips are read from the ttYahoo component, in the order the data file
            ' lists them.
            Assert.Equal({"Smile", "Wink", "Sad"}, ControlsOn(Of PictureBox)(form.tpMSN).Select(Function(p) form.ttYahoo.GetToolTip(p)))
            Assert.Equal({"Happy", "Laughing", "Cool"}, ControlsOn(Of PictureBox)(form.tpYahoo).Select(Function(p) form.ttYahoo.GetToolTip(p)))
            Assert.Equal({"Bee", "Yin Yang"}, ControlsOn(Of PictureBox)(form.tpYahooHidden).Select(Function(p) form.ttYahoo.GetToolTip(p)))
            ' The freshly copied data file yields no custom pictures.
            Assert.Empty(form.tpCustom.Controls)
        End Using
    End Sub
End Class
