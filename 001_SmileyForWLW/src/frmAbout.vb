''' <summary>
''' About box of the smiley and bullet plug-ins (both compile this file): what the plug-in is, its
''' version, and OK.
''' </summary>
Public Class frmAbout
    Inherits Form

    Public Sub New()
        Dim info As System.Reflection.AssemblyName = GetType(frmAbout).Assembly.GetName()
        Dim lblAbout As New Label
        lblAbout.Text = info.Name & ": a plug-in for the blog editor." & vbCrLf & "Version " & info.Version.ToString()
        lblAbout.Location = New Point(12, 12)
        lblAbout.Size = New Size(260, 40)
        Dim btnOK As New Button
        btnOK.Text = "OK"
        btnOK.DialogResult = DialogResult.OK
        btnOK.Location = New Point(197, 60)
        Me.Text = "About " & info.Name
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.ClientSize = New Size(284, 95)
        Me.AcceptButton = btnOK
        Me.Controls.Add(lblAbout)
        Me.Controls.Add(btnOK)
    End Sub
End Class
