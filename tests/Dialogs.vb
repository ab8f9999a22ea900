''' <summary>
''' Answers the dialogs that an action opens as a user would: types the path, if any, into the
''' dialog's name box and presses its Open, Save or OK button, or its Cancel button when asked to.
''' </summary>
Friend Module Dialogs

    Sub Answer(ByVal path As String, ByVal action As Action, Optional ByVal cancel As Boolean = False)
        Using t As New Timer With {.Interval = 200}
            AddHandler t.Tick,
                Sub()
                    Dim dialog As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Visible And f.GetType().FullName.Contains("DialogForm"))
                    If dialog Is Nothing Then Exit Sub
                    Dim controls As List(Of Control) = AllControls(dialog)
                    If cancel Then CType(controls.First(Function(c) c.Text = "Cancel"), Button).PerformClick() : Exit Sub
                    If path IsNot Nothing Then controls.Last(Function(c) c.GetType() Is GetType(ComboBox)).Text = path
                    CType(controls.First(Function(c) {"Open", "Save", "OK"}.Contains(c.Text)), Button).PerformClick()
                End Sub
            t.Start()
            action()
        End Using
    End Sub

    Private Function AllControls(ByVal parent As Control) As List(Of Control)
        Dim list As New List(Of Control)
        For Each c As Control In parent.Controls
            list.Add(c)
            list.AddRange(AllControls(c))
        Next
        Return list
    End Function

End Module
