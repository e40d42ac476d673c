''' <summary>
''' Raises a control's own events (click, drop) the way Windows Forms does, through its
''' protected On... methods, so that the control's Handles clauses run.
''' </summary>
Module Raise
    Public Function Find(ByVal parent As Control, ByVal name As String) As Control
        Return parent.Controls.Find(name, True)(0)
    End Function

    Public Sub Click(ByVal target As Control)
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(target, New Object() {EventArgs.Empty})
    End Sub

    Public Sub Drop(ByVal target As Control, ByVal ParamArray paths As String())
        Dim data As New DataObject(DataFormats.FileDrop, paths)
        Dim args As New DragEventArgs(data, 0, 0, 0, DragDropEffects.All, DragDropEffects.All)
        GetType(Control).GetMethod("OnDragDrop", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(target, New Object() {args})
    End Sub

    ''' <summary>
    ''' Once the next modal dialog is open, types the names into its first editable combo box
    ''' and presses its accept button, as a user picking files does. A dialog still open at the
    ''' next tick (a message box, say) is closed, so that the test fails instead of waiting.
    ''' </summary>
    Public Sub PickInNextDialog(ByVal names As String)
        Dim timer As New Timer With {.Interval = 200}
        Dim accepted As Boolean = False
        AddHandler timer.Tick, Sub(sender, e)
                                   If accepted OrElse Application.OpenForms.Count = 0 Then
                                       timer.Dispose()
                                       For Each open As Form In Application.OpenForms.Cast(Of Form)().Reverse().ToArray()
                                           open.Close()
                                       Next
                                       Return
                                   End If
                                   accepted = True
                                   Dim dialog As Form = Application.OpenForms(Application.OpenForms.Count - 1)
                                   dialog.Controls.OfType(Of ComboBox)().First(Function(box) box.DropDownStyle = ComboBoxStyle.DropDown).Text = names
                                   dialog.BeginInvoke(New MethodInvoker(AddressOf CType(dialog.AcceptButton, Button).PerformClick))
                               End Sub
        timer.Start()
    End Sub
End Module
