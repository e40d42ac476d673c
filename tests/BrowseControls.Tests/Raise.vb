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
End Module
