Imports System.IO
Imports BulletsForWLW
Imports WriterHost
Imports Xunit

''' <summary>
''' Drives InsertBullets through the host's InsertContent, answering each modal form from the test
''' thread.
''' </summary>
Public Class BulletsTests
    ''' <summary>
    ''' Base URL every built-in bullet's img src is expected to start with.
    ''' </summary>
    Private Const Url As String = "http://www.bulletsplugin.example/samples/bullets/"

    ''' <summary>
    ''' Runs once before the class's tests so they start with no saved custom bullets; File.Delete
    ''' ignores a missing file.
    ''' </summary>
    Shared Sub New()
        File.Delete(Path.Combine(Application.UserAppDataPath, "BulletInfoNew.txt"))
    End Sub

    <Fact>
    Public Sub SelectedBulletIsInsertedWithCountSpacesAndBlockquote()
        Dim host As New PostEditorForm("")
        Answer(Of InsertBullets)(Sub(form)
                                      ' Clicking bullet 0 and then bullet 1 leaves only bullet 1
                                      ' (007.gif) selected.
                                      ClickOn(ControlsOn(Of myPictureBox)(form.tpMSN)(0))
                                      ClickOn(ControlsOn(Of myPictureBox)(form.tpMSN)(1))
                                      form.nudBullets.Value = 2
                                      form.nudSpaces.Value = 3
                                      form.chkBlockQuote.Checked = True
                                      form.btnInsert.PerformClick()
                                  End Sub, Sub() host.InsertContent(New Bullets))
        ' One bullet is a line break, the image and one &nbsp; per nudSpaces (3); nudBullets 2
        ' repeats it, and chkBlockQuote wraps both in blockquote tags.
        Dim bullet As String = "<br /><img src='" & Url & "007.gif' align='middle' />&nbsp;&nbsp;&nbsp;"
        Assert.Equal("<blockquote>" & bullet & bullet & "</blockquote>", host.PostHtml)

        ' Cancel must leave the post exactly as the first insertion left it.
        Answer(Of InsertBullets)(Sub(form) form.btnCancel.PerformClick(), Sub() host.InsertContent(New Bullets))
        Assert.Equal("<blockquote>" & bullet & bullet & "</blockquote>", host.PostHtml)
    End Sub

    <Fact>
    Public Sub CustomBulletIsAddedAndSelectionStaysExclusiveAcrossTabs()
        Dim host As New PostEditorForm("")
        Answer(Of InsertBullets)(Sub(form)
                                      Dim before As Integer = form.tpCustom.Controls.Count
                                      ' Adding with an empty location adds nothing, so only the
                                      ' next add raises the count by one.
                                      Answer(Of AddCustomBullets)(Sub(add) add.btnAdd.PerformClick(), Sub() form.btnCustomBullets.PerformClick())
                                      Answer(Of AddCustomBullets)(Sub(add)
                                                                      add.txtLocation.Text = "http://mine.example/dot.gif"
                                                                      add.btnAdd.PerformClick()
                                                                  End Sub, Sub() form.btnCustomBullets.PerformClick())
                                      Assert.Equal(before + 1, form.tpCustom.Controls.Count)
                                      Dim mine As myPictureBox = ControlsOn(Of myPictureBox)(form.tpCustom).Last()
                                      Assert.Equal("http://mine.example/dot.gif", mine.ImageLocation)

                                      ClickOn(mine)
                                      ' Selecting an MSN bullet must clear the custom one on the
                                      ' other tab, back to a white background.
                                      ClickOn(ControlsOn(Of myPictureBox)(form.tpMSN)(4))
                                      Assert.False(mine.Selected)
                                      Assert.Equal(Color.White, mine.BackColor)
                                      form.nudBullets.Value = 1
                                      form.chkBlockQuote.Checked = False
                                      form.btnInsert.PerformClick()
                                  End Sub, Sub() host.InsertContent(New Bullets))
        ' Only MSN bullet 4 (042.gif) is inserted, once, without a blockquote.
        Assert.StartsWith("<br /><img src='" & Url & "042.gif' align='middle' />", host.PostHtml)
        Assert.DoesNotContain("mine.example", host.PostHtml)
    End Sub
End Class
