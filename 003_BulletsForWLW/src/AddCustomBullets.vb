Imports System.IO

''' <summary>
''' Adds a custom bullet: appends its CUSTOM= line to the BulletInfoNew.txt that InsertBullets
''' reads. An empty location adds nothing.
''' </summary>
Public Class AddCustomBullets
    Inherits Form

    ''' <summary>
    ''' Holds the bullet picture's path or URL, typed or chosen through Browse; btnAdd_Click trims
    ''' it before use.
    ''' </summary>
    Friend txtLocation As New TextBox
    Friend WithEvents btnBrowse As New Button
    Friend WithEvents btnAdd As New Button
    Friend btnCancel As New Button

    ''' <summary>
    ''' Same layout as the smiley dialog minus the tooltip row, so the buttons sit 30 pixels higher.
    ''' </summary>
    Public Sub New()
        Me.Text = "Add a custom bullet"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.ClientSize = New Size(420, 80)
        Me.Controls.Add(New Label With {.Text = "Bullet location:", .Location = New Point(12, 15), .AutoSize = True})
        txtLocation.SetBounds(110, 12, 215, 20)
        btnBrowse.Text = "Browse..."
        btnBrowse.Location = New Point(333, 10)
        btnAdd.Text = "Add"
        btnAdd.Location = New Point(252, 45)
        btnCancel.Text = "Cancel"
        btnCancel.DialogResult = DialogResult.Cancel
        btnCancel.Location = New Point(333, 45)
        ' Enter clicks Add and Escape clicks Cancel.
        Me.AcceptButton = btnAdd
        Me.CancelButton = btnCancel
        Me.Controls.AddRange(New Control() {txtLocation, btnBrowse, btnAdd, btnCancel})
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBrowse.Click
        ' Using disposes the open-file dialog; cancelling it keeps the current location text.
        Using dlgOpen As New OpenFileDialog
            dlgOpen.Filter = "Pictures|*.gif;*.png;*.jpg;*.jpeg;*.bmp|All files|*.*"
            If dlgOpen.ShowDialog(Me) = DialogResult.OK Then
                txtLocation.Text = dlgOpen.FileName
            End If
        End Using
    End Sub

    Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAdd.Click
        ' Whitespace-only input writes nothing, but the dialog still closes with OK.
        If txtLocation.Text.Trim() <> "" Then
            ' One CRLF-ended CUSTOM= line per bullet, appended under the per-user application data
            ' folder rather than beside the executable; AppendAllText creates the file when
            ' missing.
            File.AppendAllText(Application.UserAppDataPath & "\BulletInfoNew.txt", "CUSTOM=" & txtLocation.Text.Trim() & vbCrLf)
        End If
        Me.DialogResult = DialogResult.OK
    End Sub
End Class
