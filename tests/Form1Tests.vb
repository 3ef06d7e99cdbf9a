''' <summary>
''' Each test runs in a process of its own (see Program), with a new home: MyDocuments, where
''' conversions land, and the settings file lie in it.
''' </summary>
Public Class Form1Tests

  ''' <summary>
  ''' RanAlone points HOME at a fresh temporary folder for each test and deletes it afterwards, so
  ''' every drawing, copied page and saved page here lives under it.
  ''' </summary>
  Private ReadOnly sHome As String = Environment.GetEnvironmentVariable("HOME")
  ''' <summary>
  ''' Every conversion writes this one page, so the tests read the latest conversion's SVG back from
  ''' it, and a later conversion in the same test overwrites it.
  ''' </summary>
  Private ReadOnly sPage As String = Path.Combine(sHome, "VCADDViewer", "MyLastSVGFile.html")

  Private Function Drawing(ByVal sName As String, ByVal ParamArray sLines() As String) As String
    Dim sPath As String = Path.Combine(sHome, sName)
    File.WriteAllLines(sPath, sLines)
    Return sPath
  End Function

  ''' <summary>
  ''' The shared sample has background colour 0, two lines in colours 1 and 5 spanning 100 by 50,
  ''' and a text in colour 2 whose ampersand the page must escape.
  ''' </summary>
  Private Function Plan() As String
    Return Drawing("Plan.vcd", "BKGND 0", "LINE 0 0 100 50 1", "LINE 0 50 100 0 5", "TEXT 10 10 5 2 A & B")
  End Function

  ''' <summary>
  ''' Picks the file in the Open dialog, as a user does, and returns what the dialogs said.
  ''' </summary>
  Private Function Open(ByVal f As Form1, ByVal sFile As String) As List(Of String)
    ' The Dialogs timer must be running before the click, because the Open dialog appears during
    ' PerformClick; it answers with sFile, and any later box gets OK, so Seen ends with what the
    ' conversion reported.
    Using answers As New Dialogs(sFile)
      f.OpenToolStripButton.PerformClick()
      Return answers.Seen
    End Using
  End Function

  ''' <summary>
  ''' Gives access to Form1's private fields by name; if a field is renamed, GetField returns
  ''' Nothing and the test fails with a null reference.
  ''' </summary>
  Private Shared Function Field(ByVal sName As String) As FieldInfo
    Return GetType(Form1).GetField(sName, BindingFlags.Instance Or BindingFlags.NonPublic)
  End Function

  ''' <summary>
  ''' Starts the program through its Main, with these arguments as its command line, hands its
  ''' main window to bDo once shown, then closes it.
  ''' </summary>
  Private Sub RunProgram(ByVal bDo As Action(Of Form1), ByVal ParamArray sArgs() As String)
    ' The handler goes on My.Forms' default Form1 before Main runs, so it fires only if Main shows
    ' that same instance.
    Dim f As Form1 = VCADDBrowser.My.MyProject.Forms.Form1
    ' BeginInvoke defers bDo until the Shown handlers have returned, so bDo runs on the UI thread
    ' with the window fully up; the Close afterwards is what the Invoke below waits on.
    AddHandler f.Shown, Sub() f.BeginInvoke(Sub()
                                              bDo(f)
                                              f.Close()
                                            End Sub)
    ' Main takes one String array, hence sArgs wrapped in an Object array.
    GetType(Form1).Assembly.EntryPoint.Invoke(Nothing, New Object() {sArgs})
  End Sub

  <Fact>
  Public Sub StartsWithTheSettingsAndTheConverterLoaded()
    ' In the test host this call runs the test in a separate process and returns True; the body
    ' below runs only inside that process.
    If RanAlone(NameOf(StartsWithTheSettingsAndTheConverterLoaded)) Then Return
    Dim sShown() As String = Nothing
    ' The state at first show, before any file is opened; the icon count becomes the string "3"
    ' when stored.
    RunProgram(Sub(f) sShown = {f.StatusBar.Text, f.tbLW.Text, f.ToolStripComboBox1.Text, f.AllBlackCbo.Text, f.ToolStrip1.ImageList.Images.Count})
    Assert.Equal({"Status: Visual CADD Loaded", "0.4", "Explode Vector Fonts", "", "3"}, sShown)
  End Sub

  <Fact>
  Public Sub StartsOnAPageWithoutTheConverter()
    If RanAlone(NameOf(StartsOnAPageWithoutTheConverter)) Then Return
    Dim shown() As Object = Nothing
    ' A page given on the command line is shown directly: the colour buttons are enabled, the line
    ' width and font choice are hidden, and the status stays at loading. MONO_IOMAP, set by
    ' RanAlone, lets the backslash stand.
    RunProgram(Sub(f) shown = {f.Text, f.Black.Enabled, f.ToolStripButton1.Enabled, f.tbLW.Available, f.ToolStripComboBox1.Available, f.StatusBar.Text},
               sHome & "\plan.html")
    Assert.Equal({"Convert/View VCD to HTML/SVG: plan.html", True, True, False, False, "Status: Loading Visual CADD"}, shown)
  End Sub

  <Fact>
  Public Sub ConvertsADrawingWithTheLineWeightFitAndVectorFontChoice()
    If RanAlone(NameOf(ConvertsADrawingWithTheLineWeightFitAndVectorFontChoice)) Then Return
    Using f As New Form1
      f.Show()
      ' Set before the conversion, so 0.7 becomes the stroke-width asserted below.
      f.tbLW.Text = "0.7"
      Open(f, Plan)
      Dim sText As String = File.ReadAllText(sPage)
      Dim fit As AppVariables.POINT2D = Field("dpSVGSize").GetValue(f)
      ' The drawing is twice as wide as high, and fills the fit size in one direction.
      Dim dWidth As Double = Math.Min(fit.x, fit.y * 2)
      ' The one-pixel margin absorbs rounding. For example, a fit of 800 by 600 gives Min(800,
      ' 1200) = 800 wide and 400 high.
      Assert.InRange(Form1.GetSVGSizeX(sPage), dWidth - 1, dWidth + 1)
      Assert.InRange(Form1.GetSVGSizeY(sPage), dWidth / 2 - 1, dWidth / 2 + 1)
      ' Colour 1 strokes red and colour 5 magenta, each with the chosen weight; data-c keeps the
      ' drawing colour number, the attribute the background and black tests match on.
      Assert.Contains("stroke=""#ff0000"" stroke-width=""0.7"" data-c=""1""", sText)
      Assert.Contains("stroke=""#ff00ff"" stroke-width=""0.7"" data-c=""5""", sText)
      ' With Explode Vector Fonts the text has no fill, only a green stroke.
      Assert.Matches("fill=""none"" stroke=""#00ff00"" [^>]*>A &amp; B</text>", sText)
      ' A successful conversion enables both colour buttons.
      Assert.True(f.Black.Enabled AndAlso f.ToolStripButton1.Enabled)

      ' Converting the same drawing again with the TrueType choice turns the text into filled
      ' Arial in colour 2's green.
      f.ToolStripComboBox1.SelectedItem = "Replace Vector With TT"
      Open(f, Plan)
      Assert.Matches("font-family=""Arial"" fill=""#00ff00"" data-c=""2"">A &amp; B</text>", File.ReadAllText(sPage))
    End Using
  End Sub

  <Fact>
  Public Sub ReportsADrawingTheConverterCannotRead()
    If RanAlone(NameOf(ReportsADrawingTheConverterCannotRead)) Then Return
    Using f As New Form1
      f.Show()
      ' The file is not a drawing, so the last box the dialogs saw is the conversion's error.
      Dim sSaid As String = Open(f, Drawing("junk.vcd", "not a drawing")).Last
      Assert.StartsWith("Error: 600  DLL Process Creating the HTML Document Failed!", sSaid)
      ' A failed conversion leaves both colour buttons disabled.
      Assert.False(f.Black.Enabled OrElse f.ToolStripButton1.Enabled)
    End Using
  End Sub

  <Fact>
  Public Sub OpensAPageThatTheColourButtonsRewriteUntilTheNextConversion()
    If RanAlone(NameOf(OpensAPageThatTheColourButtonsRewriteUntilTheNextConversion)) Then Return
    Using f As New Form1
      f.Show()
      Open(f, Plan)
      ' This copy, opened as a page, becomes the file the colour button rewrites instead of sPage.
      Dim sOpened As String = Path.Combine(sHome, "b.html")
      File.Copy(sPage, sOpened)
      Open(f, sOpened)
      Assert.Equal("Convert/View VCD to HTML/SVG: b.html", f.Text)
      f.ToolStripButton1.PerformClick()
      Dim sWhite As String = File.ReadAllText(sOpened)
      Assert.Contains("fill=""#ffffff"" data-c=""0""", sWhite)

      ' A new conversion leaves the copy untouched and writes to sPage; BKGND 4 and colour 3 prove
      ' that sPage now holds the new drawing.
      Open(f, Drawing("other.vcd", "BKGND 4", "LINE 0 0 10 10 3"))
      Assert.Equal(sWhite, File.ReadAllText(sOpened))
      Assert.Contains("data-c=""3""", File.ReadAllText(sPage))
    End Using
  End Sub

  <Fact>
  Public Sub WhiteBackgroundThenThePageAsFirstShown()
    If RanAlone(NameOf(WhiteBackgroundThenThePageAsFirstShown)) Then Return
    Using f As New Form1
      f.Show()
      Open(f, Plan)
      Dim sShown As String = File.ReadAllText(sPage)
      ' Mono's WebBrowser captures no page text, so it is put where DocumentCompleted would.
      Field("sOrigFileString").SetValue(f, sShown)
      ' The first click relabels the button and changes only colour 0's black fill to white.
      f.ToolStripButton1.PerformClick()
      Assert.Equal("Drawing Background", f.ToolStripButton1.Text)
      Assert.Equal(sShown.Replace("fill=""#000000"" data-c=""0""", "fill=""#ffffff"" data-c=""0"""), File.ReadAllText(sPage))
      ' The second click writes sOrigFileString back, which is why that field is set above.
      f.ToolStripButton1.PerformClick()
      Assert.Equal("White Background", f.ToolStripButton1.Text)
      Assert.Equal(sShown, File.ReadAllText(sPage))
    End Using
  End Sub

  <Fact>
  Public Sub AllColorsBlackButTheExceptionThenThePageAsFirstShown()
    If RanAlone(NameOf(AllColorsBlackButTheExceptionThenThePageAsFirstShown)) Then Return
    Using f As New Form1
      f.Show()
      Open(f, Drawing("colours.vcd", "BKGND 4", "LINE 0 0 100 50 1", "LINE 0 50 100 0 5"))
      Dim sShown As String = File.ReadAllText(sPage)
      Field("sOrigFileString").SetValue(f, sShown)
      ' With 5 as the exception, every other stroke turns black while colour 5 stays magenta; the
      ' background, here colour 4, turns white and the background button is relabelled too.
      f.AllBlackCbo.Text = "5"
      f.Black.PerformClick()
      Dim sBlack As String = File.ReadAllText(sPage)
      Assert.Contains("fill=""#ffffff"" data-c=""4""", sBlack)
      Assert.Contains("stroke=""#000000"" stroke-width=""0.4"" data-c=""1""", sBlack)
      Assert.Contains("stroke=""#ff00ff"" stroke-width=""0.4"" data-c=""5""", sBlack)
      Assert.Equal({"Display Colors", "Drawing Background"}, {f.Black.Text, f.ToolStripButton1.Text})
      ' The second click restores the page from sOrigFileString and resets both labels.
      f.Black.PerformClick()
      Assert.Equal(sShown, File.ReadAllText(sPage))
      Assert.Equal({"All Colors Black", "White Background"}, {f.Black.Text, f.ToolStripButton1.Text})
    End Using
  End Sub

  <Fact>
  Public Sub ZoomsToTheWindowAndInTensOfPercent()
    If RanAlone(NameOf(ZoomsToTheWindowAndInTensOfPercent)) Then Return
    Using f As New Form1
      f.Show()
      Open(f, Plan)
      ' Mono's WebBrowser refuses the zoom command; its messages are answered.
      Using New Dialogs
        ' The page was made to fit 95% of the window, less 5 pixels: fitting it to the window
        ' zooms in by about a twentieth.
        f.ToolStripButton7.PerformClick()
        Dim iFit As Integer = Field("InitialZoom").GetValue(f)
        ' About 1/0.95 of the fitted size, roughly 105%, hence the 101 to 110 range.
        Assert.InRange(iFit, 101, 110)
        ' ToolStripButton4 zooms in by 10; two clicks on ToolStripButton6 from fit+10 end at
        ' fit-10.
        f.ToolStripButton4.PerformClick()
        Assert.Equal(iFit + 10, Field("InitialZoom").GetValue(f))
        f.ToolStripButton6.PerformClick()
        f.ToolStripButton6.PerformClick()
        Assert.Equal(iFit - 10, Field("InitialZoom").GetValue(f))
      End Using
    End Using
  End Sub

  <Fact>
  Public Sub PrintsTheWhitePageOnceItIsShown()
    If RanAlone(NameOf(PrintsTheWhitePageOnceItIsShown)) Then Return
    Using f As New Form1
      f.Show()
      Open(f, Plan)
      ' The page is made white first; its reload brings the preview.
      f.PrintToolStripButton.PerformClick()
      Assert.Equal("Drawing Background", f.ToolStripButton1.Text)
      Assert.Contains("fill=""#ffffff"" data-c=""0""", File.ReadAllText(sPage))
      ' The flag stays set until the reload's DocumentCompleted clears it.
      Assert.True(Field("bProcessingPrint").GetValue(f))
      ' A white page is previewed at once (Mono's WebBrowser has no preview) and nothing waits.
      Field("bProcessingPrint").SetValue(f, False) ' as the reload's DocumentCompleted does
      ' With the page already white and the flag clear, the click goes straight to the preview,
      ' which Mono's WebBrowser lacks.
      Assert.Throws(Of NotImplementedException)(Sub() f.PrintToolStripButton.PerformClick())
      Assert.False(Field("bProcessingPrint").GetValue(f))
    End Using
  End Sub

  <Fact>
  Public Sub SavesThePageBesideTheDrawingOrUnderAnotherName()
    If RanAlone(NameOf(SavesThePageBesideTheDrawingOrUnderAnotherName)) Then Return
    Using f As New Form1
      f.Show()
      Open(f, Plan)
      ' With no file in the way, the page is saved beside the drawing as Plan.html without any
      ' prompt.
      f.SaveToolStripButton.PerformClick()
      Dim sSaved As String = Path.Combine(sHome, "Plan.html")
      Assert.True(File.Exists(sSaved))

      Dim sOther As String = Path.Combine(sHome, "other.html")
      ' The second save finds Plan.html: No declines the overwrite, then sOther is typed into the
      ' save dialog.
      Using answers As New Dialogs("No", sOther)
        f.SaveToolStripButton.PerformClick()
        Assert.Contains("A File by this Name Already Exists. Overwrite?", answers.Seen(0))
      End Using
      Assert.True(File.Exists(sOther))
      ' Answering No then Cancel makes WriteTextStringToFile return False and write nothing.
      Using answers As New Dialogs("No", "Cancel")
        Dim sFile As String = sSaved
        Assert.False(f.WriteTextStringToFile(sFile, "not written", True))
      End Using
      Using answers As New Dialogs("Yes")
        ' The é must read back unchanged through File.ReadAllText.
        Assert.True(f.WriteTextStringToFile(sSaved, "<p>é</p>", True))
      End Using
      Assert.Equal("<p>é</p>", File.ReadAllText(sSaved))

      ' The missing folder new is created; MONO_IOMAP maps the backslashes.
      Assert.True(f.WriteTextStringToFile(sHome & "\new\page.html", "<p>new</p>", True))
      Assert.Equal("<p>new</p>", File.ReadAllText(Path.Combine(sHome, "new", "page.html")))
    End Using
  End Sub

  <Fact>
  Public Sub SavesAndPutsTheFileOnTheClipboard()
    If RanAlone(NameOf(SavesAndPutsTheFileOnTheClipboard)) Then Return
    Using f As New Form1
      f.Show()
      Open(f, Plan)
      f.PasteToolStripButton.PerformClick()
      ' The button saves the page and puts exactly one file on the clipboard.
      Dim sSaved As String = Clipboard.GetFileDropList.Cast(Of String).Single
      ' The path is compared as the form joins it, with a backslash.
      Assert.Equal(sHome & "\Plan.html", sSaved)
      Assert.True(File.Exists(Path.Combine(sHome, "Plan.html")))
    End Using
  End Sub

  <Fact>
  Public Sub ShowsVersionInfo()
    If RanAlone(NameOf(ShowsVersionInfo)) Then Return
    Using f As New Form1, answers As New Dialogs
      f.Show()
      f.ToolStripButton2.PerformClick()
      ' The name is the entry assembly's: here the test's own.
      Assert.Matches("^Application Name: VCADDBrowser\S* Version 1\.0\.0\.0$", answers.Seen.Single)
    End Using
  End Sub

  <Fact>
  Public Sub KeepsTheSettingsFromClosingToTheNextStart()
    ' Three starts in one home, each showing what the one before saved and closing with a new
    ' line weight; -1 is not saved.
    If RanAlone(NameOf(KeepsTheSettingsFromClosingToTheNextStart), "0.4|Explode Vector Fonts||/|0.7", "0.7|Replace Vector With TT|7|/plans|-1", "0.7|Replace Vector With TT|7|/plans|0.7") Then Return
    ' The fields are the expected line width, font choice, exception colour and startup folder
    ' suffix, then the line weight to set before closing.
    Dim sValues() As String = Environment.GetEnvironmentVariable("VCADD_VALUE").Split("|"c)
    Dim sShown() As String = Nothing
    Directory.CreateDirectory(Path.Combine(sHome, "plans"))
    ' Opening a drawing in plans makes the next start show home/plans.
    Dim sDrawing As String = Drawing("plans/Plan.vcd", "LINE 0 0 1 1 1")
    RunProgram(Sub(f)
                 sShown = {f.tbLW.Text, f.ToolStripComboBox1.Text, f.AllBlackCbo.Text, Field("sStartup").GetValue(f)}
                 Open(f, sDrawing)
                 ' The second run sets -1, which is not saved, so the third start still shows 0.7.
                 f.tbLW.Text = sValues(4)
                 f.ToolStripComboBox1.Text = "Replace Vector With TT"
                 f.AllBlackCbo.Text = "7"
               End Sub)
    ' Run one expects "/", so home & "/" trimmed is home itself.
    Assert.Equal(sValues.Take(3).Concat({(sHome & sValues(3)).TrimEnd("/"c)}), sShown)
  End Sub

End Class
