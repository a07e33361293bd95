Imports System.Reflection

<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Answers the next modal form of a type from a timer on the test's own thread, and clicks
''' controls the way a user does.
''' </summary>
Public Module Dialogs
    ''' <summary>Runs show, answering the first modal T it opens once T is the newest form shown (with that caption, if given); a failed answer cancels T and is rethrown.</summary>
    Public Sub Answer(Of T As Form)(ByVal act As Action(Of T), ByVal show As Action, Optional ByVal caption As String = Nothing)
        Dim failure As Exception = Nothing
        Dim timer As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub(s, e)
                                   Dim form As T = TryCast(Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Visible), T)
                                   If form IsNot Nothing AndAlso (caption Is Nothing OrElse form.Text = caption) Then
                                       timer.Dispose()
                                       Try
                                           act(form)
                                       Catch ex As Exception
                                           failure = ex
                                           form.DialogResult = DialogResult.Cancel
                                       End Try
                                   End If
                               End Sub
        timer.Start()
        show()
        timer.Dispose()
        If failure IsNot Nothing Then Throw New Exception("Answering " & GetType(T).Name & " failed", failure)
    End Sub

    Public Function ControlsOn(Of T)(ByVal page As Control) As List(Of T)
        Return page.Controls.Cast(Of T)().ToList()
    End Function

    Public Sub ClickOn(ByVal target As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, New Object() {EventArgs.Empty})
    End Sub
End Module
