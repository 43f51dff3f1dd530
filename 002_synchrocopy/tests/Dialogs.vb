Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' Answers the modal dialogs (MsgBox, MessageBox, ShowDialog) that an action opens, so that no test
''' waits on them. A WinForms timer ticks inside their modal loop, takes the newest visible form
''' that was not visible before (frmMain aside), records "title|message" and applies the next step.
''' </summary>
Friend Module Dialogs

    ''' <summary>
    ''' A step is a DialogResult, which closes the dialog with it, or an Action(Of Form), which runs
    ''' after the tick (BeginInvoke) so that the dialogs it opens are answered by the next steps.
    ''' A dialog beyond the steps is closed with Cancel and recorded.
    ''' </summary>
    Public Function Answer(ByVal action As Action, ByVal ParamArray steps() As Object) As List(Of String)
        Dim seen As New HashSet(Of Form)(Application.OpenForms.Cast(Of Form).Where(Function(x) x.Visible))
        Dim texts As New List(Of String)
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick,
            Sub()
                Dim f As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Visible AndAlso Not seen.Contains(x) AndAlso Not TypeOf x Is frmMain)
                If f Is Nothing Then Return
                seen.Add(f)
                Dim msg As FieldInfo = f.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                texts.Add(f.Text & If(msg Is Nothing, "", "|" & CStr(msg.GetValue(f))))
                Dim st As Object = If(texts.Count <= steps.Length, steps(texts.Count - 1), DialogResult.Cancel)
                If TypeOf st Is DialogResult Then
                    f.DialogResult = CType(st, DialogResult)
                Else
                    f.BeginInvoke(CType(st, Action(Of Form)), f)
                End If
            End Sub
        t.Start()
        Try
            action()
        Finally
            t.Stop()
            t.Dispose()
        End Try
        Return texts
    End Function

End Module
