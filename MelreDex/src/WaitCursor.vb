''' <summary>
''' Shows the wait cursor on all open forms from construction until Dispose resets them to the
''' default cursor.
''' </summary>
Public Class WaitCursor
    Implements IDisposable
    Public Sub New()
        Me.SetCursorAllForms(Cursors.WaitCursor)
    End Sub
    Public Sub SetCursorAllForms(ByVal cursor As Cursor)
        ' Forms opened after this call are not changed.
        For Each Frm As Form In Application.OpenForms
            Frm.Cursor = cursor
        Next
    End Sub
    Public Sub Dispose() Implements IDisposable.Dispose
        Me.SetCursorAllForms(Cursors.Default)
    End Sub
End Class
