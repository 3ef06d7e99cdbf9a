''' <summary>
''' Checks that a WaitCursor gives every shown form the wait cursor while it lives, and that
''' disposing it brings back the default cursor.
''' </summary>
Public Class WaitCursorTests

  <Fact>
  Public Sub EveryOpenFormWaitsUntilDisposed()
    Using f1 As New Form, f2 As New Form
      f1.Show()
      f2.Show()
      Using New MelreDex.WaitCursor
        Assert.Equal(Cursors.WaitCursor, f1.Cursor)
        Assert.Equal(Cursors.WaitCursor, f2.Cursor)
      End Using
      Assert.Equal(Cursors.Default, f1.Cursor)
      Assert.Equal(Cursors.Default, f2.Cursor)
    End Using
  End Sub

End Class
