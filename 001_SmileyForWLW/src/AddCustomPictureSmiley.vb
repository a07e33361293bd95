Imports System.IO

''' <summary>
''' Adds a custom smiley: appends its CUSTOM= line and TOOLTIP= line to the SmileyInfo.txt that
''' InsertSmiley reads. An empty location adds nothing.
''' </summary>
Public Class AddCustomPictureSmiley
    Inherits Form

    ''' <summary>
    ''' The location box is filled by typing or by Browse; btnAdd_Click trims it before testing and
    ''' writing it, while the tooltip is written exactly as typed.
    ''' </summary>
    Friend txtLocation As New TextBox
    Friend txtTooltip As New TextBox
    ''' <summary>
    ''' WithEvents is what lets the Handles clauses below attach; btnCancel needs no handler because
    ''' its DialogResult.Cancel closes the dialog.
    ''' </summary>
    Friend WithEvents btnBrowse As New Button
    Friend WithEvents btnAdd As New Button
    Friend btnCancel As New Button

    Public Sub New()
        Me.Text = "Add a custom smiley"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.ClientSize = New Size(420, 110)
        Me.Controls.Add(New Label With {.Text = "Picture location:", .Location = New Point(12, 15), .AutoSize = True})
        txtLocation.SetBounds(110, 12, 215, 20)
        btnBrowse.Text = "Browse..."
        btnBrowse.Location = New Point(333, 10)
        Me.Controls.Add(New Label With {.Text = "Tooltip:", .Location = New Point(12, 45), .AutoSize = True})
        txtTooltip.SetBounds(110, 42, 298, 20)
        btnAdd.Text = "Add"
        btnAdd.Location = New Point(252, 75)
        btnCancel.Text = "Cancel"
        btnCancel.DialogResult = DialogResult.Cancel
        btnCancel.Location = New Point(333, 75)
        Me.AcceptButton = btnAdd
        Me.CancelButton = btnCancel
        Me.Controls.AddRange(New Control() {txtLocation, btnBrowse, txtTooltip, btnAdd, btnCancel})
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBrowse.Click
        ' Using disposes the open-file dialog; cancelling it leaves the typed location as it was.
        Using dlgOpen As New OpenFileDialog
            dlgOpen.Filter = "Pictures|*.gif;*.png;*.jpg;*.jpeg;*.bmp|All files|*.*"
            If dlgOpen.ShowDialog(Me) = DialogResult.OK Then
                txtLocation.Text = dlgOpen.FileName
            End If
        End Using
    End Sub

    Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAdd.Click
        ' A blank or whitespace-only location skips the write, yet the dialog still closes with OK
        ' below.
        If txtLocation.Text.Trim() <> "" Then
            File.AppendAllText(Application.StartupPath & "\SmileyInfo.txt", "CUSTOM=" & txtLocation.Text.Trim() & vbCrLf & "TOOLTIP=" & txtTooltip.Text & vbCrLf)
        End If
        ' Setting DialogResult closes the modal form whether or not anything was written.
        Me.DialogResult = DialogResult.OK
    End Sub
End Class
