Imports System.Reflection

''' <summary>
''' Answers the next modal form of a type from a timer on the test's own thread, and clicks
''' controls the way a user does.
''' </summary>
Public Module Dialogs
    Public Sub Answer(Of T As Form)(ByVal act As Action(Of T))
        Dim timer As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub(s, e)
                                   Dim form As T = Application.OpenForms.OfType(Of T)().LastOrDefault(Function(f) f.Visible)
                                   If form IsNot Nothing Then
                                       timer.Dispose()
                                       act(form)
                                   End If
                               End Sub
        timer.Start()
    End Sub

    Public Sub ClickOn(ByVal target As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, New Object() {EventArgs.Empty})
    End Sub
End Module
