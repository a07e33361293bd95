Imports WindowsLive.Writer.Api
''' <summary>
''' Registers the class with the Writer host under this id and name; HasEditableOptions False means
''' it offers no options dialog.
''' </summary>
<WriterPlugin("5d0b7c0e-8f1f-4b8e-9a3c-2f6d4e1b7a90", "Insert Bullets", Description:="Insert picture bullets", HasEditableOptions:=False, PublisherUrl:="http://www.bulletsplugin.example")> _
<InsertableContentSource("Bullets")> _
Public Class Bullets
    Inherits ContentSource

    ''' <summary>
    ''' Shared, so one form instance serves every insertion and keeps its state between calls.
    ''' </summary>
    Private Shared frmInsertBullets As New InsertBullets

    ''' <summary>
    ''' Shows the shared form modally; only OK copies its strHTML into newContent, any other result
    ''' returns Cancel and leaves newContent untouched.
    ''' </summary>
    Public Overrides Function CreateContent(ByVal dialogOwner As System.Windows.Forms.IWin32Window, ByRef newContent As String) As System.Windows.Forms.DialogResult
        If frmInsertBullets.ShowDialog(dialogOwner) = DialogResult.OK Then
            newContent = frmInsertBullets.strHTML.ToString()
            Return DialogResult.OK
        End If
        Return DialogResult.Cancel
    End Function
End Class
