' Shows a modal picker of bullet images, fills it from a per-user text file, and builds HTML for
' the chosen image. On load the file is created from an embedded resource if it is missing. One
' shared reader is then read once, in order: LoadBullets puts the leading BULLET lines in the
' first tab, and LoadCustomImages puts the CUSTOM lines that follow in the second. Clicking a
' picture makes it the selection across both tabs, and Insert or a double-click turns it into
' image tags in strHTML and closes the dialog with OK.
Imports System.IO
Imports System.Reflection
Imports System.Text
Public Class InsertBullets
    ''' <summary>
    ''' Reader shared by the load handler, btnCustomBullets and both loaders; the loaders read from
    ''' wherever it stands, so its position decides which lines they see.
    ''' </summary>
    Private myFile As StreamReader
    ''' <summary>
    ''' Scratch holder for the current file line, reused by both loaders.
    ''' </summary>
    Private strURL As String
    Private strTooltip As String
    ''' <summary>
    ''' Result of the last Insert; it is rebuilt on each Insert and left for the code that shows
    ''' this form to read once the dialog returns OK.
    ''' </summary>
    Public strHTML As New StringBuilder

    Private Sub lblMSN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblMSN.Click
        Process.Start("http://www.websitebullets.com/")
    End Sub

    Private Sub lblYahoo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblYahoo.Click
        Process.Start("http://www.bulletsplugin.example")

    End Sub

    Private Sub lblYahooHidden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblYahooHidden.Click
        Process.Start("http://www.bulletsplugin.example/samples/bullets/bullets.msi")
    End Sub

    Private Sub btnInsert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInsert.Click
        ' Starting from a new builder means a second Insert replaces the first result instead of
        ' appending to it.
        strHTML = Nothing
        strHTML = New StringBuilder
        Dim i, j As Integer
        ' {0} is filled with the picture's ImageLocation, which is the URL taken from the file.
        Dim strImageTag As String = "<br /><img src='{0}' align='middle' />"

        ' Both pages are scanned the same way; the click handler leaves one picture selected, so
        ' normally one block is written, and with none selected strHTML stays empty.
        For Each pic As myPictureBox In tpMSN.Controls
            If pic.Selected Then
                If chkBlockQuote.Checked Then    'checks if checkbox is checked
                    strHTML.Append("<blockquote>")
                End If

                ' Each bullet is one image tag followed by the spaces. Each tag starts with a line
                ' break. With 5 bullets and 4 spaces this gives 5 tags and 20 &nbsp;.
                For i = 1 To Convert.ToInt32(nudBullets.Value)
                    strHTML.Append(String.Format(strImageTag, pic.ImageLocation))
                    ' A spaces value of 0 skips this loop and leaves bare image tags; a bullets
                    ' value of 0 writes nothing but the blockquote pair.
                    For j = 1 To Convert.ToInt32(nudSpaces.Value)
                        strHTML.Append("&nbsp;")
                    Next j
                Next

                If chkBlockQuote.Checked Then    'checks if checkbox is checked
                    strHTML.Append("</blockquote>")
                End If
            End If
        Next

        For Each pic As myPictureBox In tpCustom.Controls
            If pic.Selected Then
                If chkBlockQuote.Checked Then    'checks if checkbox is checked
                    strHTML.Append("<blockquote>")
                End If

                ' Example: 2 bullets, 3 spaces and blockquote on gives <blockquote>, tag, three
                ' &nbsp;, tag, three &nbsp;, </blockquote>.
                For i = 1 To Convert.ToInt32(nudBullets.Value)
                    strHTML.Append(String.Format(strImageTag, pic.ImageLocation))
                    For j = 1 To Convert.ToInt32(nudSpaces.Value)
                        strHTML.Append("&nbsp;")
                    Next j
                Next

                If chkBlockQuote.Checked Then
                    strHTML.Append("</blockquote>")
                End If
            End If
        Next

        ' Setting DialogResult closes a modal form; OK is returned even when nothing was selected.
        Me.DialogResult = Windows.Forms.DialogResult.OK

    End Sub

    Private Sub btnAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAbout.Click
        Dim frmAbout As New frmAbout
        frmAbout.ShowDialog()
        Me.Refresh()

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnCustomBullets_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCustomBullets.Click
        Try
            ' Switches to the page at index 1 first, because the clear below acts on SelectedTab
            ' while LoadCustomImages fills tpCustom.
            tbcTab.SelectedIndex = 1
            Dim frmCustomBullets As New AddCustomBullets
            frmCustomBullets.ShowDialog()

            myFile = Nothing
            ' Reopens the file the add dialog may have changed. The loop skips up to a fixed
            ' BULLET marker line and then drops one more line, leaving the reader where
            ' LoadCustomImages starts; if the marker is absent the reader ends at end of file and
            ' the page is left empty.
            myFile = New StreamReader(Application.UserAppDataPath & "\BulletInfoNew.txt")
            While myFile.Peek <> -1
                Dim strLine As String = myFile.ReadLine()
                If strLine = "BULLET=http://www.bulletsplugin.example/samples/bullets/042.gif" Then
                    strLine = myFile.ReadLine()
                    Exit While
                End If
            End While

            ' Copied to an array first, because Clear only removes the controls and disposing them
            ' while enumerating the live collection would change it mid-loop.
            Dim oldPictures As Control() = tbcTab.SelectedTab.Controls.Cast(Of Control)().ToArray()
            tbcTab.SelectedTab.Controls.Clear()
            For Each oldPicture As Control In oldPictures
                oldPicture.Dispose()
            Next

            LoadCustomImages()

        Catch ex As Exception
            Dim strErrorMessage As String
            strErrorMessage = "It seems like there could be a problem with the resource file located at " + Application.UserAppDataPath + ". By default, it should be called BulletInfoNew.txt. If the file is present there, please try renaming the file and try again. If renaming doesn't work, delete BulletInfoNew.txt and restart Windows Live Writer." & _
                        "If there are still any issues, feel free to contact support@bulletsplugin.example. Send the error message which follows after this message box. Simply press CTRL + C in the next messagebox that appears and send it in an email."
            MsgBox(strErrorMessage)
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, "Send this error message to support@bulletsplugin.example")
        Finally
            ' Runs on success and failure alike, so the file is never left open after this
            ' handler.
            If myFile IsNot Nothing Then
                myFile.Close()
            End If
            myFile = Nothing
        End Try

    End Sub

    Private Sub InsertBullets_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        ' Escape cancels the same way btnCancel does.
        If e.KeyCode = Keys.Escape Then
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
    End Sub

    Private Sub InsertBullets_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' On first run, seeds the per-user file from the embedded resource; an empty resource
            ' yields an empty file, and both tabs then stay empty.
            If Not File.Exists(Application.UserAppDataPath & "\BulletInfoNew.txt") Then
                Dim myWriteFile As StreamWriter = New StreamWriter(Application.UserAppDataPath & "\BulletInfoNew.txt")
                Dim myReadFile As StreamReader = New StreamReader([Assembly].GetExecutingAssembly().GetManifestResourceStream("BulletsForWLW.BulletInfoNew.txt"))

                If myReadFile.Peek() <> -1 Then
                    myWriteFile.Write(myReadFile.ReadToEnd)
                End If

                myReadFile.Close()
                myWriteFile.Close()

            End If

            ' LoadBullets must run before LoadCustomImages, since both consume the same reader in
            ' sequence.
            myFile = New StreamReader(Application.UserAppDataPath & "\BulletInfoNew.txt")
            LoadBullets()
            LoadCustomImages()

            myFile.Close()
            myFile.Dispose()

        Catch ex As Exception
            If myFile IsNot Nothing Then
                myFile.Close()
            End If
            Dim strErrorMessage As String
            strErrorMessage = "It seems like there could be a problem with the resource file located at " + Application.UserAppDataPath + ". By default, it should be called BulletInfoNew.txt. If the file is present there, please try renaming the file and try again. If renaming doesn't work, delete BulletInfoNew.txt and restart Windows Live Writer." & _
                            "If there are still any issues, feel free to contact support@bulletsplugin.example. Send the error message which follows after this message box. Simply press CTRL + C in the next messagebox that appears and send it in an email."
            MsgBox(strErrorMessage)
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, "Send this error message to support@bulletsplugin.example")
        End Try
    End Sub

    ''' <summary>
    ''' Reads consecutive lines starting with BULLET; the first line that doesn't is read and
    ''' dropped, so LoadCustomImages never sees it. A line shorter than seven characters makes
    ''' Substring throw, which the load handler's Catch reports.
    ''' </summary>
    Private Sub LoadBullets()
        Dim i As Integer = 0
        Dim intLeft As Integer
        Dim intTop As Integer = 10
        intLeft = 0

        While myFile.Peek <> -1
            strURL = myFile.ReadLine()
            If Not strURL.StartsWith("BULLET") Then
                Exit While
            End If

            ' Index 7 skips the six-letter tag and the character after it.
            strURL = strURL.Substring(7)
            Dim pic As New myPictureBox
            pic.ImageLocation = strURL
            AddHandler pic.Click, AddressOf myPictureBox_Click
            AddHandler pic.MouseEnter, AddressOf myPictureBox_MouseEnter
            AddHandler pic.MouseLeave, AddressOf myPictureBox_MouseLeave
            AddHandler pic.DoubleClick, AddressOf myPictureBox_DoubleClick
            ' Names restart at Pic0 in each tab, so they are unique only within a page.
            pic.Name = "Pic" & i
            pic.Visible = True
            pic.BackColor = Color.White
            pic.Width = 45
            pic.Height = 30
            pic.Padding = New Padding(15, 8, 5, 5)

            ' Six per row. Columns are at x = 10 + 60*intLeft (10 to 310). Rows are 32 apart, so
            ' i = 6 starts row two at intTop = 42.
            If intLeft = 6 Then
                intLeft = 0
                intTop = 10 + (32 * (i \ 6))
            End If

            pic.Left = 10 + (intLeft * 60)
            intLeft = intLeft + 1
            pic.Top = intTop
            tpMSN.Controls.Add(pic)
            i = i + 1
        End While
    End Sub

    ''' <summary>
    ''' Reads consecutive CUSTOM lines from the reader's current position into tpCustom and stops at
    ''' the first other line, which is consumed.
    ''' </summary>
    Private Sub LoadCustomImages()
        Dim i As Integer = 0
        Dim intLeft As Integer
        Dim intTop As Integer = 10

        intLeft = 0

        While myFile.Peek() <> -1
            strURL = myFile.ReadLine()
            If Not strURL.StartsWith("CUSTOM") Then
                Exit While
            End If

            strURL = strURL.Substring(7)

            Dim pic As New myPictureBox
            pic.ImageLocation = strURL
            AddHandler pic.MouseEnter, AddressOf myPictureBox_MouseEnter
            AddHandler pic.MouseLeave, AddressOf myPictureBox_MouseLeave
            AddHandler pic.Click, AddressOf myPictureBox_Click
            AddHandler pic.DoubleClick, AddressOf myPictureBox_DoubleClick
            pic.Name = "Pic" & i
            pic.Visible = True
            pic.BackColor = Color.White
            pic.Width = 45
            pic.Height = 50
            pic.Padding = New Padding(10)

            ' Columns are 55 apart and rows 60 apart, with every top shifted down 4: the first row
            ' sits at 14, and i = 6 gives intTop 70 and a top of 74.
            If intLeft = 6 Then
                intLeft = 0
                intTop = 10 + (60 * (i \ 6))
            End If

            pic.Left = 10 + (intLeft * 55)
            intLeft = intLeft + 1
            pic.Top = 4 + intTop
            tpCustom.Controls.Add(pic)
            i = i + 1
        End While

    End Sub

    Private Sub myPictureBox_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Only BackColor is touched here, so a plain PictureBox cast is enough.
        Dim pic As PictureBox = sender
        pic.BackColor = Color.LightGray
    End Sub

    Private Sub myPictureBox_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim pic As myPictureBox = sender
        ' A selected picture keeps its gray highlight when the mouse leaves.
        If Not pic.Selected Then
            pic.BackColor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' Clears every picture in both tabs before marking the sender, which keeps a single selection
    ''' across the two pages.
    ''' </summary>
    Private Sub myPictureBox_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim pic As myPictureBox = sender

        For Each myPic As myPictureBox In tpMSN.Controls
            myPic.Selected = False
            myPic.BackColor = Color.White
        Next

        For Each myPic As myPictureBox In tpCustom.Controls
            myPic.Selected = False
            myPic.BackColor = Color.White
        Next

        pic.Selected = True
        pic.BackColor = Color.LightGray
    End Sub

    ''' <summary>
    ''' Marks the sender and reuses the Insert handler, so a double-click inserts at once and closes
    ''' the dialog.
    ''' </summary>
    Private Sub myPictureBox_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim pic As myPictureBox = sender
        pic.Selected = True
        pic.BackColor = Color.LightGray
        btnInsert_Click(sender, e)
    End Sub

    Private Sub tabPages_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles tpMSN.Scroll
        ' Repaints the first tab page when it scrolls.
        tpMSN.Refresh()
    End Sub

End Class
