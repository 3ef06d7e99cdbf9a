''' <summary>
''' Form1 loads its icons from Application.StartupPath, which Mono takes from the process's first
''' argument: in the test host that is the host's folder. So each Form1 test runs in a process of
''' its own, started from this folder as the program is from its own, with a home of its own.
''' </summary>
Module Program

  Sub Main()
    Try
      GetType(Form1Tests).GetMethod(Environment.GetEnvironmentVariable("VCADD_TEST")).Invoke(New Form1Tests, Nothing)
    Catch ex As TargetInvocationException
      Console.Error.WriteLine(ex.InnerException.GetType.Name & ": " & ex.InnerException.Message)
      Console.Error.WriteLine(ex.InnerException.StackTrace)
      Environment.Exit(1)
    End Try
  End Sub

  ''' <summary>
  ''' In the test host: runs the test in its own process, fails when it fails there, and returns
  ''' True. In that process: returns False, so the test goes on.
  ''' </summary>
  Function RanAlone(ByVal sTest As String, ByVal ParamArray sValues() As String) As Boolean
    If Environment.GetEnvironmentVariable("VCADD_TEST") IsNot Nothing Then Return False
    Dim sHome As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath, Path.GetRandomFileName)).FullName
    For Each sValue As String In If(sValues.Length > 0, sValues, {""})
      Dim info As New ProcessStartInfo("mono", "--debug """ & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "VCADDBrowser.Tests.exe") & """")
      info.UseShellExecute = False
      info.RedirectStandardError = True
      info.EnvironmentVariables("VCADD_TEST") = sTest
      info.EnvironmentVariables("VCADD_VALUE") = sValue
      info.EnvironmentVariables("HOME") = sHome
      info.EnvironmentVariables("MONO_IOMAP") = "all"
      info.EnvironmentVariables.Remove("XDG_CONFIG_HOME")
      Using p As Process = Process.Start(info)
        Dim errors As Task(Of String) = p.StandardError.ReadToEndAsync
        If Not p.WaitForExit(60000) Then p.Kill()
        p.WaitForExit()
        Assert.True(p.ExitCode = 0, sTest & " " & sValue & ": " & errors.Result)
      End Using
    Next
    Directory.Delete(sHome, True)
    Return True
  End Function

End Module

''' <summary>
''' Answers the dialogs that open while it lives, in turn: a file dialog gets its answer typed as
''' the file name and accepted, a message box the button with the answer's text. What each said
''' is kept in Seen.
''' </summary>
Class Dialogs
  Implements IDisposable

  Public ReadOnly Seen As New List(Of String)
  Private ReadOnly Answers As Queue(Of String)
  Private WithEvents Ticker As New Timer With {.Interval = 100, .Enabled = True}

  Sub New(ByVal ParamArray sAnswers() As String)
    Answers = New Queue(Of String)(sAnswers)
  End Sub

  Private Sub Ticker_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Ticker.Tick
    For Each f As Form In New ArrayList(Application.OpenForms)
      If TypeOf f Is VCADDBrowser.Form1 OrElse Not f.Visible OrElse f.Tag Is Me Then Continue For
      f.Tag = Me
      Dim text As FieldInfo = f.GetType.GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
      Seen.Add(If(text Is Nothing, f.Text, text.GetValue(f)))
      Dim sAnswer As String = If(Answers.Count > 0, Answers.Dequeue, "OK")
      Dim name As ComboBox = f.Controls.OfType(Of ComboBox).FirstOrDefault(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
      If name IsNot Nothing AndAlso sAnswer <> "Cancel" Then
        name.Text = sAnswer
        f.AcceptButton.PerformClick()
      Else
        f.Controls.OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = sAnswer).PerformClick()
      End If
    Next
  End Sub

  Public Sub Dispose() Implements IDisposable.Dispose
    Ticker.Dispose()
  End Sub

End Class
