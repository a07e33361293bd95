' Builds a smiley picker dialog. On load it makes sure SmileyInfo.txt exists beside the
' executable, copying it from an embedded resource if it is missing, then reads that file once
' through the shared reader to fill four tab pages with clickable picture boxes. Each loader reads
' pairs of lines, an image line with its section prefix and then a tooltip line, and stops at the
' first line with another prefix. Clicking a picture toggles its grey selection colour. Insert
' turns every grey picture into an image tag, gathers them in strHTML and closes the dialog with
' OK so the caller can read the result.
Imports System.Drawing.Icon
Imports System.IO
Imports System.Text

Public Class InsertSmiley
    ''' <summary>
    ''' One reader is shared by all the loaders, so each loader picks up where the previous one
    ''' stopped; the loaders must run in the same order as the file's sections.
    ''' </summary>
    Dim myFile As StreamReader
    ''' <summary>
    ''' Scratch values that the loaders overwrite for each entry.
    ''' </summary>
    Private strURL, strTooltip As String
    ''' <summary>
    ''' Public so the caller can read the generated markup after the dialog returns OK.
    ''' </summary>
    Public strHTML As New StringBuilder

    Private Sub lblMSN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblMSN.Click
        ' Opens the page in the default browser.
        System.Diagnostics.Process.Start("http://messenger.msn.com/Resource/Emoticons.aspx")
    End Sub

    Private Sub lblYahoo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblYahoo.Click
        System.Diagnostics.Process.Start("http://messenger.yahoo.com/emoticons.php")
    End Sub

    Private Sub lblYahooHidden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblYahooHidden.Click
        System.Diagnostics.Process.Start("http://messenger.yahoo.com/hiddenemoticons.php")
    End Sub

    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click
        System.Diagnostics.Process.Start("http://blog.example/archive/tags/Blogging+Tools/default.aspx")
    End Sub

    Private Sub btnInsert_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnInsert.Click
        ' A new builder is used so that markup from an earlier Insert is not carried over.
        strHTML = Nothing
        strHTML = New StringBuilder

        Dim pic As PictureBox
        ' Each control on these tabs is cast to PictureBox, so any other kind of control placed
        ' there would make the loop throw.
        For Each pic In tpMSN.Controls
            If pic.BackColor = Color.LightGray Then
                strHTML.Append(ConstructHTML(pic))
            End If
        Next
        For Each pic In tpYahoo.Controls
            If pic.BackColor = Color.LightGray Then
                strHTML.Append(ConstructHTML(pic))
            End If
        Next
        For Each pic In tpYahooHidden.Controls
            If pic.BackColor = Color.LightGray Then
                strHTML.Append(ConstructHTML(pic))

            End If
        Next
        For Each pic In tpCustom.Controls
            If pic.BackColor = Color.LightGray Then
                strHTML.Append(ConstructHTML(pic))
            End If
        Next

        ' Setting DialogResult closes a modal form, which hands control back to the caller that
        ' reads strHTML.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Function ConstructHTML(ByRef pic As PictureBox) As String
        Dim strImageTag As String = "<image src='{0}' alt='{1}'/>"
        ' Only the tooltip is HTML-encoded for the alt text; ImageLocation is inserted as it
        ' stands.
        strImageTag = String.Format(strImageTag, pic.ImageLocation, Net.WebUtility.HtmlEncode(Me.ttYahoo.GetToolTip(pic)))
        ' Deselects the picture as it is emitted, so the grids are clear when the dialog is
        ' reopened.
        pic.BackColor = Color.White
        Return strImageTag
    End Function

    Private Sub btnAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAbout.Click
        Dim frmAbout As New frmAbout
        frmAbout.ShowDialog()
        ' Repaints after the modal About dialog closes.
        Me.Refresh()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub btnCustomSmileys_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCustomSmileys.Click
        Try
            ' Switches to the fourth tab before the dialog opens; the later clearing and reloading
            ' act on whichever tab is selected.
            tbcTab.SelectedIndex = 3
            Dim addcustom As New AddCustomPictureSmiley
            addcustom.ShowDialog()

            myFile = Nothing
            ' The file is reopened from the start so the reader can be moved forward to the custom
            ' section.
            myFile = New StreamReader(Application.StartupPath & "\SmileyInfo.txt")
            Dim strFirst As String
            While myFile.Peek <> -1
                strFirst = myFile.ReadLine()
                ' Skips lines up to and including this marker line, and then one more line, which
                ' is taken as the marker's tooltip line.
                If strFirst = "TOOLTIP=Yin Yang" Then
                    strFirst = myFile.ReadLine()
                    Exit While
                End If
            End While

            Dim oldPictures As Control() = Me.tbcTab.SelectedTab.Controls.Cast(Of Control)().ToArray()
            Me.tbcTab.SelectedTab.Controls.Clear()
            For Each oldPicture As Control In oldPictures
                ' The tooltip is removed before disposal so the ToolTip component keeps no
                ' reference to the disposed picture.
                Me.ttYahoo.SetToolTip(oldPicture, Nothing)
                oldPicture.Dispose()
            Next
            ' Rebuilds the selected tab from the reader's current position, so entries added in
            ' the dialog show up.
            LoadCustomImages()

        Catch ex As Exception
            Dim fixBug As String = "It seems like there could be a problem with the resource file located at " & Application.StartupPath & ". By default, it should be called SmileyInfo.txt. " & _
            "If the file is present there, please try renaming the file and try again. If renaming doesn't work, delete SmileyInfo.txt and restart Windows Live Writer." & _
            "If there are still any issues, feel free to contact support@contact.example. Send the error message which follows after this message box. Simply press CTRL + C in the next messagebox that appears and send it in an email."
            MsgBox(fixBug)
            MsgBox((ex.Message & vbNewLine & ex.StackTrace), vbCritical, "Send this error message to support@contact.example")
        Finally
            If myFile IsNot Nothing Then
                myFile.Close()
            End If
            ' Closing in Finally releases the file even after an error, so the next load can open
            ' it again.
            myFile = Nothing
        End Try
    End Sub

    Private Sub InsertSmiley_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            If Not System.IO.File.Exists(Application.StartupPath & "\SmileyInfo.txt") Then
                ' On first run the default list is copied from the embedded resource, so the
                ' loaders below always have a file to read.
                Dim myStreamWriter As New System.IO.StreamWriter(Application.StartupPath & "\SmileyInfo.txt")
                Dim myStreamReader As New System.IO.StreamReader(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("SmileyForWLW.SmileyInfo.txt"))
                If myStreamReader.Peek <> -1 Then
                    myStreamWriter.Write(myStreamReader.ReadToEnd)
                End If
                myStreamReader.Close()
                myStreamWriter.Close()
            End If

            myFile = New StreamReader(Application.StartupPath & "\SmileyInfo.txt")
            ' The order matches the section order in the file, because each loader starts where
            ' the previous one stopped.
            LoadMSNImages()
            LoadYahooImages()
            LoadYahooHiddenImages()
            LoadCustomImages()

            myFile.Close()
            myFile.Dispose()
        Catch ex As Exception
            If myFile IsNot Nothing Then
                myFile.Close()
            End If
            Dim fixBug As String = "It seems like there could be a problem with the resource file located at " & Application.StartupPath & ". By default, it should be called SmileyInfo.txt. " & _
            "If the file is present there, please try renaming the file and try again. If renaming doesn't work, delete SmileyInfo.txt and restart Windows Live Writer." & _
            "If there are still any issues, feel free to contact support@contact.example. Send the error message which follows after this message box. Simply press CTRL + C in the next messagebox that appears and send it in an email."
            MsgBox(fixBug)
            MsgBox((ex.Message & vbNewLine & ex.StackTrace), vbCritical, "Send this error message to support@contact.example")
        End Try
    End Sub

    Private Sub LoadMSNImages()
        Dim iCount, intLeft, intTop As Integer
        iCount = 0
        intTop = 0
        intLeft = 0

        While myFile.Peek <> -1
            strURL = myFile.ReadLine
            ' The line that ends this section is read here and then dropped, so the next loader
            ' starts at the line after it.
            If Not strURL.StartsWith("MSN") Then Exit While
            ' Removes the prefix and one separator character; for example "MSN" plus the separator
            ' is 4 characters.
            strURL = strURL.Substring(4)
            Dim m As New myPictureBox
            m.ImageLocation = strURL
            AddHandler m.Click, AddressOf Me.myPictureBox_Click
            m.Name = "Pic" & iCount
            m.Visible = True
            m.BackColor = Color.White
            m.Width = 45
            m.Height = 30
            m.Padding = New System.Windows.Forms.Padding(10, 5, 5, 5)
            ' Seven pictures fit in each row. When the eighth arrives (iCount 7), intLeft goes
            ' back to 0 and intTop becomes 32 * (7 \ 7) = 32, so it sits at Left 10, Top 32; at
            ' iCount 14 Top becomes 64.
            If intLeft = 7 Then
                intLeft = 0
                intTop = 32 * (iCount \ 7)
            End If
            ' Column spacing is 56 pixels, so columns start at 10, 66, 122 and so on.
            m.Left = 10 + intLeft * 56
            intLeft += 1
            m.Top = intTop
            strTooltip = myFile.ReadLine
            ' Removes an 8-character key prefix such as "TOOLTIP=" from the tooltip line.
            strTooltip = strTooltip.Substring(8)
            Me.ttYahoo.SetToolTip(m, strTooltip)
            Me.tpMSN.Controls.Add(m)
            iCount += 1
        End While
    End Sub

    Private Sub LoadYahooImages()
        Dim iCount, intLeft, intTop As Integer
        iCount = 0
        intTop = 0
        intLeft = 0

        While myFile.Peek <> -1
            strURL = myFile.ReadLine
            If Not strURL.StartsWith("YAHOO") Then Exit While
            ' Removes "YAHOO" plus one separator character.
            strURL = strURL.Substring(6)
            Dim m As New myPictureBox
            m.ImageLocation = strURL
            AddHandler m.Click, AddressOf Me.myPictureBox_Click
            m.Name = "Pic" & iCount
            m.Visible = True
            m.BackColor = Color.White
            m.Width = 45
            m.Height = 30
            m.Padding = New System.Windows.Forms.Padding(10, 5, 5, 5)
            If intLeft = 7 Then
                intLeft = 0
                intTop = 32 * (iCount \ 7)
            End If
            m.Left = 10 + intLeft * 56
            intLeft += 1
            m.Top = intTop
            strTooltip = myFile.ReadLine
            strTooltip = strTooltip.Substring(8)
            Me.ttYahoo.SetToolTip(m, strTooltip)
            Me.tpYahoo.Controls.Add(m)
            iCount += 1
        End While
    End Sub

    Private Sub LoadYahooHiddenImages()
        Dim iCount, intLeft, intTop As Integer
        iCount = 0
        intTop = 0
        intLeft = 0

        While myFile.Peek <> -1
            strURL = myFile.ReadLine
            If Not strURL.StartsWith("HIDDENYAHOO") Then Exit While
            ' Removes "HIDDENYAHOO" plus one separator character.
            strURL = strURL.Substring(12)
            Dim m As New myPictureBox
            m.ImageLocation = strURL
            AddHandler m.Click, AddressOf Me.myPictureBox_Click
            m.Name = "Pic" & iCount
            m.Visible = True
            m.BackColor = Color.White
            m.Width = 50
            m.Height = 40
            m.Padding = New System.Windows.Forms.Padding(10)
            If intLeft = 7 Then
                intLeft = 0
                ' These pictures are larger, so rows are 50 pixels apart and columns 60 pixels
                ' apart, with a 3-pixel left and 4-pixel top margin.
                intTop = 50 * (iCount \ 7)
            End If
            m.Left = 3 + intLeft * 60
            intLeft += 1
            m.Top = 4 + intTop
            strTooltip = myFile.ReadLine
            strTooltip = strTooltip.Substring(8)
            Me.ttYahoo.SetToolTip(m, strTooltip)
            Me.tpYahooHidden.Controls.Add(m)
            iCount += 1
        End While
    End Sub

    Private Sub LoadCustomImages()
        Dim iCount, intLeft, intTop As Integer
        iCount = 0
        intTop = 0
        intLeft = 0

        While myFile.Peek <> -1
            strURL = myFile.ReadLine
            If Not strURL.StartsWith("CUSTOM") Then Exit While
            ' Removes "CUSTOM" plus one separator character; rows are spaced 60 pixels apart to
            ' fit the 50-pixel-high pictures.
            strURL = strURL.Substring(7)
            Dim m As New myPictureBox
            m.ImageLocation = strURL
            AddHandler m.Click, AddressOf Me.myPictureBox_Click
            m.Name = "Pic" & iCount
            m.Visible = True
            m.BackColor = Color.White
            m.Width = 50
            m.Height = 50
            m.Padding = New System.Windows.Forms.Padding(10)
            If intLeft = 7 Then
                intLeft = 0
                intTop = 60 * (iCount \ 7)
            End If
            m.Left = 3 + intLeft * 60
            intLeft += 1
            m.Top = 4 + intTop
            strTooltip = myFile.ReadLine
            strTooltip = strTooltip.Substring(8)
            Me.ttYahoo.SetToolTip(m, strTooltip)
            Me.tpCustom.Controls.Add(m)
            iCount += 1
        End While
    End Sub

    Private Sub myPictureBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim m As PictureBox = sender
        ' The back colour serves as the selection flag that btnInsert_Click checks, so each click
        ' toggles between selected and not selected.
        If m.BackColor = Color.LightGray Then
            m.BackColor = Color.White
        Else
            m.BackColor = Color.LightGray
        End If
    End Sub

    Private Sub tabPages_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles tpMSN.Scroll, tpYahoo.Scroll, tpYahooHidden.Scroll
        ' Any scroll on one of these tabs repaints all three of them.
        Me.tpYahoo.Refresh()
        Me.tpYahooHidden.Refresh()
        Me.tpMSN.Refresh()
    End Sub
End Class
