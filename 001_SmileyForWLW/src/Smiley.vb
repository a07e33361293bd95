' Shows one shared InsertSmiley dialog and, when it closes with OK, hands its strHTML back to
' Writer as the inserted content.
Imports WindowsLive.Writer.Api
<WriterPlugin("b1588091-3c51-4402-81f1-2562b2bd9c86",  "Insert a Smiley", Description:="Insert a Smiley", ImagePath:="Smiley.png", HasEditableOptions:=False, PublisherUrl:="http://blogs.example/publisher")> _
<InsertableContentSource("a smiley!")> _
Public Class Smiley
    Inherits ContentSource

    ''' <summary>
    ''' Created once and reused for every insertion, so its fields carry over from one call to the
    ''' next.
    ''' </summary>
    Private Shared frmInsertSmiley As New InsertSmiley

    Public Overrides Function CreateContent(ByVal dialogOwner As System.Windows.Forms.IWin32Window, ByRef newContent As String) As System.Windows.Forms.DialogResult
        Try
            frmInsertSmiley.ShowDialog()

            ' On any other result, newContent is left unchanged.
            If frmInsertSmiley.DialogResult = Windows.Forms.DialogResult.OK Then
                newContent = frmInsertSmiley.strHTML.ToString()
            End If

            Return frmInsertSmiley.DialogResult

        Catch ex As Exception
            ' After the message, the function returns its default value, DialogResult.None.
            MsgBox(ex.Message)
        End Try

    End Function 'CreateContent
End Class
