' Converts a drawing file into an HTML page with embedded SVG through the native conversion DLL,
' shows the page in the WebBrowser control, and lets the user zoom, recolour, print, save and copy
' it. Opening a drawing calls CreateSVG_XML, which writes the page to sMyFilePathAndFilename. The
' form then navigates there with bSettingOrig armed, and DocumentCompleted stores the loaded text
' in sOrigFileString and fits the zoom. The colour toggles edit that same file through the DLL, or
' write sOrigFileString back to restore it, and then reload it. Print sets bProcessingPrint so
' that the reload caused by the white-background toggle ends in a print preview. The folder, line
' weight, vector option and black exception are restored from My.Settings at load and saved on
' close.
Imports System.IO

Public Class Form1

#Region "Web Browser"

  ''' <summary>
  ''' Values for the second ExecWB argument; PerformZoom only passes PROMPTUSER.
  ''' </summary>
  Private Enum execOpt
    OLECMDEXECOPT_DODEFAULT = 0
    OLECMDEXECOPT_PROMPTUSER = 1
    OLECMDEXECOPT_DONTPROMPTUSER = 2
    OLECMDEXECOPT_SHOWHELP = 3
  End Enum
  ''' <summary>
  ''' The OLE command id for optical zoom, whose input argument is a zoom percentage.
  ''' </summary>
  Public Enum Exec
    OLECMDID_OPTICAL_ZOOM = 63
  End Enum

  ''' <summary>
  ''' Current zoom percentage. The zoom buttons step it by 10, and every fit-to-window calculation
  ''' overwrites it before it is applied.
  ''' </summary>
  Dim InitialZoom As Integer = 100
#End Region

  ''' <summary>
  ''' This is the default output page for conversions. It is replaced by the opened file's path
  ''' when an HTML page is opened, and set back by the next conversion.
  ''' </summary>
  Dim sMyFilePathAndFilename As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.MyDocuments) & "\VCADDViewer\MyLastSVGFile.html"
  ''' <summary>
  ''' Page text captured by the first DocumentCompleted after a load; the colour toggles write it
  ''' back to undo both white background and all-black.
  ''' </summary>
  Dim sOrigFileString As String
  ''' <summary>
  ''' Window handle of PictureBox1 as an Integer, handed to the DLL at initialisation and at every
  ''' conversion.
  ''' </summary>
  Dim iWorld As Integer
  ''' <summary>
  ''' Set only by Print when it triggers the white-background reload; DocumentCompleted clears it
  ''' and shows the preview.
  ''' </summary>
  Private bProcessingPrint As Boolean = False
  ''' <summary>
  ''' Target drawing size in pixels passed to CreateSVG_XML.
  ''' </summary>
  Private dpSVGSize As AppVariables.POINT2D
  Private sCurFilePathAndName As String
  Private sStartup As String
  ''' <summary>
  ''' Stays empty until a file is opened, and nearly every toolbar handler checks it, so it acts as
  ''' the "a page is loaded" guard.
  ''' </summary>
  Private sCurFilePath As String = ""
  Private sCurFileName As String
  Private iBkGnd As Integer
  ''' <summary>
  ''' Armed before navigating to a newly loaded page. DocumentCompleted tests it before
  ''' bProcessingPrint, so a fresh load always recaptures sOrigFileString.
  ''' </summary>
  Private bSettingOrig As Boolean = False
  Private bExplodeVector As Boolean = False
  Private ImageList1 As New ImageList

  ''' <summary>
  ''' These bind to exports of VCDtoSVG.dll. With no Ansi/Unicode modifier, VB marshals the strings
  ''' as ANSI. CreateSVG_XML returns 0 to 255 on success and codes from 501 upward on failure.
  ''' </summary>
  Public Declare Function CreateSVG_XML Lib "VCDtoSVG.dll" (ByVal sFileOpenPath As String, ByVal sFileSavePath As String, ByVal dLineWeight As Double, ByVal dSizeX As Double, ByVal dSizeY As Double, ByVal bExplode As Boolean, ByVal iWorld As Integer) As Integer
  Public Declare Function InitVCADD Lib "VCDtoSVG.dll" (ByVal iWorld As Integer, ByVal sVCPath As String, ByVal iVer As Integer) As Integer
  Public Declare Function SetBgColorToWhite Lib "VCDtoSVG.dll" (ByVal sFileSavePath As String) As Integer
  Public Declare Function SetBgColorToVCD Lib "VCDtoSVG.dll" (ByVal sFileSavePath As String) As Integer
  Public Declare Function SetAllColorsToBlack Lib "VCDtoSVG.dll" (ByVal sFileSavePath As String, ByVal sBlackException As String) As Integer
  ''' <summary>
  ''' GetSVGSizeX and GetSVGSizeY read the drawing size back from a saved page; the three
  ''' fit-to-window calculations rely on them.
  ''' </summary>
  Public Declare Function GetSVGSizeX Lib "VCDtoSVG.dll" (ByVal sFileSavePath As String) As Integer
  Public Declare Function GetSVGSizeY Lib "VCDtoSVG.dll" (ByVal sFileSavePath As String) As Integer

  ''' <summary>
  ''' Only a non-empty folder and a positive line weight are saved, so closing before opening
  ''' anything, or with bad line-weight text, keeps the earlier settings.
  ''' </summary>
  Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    If sCurFilePath <> "" Then
      My.Settings.MyPath = sCurFilePath
    End If
    If Val(Me.tbLW.Text) > 0 Then
      My.Settings.LineWeight = tbLW.Text
    End If
    My.Settings.VectorSetting = ToolStripComboBox1.Text
    My.Settings.AllBlackException = AllBlackCbo.Text
  End Sub

  Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    ' The icons are loaded from the program folder in a fixed order. ImageIndex 0 is the default
    ' black-toggle icon, 1 is the alternate state of either toggle, and 2 is the white-background
    ' icon.
    Dim img1 As System.Drawing.Image = System.Drawing.Image.FromFile(Path.Combine(Application.StartupPath, "ACB1.ico"))
    Dim img2 As System.Drawing.Image = System.Drawing.Image.FromFile(Path.Combine(Application.StartupPath, "Color.ico"))
    Dim img3 As System.Drawing.Image = System.Drawing.Image.FromFile(Path.Combine(Application.StartupPath, "WhiteBG5.ico"))
    Me.ImageList1.Images.Add(img1)
    Me.ImageList1.Images.Add(img2)
    Me.ImageList1.Images.Add(img3)
    Me.ToolStrip1.ImageList = Me.ImageList1
    Using New WaitCursor
      Me.WindowState = FormWindowState.Maximized
      Me.WebBrowser1.Focus()
      Me.WebBrowser1.Dock = DockStyle.Fill

      ' Val returns 0 for empty or non-numeric text, so a missing or bad setting falls back to
      ' 0.4.
      If Val(My.Settings.LineWeight) > 0 Then
        Me.tbLW.Text = My.Settings.LineWeight
      Else
        Me.tbLW.Text = 0.4
      End If
      ' The empty first entry means "no exception". The 0 to 255 entries are passed as text to
      ' SetAllColorsToBlack.
      AllBlackCbo.Items.Add("")
      For i As Integer = 0 To 255
        AllBlackCbo.Items.Add(i)
      Next
      sStartup = System.Environment.GetFolderPath(System.Environment.SpecialFolder.MyDocuments)
      AllBlackCbo.Text = My.Settings.AllBlackException
      ToolStripComboBox1.Text = My.Settings.VectorSetting
      ' The Open dialog starts in the last folder a file was opened from, or in My Documents.
      If My.Settings.MyPath <> "" Then
        sStartup = My.Settings.MyPath
      Else
        sStartup = System.Environment.GetFolderPath(System.Environment.SpecialFolder.MyDocuments)
      End If

      ToolStripButton2.ToolTipText = "Application Name: " & My.Application.Info.AssemblyName & " " & _
                                     String.Format("Version {0}", My.Application.Info.Version.ToString())

      Me.WebBrowser1.DocumentText = ""
      Me.StatusBar.Text = "Status: Loading Visual CADD"
      Me.Text = "Convert/View VCD to HTML/SVG"
      ' Lets the status text paint before the DLL initialisation, which may take some time.
      Application.DoEvents()
      iWorld = Me.PictureBox1.Handle.ToInt32
      Dim rArgs As System.Collections.ObjectModel.ReadOnlyCollection(Of System.String) = My.Application.CommandLineArgs
      ' An .html argument is viewed directly without starting the converter, and the conversion
      ' controls are hidden. With no argument the converter starts now. Any other argument leaves
      ' it for Open to start later.
      If rArgs.Count > 0 Then
        If rArgs(0).EndsWith(".html") Then
          bSettingOrig = True
          Me.WebBrowser1.Navigate(rArgs(0))
          ' Splits at the last backslash, so the argument is expected to be a full path.
          sCurFilePath = rArgs(0).Substring(0, rArgs(0).LastIndexOf("\"))
          sCurFileName = rArgs(0).Substring(rArgs(0).LastIndexOf("\") + 1)
          Me.Text = "Convert/View VCD to HTML/SVG: " & sCurFileName
          ' Points the toggles and size queries at the opened file itself, so they edit it in
          ' place.
          sMyFilePathAndFilename = sCurFilePath & "\" & sCurFileName
          Me.Black.Enabled = True
          Me.ToolStripButton1.Enabled = True
          Me.Black.Text = "All Colors Black"
          Me.Black.ToolTipText = "All Colors Black"
          Me.Black.ImageIndex = 0
          Me.ToolStripButton1.Text = "White Background"
          Me.ToolStripButton1.ToolTipText = "White Background"
          Me.ToolStripButton1.ImageIndex = 2
          Me.ToolStripComboBox1.Visible = False
          Me.ToolStripSeparator6.Visible = False
          Me.tbLW.Visible = False
          Me.ToolStripLabel2.Visible = False
        End If
      Else
        StartVCADD(iWorld, AppVariables.sGetCurrdir)
      End If
    End Using


  End Sub

  ''' <summary>
  ''' Returns the DLL code. Only 1 sets the "Loaded" status text, which Open then treats as the
  ''' initialised flag. Codes outside the listed cases, such as 0 or 2, show nothing and leave the
  ''' status unchanged. TopMost keeps the message box above other windows.
  ''' </summary>
  Private Function StartVCADD(ByVal iWorld As Int32, ByVal sVCPath As String) As Integer
    Dim iRet As Integer = InitVCADD(iWorld, sVCPath, AppVariables.sVer)
    Select Case iRet
      Case 1
        Me.StatusBar.Text = "Status: Visual CADD Loaded"
      Case 600
        Application.DoEvents()
        Me.TopMost = True
        MsgBox("Error: " & iRet & "  DLL Process Creating the HTML Document Failed! V CADD Path = " & AppVariables.sGetCurrdir)
      Case 701 To 799
        Application.DoEvents()
        Me.TopMost = True
        MsgBox("Error: " & iRet & "  Multiple Visual CADD Instance Running! Visual CADD must be closed.  V CADD Path = " & AppVariables.sGetCurrdir)
      Case 501 To 599
        Application.DoEvents()
        Me.TopMost = True
        MsgBox("Error: " & iRet & "  Visual CADD Instance Running! Visual CADD must be closed.  V CADD Path = " & AppVariables.sGetCurrdir)
    End Select
    Return iRet
  End Function

  ' V CADD Canvas Processing
  Private Sub OpenToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OpenToolStripButton.Click
    Me.OpenFileDialog1.InitialDirectory = sStartup
    Me.OpenFileDialog1.FileName = ""
    Me.OpenFileDialog1.Filter = "V CADD, HTML|*.vcd*;*.html*"

    Try
      Me.OpenFileDialog1.Multiselect = False
      ' This function brings up the standard Windows "Open File" dialog
      ' box to let the user pick a file.
      If (Me.OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then
        ' If the user successfully picked a file to open,
        ' then this block of code runs.
        sCurFilePathAndName = OpenFileDialog1.FileName.ToLower
        sCurFilePath = Path.GetDirectoryName(sCurFilePathAndName)
        sCurFileName = OpenFileDialog1.SafeFileName.Substring(0, OpenFileDialog1.SafeFileName.LastIndexOf("."))
        sStartup = sCurFilePath
        Me.Text = "Convert/View VCD to HTML/SVG: " & sCurFileName

        ' The test is a substring match on the whole lowercased path, and .vcd is checked before
        ' .html.
        If sCurFilePathAndName.Contains(".vcd") Then

          Dim iRet As Integer
          ' The status text doubles as the initialised flag; any other text, including an earlier
          ' error state, causes a new InitVCADD.
          If Me.StatusBar.Text <> "Status: Visual CADD Loaded" Then
            iRet = StartVCADD(iWorld, AppVariables.sGetCurrdir)
          Else
            iRet = 1
          End If
          If iRet = 1 Then
            Using New WaitCursor
              Me.StatusBar.Text = "Status: Attempting to open " & sCurFilePathAndName
              Application.DoEvents()

              Dim myCanvas As Graphics = Me.CreateGraphics
              ' The target is 95% of the browser area inside the scroll bars, minus 5 pixels. For
              ' a width of 1000 and a 17-pixel scroll bar: (983 × 0.95) = 933.85, CInt gives 934,
              ' and minus 5 gives 929.
              dpSVGSize.x = CInt((Me.WebBrowser1.Width - SystemInformation.VerticalScrollBarWidth) * 0.95) - 5
              dpSVGSize.y = CInt((Me.WebBrowser1.Height - SystemInformation.HorizontalScrollBarHeight) * 0.95) - 5

              ' Both colour toggles stay disabled until a conversion succeeds, so they cannot edit
              ' a stale output file.
              Me.Black.Enabled = False
              Me.ToolStripButton1.Enabled = False
              Me.Black.Text = "All Colors Black"
              Me.Black.ToolTipText = "All Colors Black"
              Me.Black.ImageIndex = 0
              Me.ToolStripButton1.Text = "White Background"
              Me.ToolStripButton1.ToolTipText = "White Background"
              Me.ToolStripButton1.ImageIndex = 2
              If Not System.IO.Directory.Exists(System.Environment.GetFolderPath(System.Environment.SpecialFolder.MyDocuments) & "\VCADDViewer") Then
                System.IO.Directory.CreateDirectory(System.Environment.GetFolderPath(System.Environment.SpecialFolder.MyDocuments) & "\VCADDViewer")
              End If
              ' Each conversion returns the output path to the default file, undoing any
              ' redirection made when an HTML file was opened.
              sMyFilePathAndFilename = System.Environment.GetFolderPath(System.Environment.SpecialFolder.MyDocuments) & "\VCADDViewer\MyLastSVGFile.html"
              ' The line weight comes from Val, so non-numeric text converts with weight 0.
              iBkGnd = CreateSVG_XML(sCurFilePathAndName, sMyFilePathAndFilename, Val(tbLW.Text), dpSVGSize.x, dpSVGSize.y, Me.bExplodeVector, iWorld)
              Select Case iBkGnd
                Case 0 To 255
                  ' Always a success
                  bSettingOrig = True
                  Me.WebBrowser1.Navigate(sMyFilePathAndFilename)
                  Me.Black.Enabled = True
                  Me.ToolStripButton1.Enabled = True

                Case 600
                  Application.DoEvents()
                  MsgBox("Error: " & iBkGnd & "  DLL Process Creating the HTML Document Failed! V CADD Path = " & AppVariables.sGetCurrdir)
                Case 701 To 799
                  Application.DoEvents()
                  MsgBox("Error: " & iBkGnd & "  Multiple Visual CADD Instance Running! Visual CADD must be closed.  V CADD Path = " & AppVariables.sGetCurrdir)
                Case 501 To 599
                  Application.DoEvents()
                  MsgBox("Error: " & iBkGnd & "  Visual CADD Not Initiialized!  V CADD Path = " & AppVariables.sGetCurrdir)
                Case Else
                  Application.DoEvents()
                  MsgBox("Error: " & iBkGnd & "  Visual CADD Not Initiialized!  V CADD Path = " & AppVariables.sGetCurrdir)
              End Select
              ' This line runs after every outcome, including errors, so the next Open skips
              ' StartVCADD.
              Me.StatusBar.Text = "Status: Visual CADD Loaded"
              myCanvas.Dispose()
            End Using
          End If
        ElseIf sCurFilePathAndName.Contains(".html") Then
          Me.Black.Enabled = True
          Me.ToolStripButton1.Enabled = True
          Me.Black.Text = "All Colors Black"
          Me.Black.ToolTipText = "All Colors Black"
          Me.Black.ImageIndex = 0
          Me.ToolStripButton1.Text = "White Background"
          Me.ToolStripButton1.ToolTipText = "White Background"
          Me.ToolStripButton1.ImageIndex = 2
          sCurFilePath = My.Computer.FileSystem.GetFileInfo(sCurFilePathAndName).DirectoryName
          sCurFileName = My.Computer.FileSystem.GetFileInfo(sCurFilePathAndName).Name

          Me.bSettingOrig = True
          ' Until the next conversion the colour toggles rewrite the opened HTML file itself,
          ' because every toggle writes to sMyFilePathAndFilename.
          sMyFilePathAndFilename = sCurFilePathAndName
          Me.WebBrowser1.Navigate(sCurFilePathAndName)
          Me.Text = "Convert/View VCD to HTML/SVG: " & sCurFileName
        Else
          MsgBox("Bad File Type")
        End If
      End If

    Catch Exp As Exception
      ' Reports any errors that might pop up if trying to 
      ' read the file.
      MsgBox(Exp.Message)
    End Try


  End Sub

  Private Sub ToolStripButton5_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    Me.WebBrowser1.Refresh()
  End Sub

  ''' <summary>
  ''' Calls ExecWB late-bound on the underlying browser object, which needs Option Strict Off. Value
  ''' is the zoom percentage. Any COM error, such as no document being loaded, is shown in a message
  ''' box.
  ''' </summary>
  Public Sub PerformZoom(ByVal Value As Integer)
    Try
      Dim ADocument As Object = Me.WebBrowser1.ActiveXInstance

      ADocument.ExecWB(Exec.OLECMDID_OPTICAL_ZOOM, execOpt.OLECMDEXECOPT_PROMPTUSER, _
                       Value, IntPtr.Zero)

    Catch ex As Exception
      MsgBox(ex.Message)

    End Try
  End Sub

  ''' <summary>
  ''' Zooms in by 10 percentage points from whatever the last fit or step left.
  ''' </summary>
  Private Sub ToolStripButton4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
    If sCurFilePath <> "" Then
      InitialZoom += 10
      Call PerformZoom(InitialZoom)
    End If
  End Sub


  ''' <summary>
  ''' Zooms out by 10 points. InitialZoom has no lower bound here.
  ''' </summary>
  Private Sub ToolStripButton6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton6.Click
    If sCurFilePath <> "" Then
      InitialZoom -= 10
      Call PerformZoom(InitialZoom)
    End If
  End Sub


  ''' <summary>
  ''' Refits whenever the control holds a document. The drawing axis with the larger size-to-view
  ''' ratio sets the zoom. For a 1600×900 drawing in an 800×600 view, 2 is not less than 1.5, so the
  ''' zoom becomes 800/1600×100 = 50. Assigning to the Integer rounds the result.
  ''' </summary>
  Private Sub Form1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
    If Me.WebBrowser1.DocumentText <> "" Then
      Dim dpViewSize As AppVariables.POINT2D
      dpViewSize.x = Me.WebBrowser1.Width - SystemInformation.VerticalScrollBarWidth - 5
      dpViewSize.y = Me.WebBrowser1.Height - SystemInformation.HorizontalScrollBarHeight - 5
      Dim iSVGSizeX As Integer
      Dim iSVGSizeY As Integer
      iSVGSizeX = GetSVGSizeX(sMyFilePathAndFilename)
      iSVGSizeY = GetSVGSizeY(sMyFilePathAndFilename)
      If iSVGSizeX / dpViewSize.x < iSVGSizeY / dpViewSize.y Then
        InitialZoom = dpViewSize.y / iSVGSizeY * 100
      Else
        InitialZoom = dpViewSize.x / iSVGSizeX * 100
      End If
      Call PerformZoom(InitialZoom)
    End If
  End Sub

  ''' <summary>
  ''' Fit-to-window button; it uses the same ratio test as the resize and load handlers but needs a
  ''' loaded file.
  ''' </summary>
  Private Sub ToolStripButton7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton7.Click
    If sCurFilePath <> "" Then
      Dim dpViewSize As AppVariables.POINT2D
      dpViewSize.x = Me.WebBrowser1.Width - SystemInformation.VerticalScrollBarWidth - 5
      dpViewSize.y = Me.WebBrowser1.Height - SystemInformation.HorizontalScrollBarHeight - 5
      Dim iSVGSizeX As Integer
      Dim iSVGSizeY As Integer
      iSVGSizeX = GetSVGSizeX(sMyFilePathAndFilename)
      iSVGSizeY = GetSVGSizeY(sMyFilePathAndFilename)
      If iSVGSizeX / dpViewSize.x < iSVGSizeY / dpViewSize.y Then
        InitialZoom = dpViewSize.y / iSVGSizeY * 100
      Else
        InitialZoom = dpViewSize.x / iSVGSizeX * 100
      End If
      Call PerformZoom(InitialZoom)
    End If
  End Sub


  Private Sub PrintToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrintToolStripButton.Click
    If sCurFilePath <> "" Then
      ' The white background is switched on before printing; that toggle triggers the reload
      ' whose DocumentCompleted shows the preview. A page already white is previewed at once.
      If Me.ToolStripButton1.Text = "White Background" Then
        ' The flag must be set before PerformClick, because the Navigate inside the toggle ends in
        ' the DocumentCompleted that reads it.
        bProcessingPrint = True
        Me.ToolStripButton1.PerformClick()
      Else
        Me.WebBrowser1.ShowPrintPreviewDialog()
      End If
    End If
  End Sub

  Private Sub ToolStripButton3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
    If sCurFilePath <> "" Then
      ' Page setup and printing both go through the browser's own dialogs.
      Me.WebBrowser1.ShowPageSetupDialog()
    End If
  End Sub

  Private Sub ToolStripButton10_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton10.Click
    If sCurFilePath <> "" Then
      Me.WebBrowser1.ShowPrintDialog()
    End If
  End Sub

  Private Sub PasteToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PasteToolStripButton.Click
    If sCurFilePath <> "" Then
      Try
        ' Appending ".html" changes sCurFileName for good. For an opened drawing "plan", the page
        ' is written as "plan.html" beside the source drawing.
        If Not sCurFileName.EndsWith(".html") Then
          sCurFileName &= ".html"
        End If
        Dim sFilePath As String = sCurFilePath & "\" & sCurFileName
        ' sFilePath is passed ByRef, so a name picked in the save dialog replaces it before it
        ' is added to the clipboard list. A cancelled or failed save adds nothing.
        If WriteTextStringToFile(sFilePath, Me.WebBrowser1.DocumentText, True) Then
          Dim ar As New ArrayList
          ar.Add(sFilePath)
          ClipboardCopyFiles(ar)
        End If
      Catch ex As Exception
        MsgBox(ex.Source & " : " & ex.Message)
      End Try
    End If
  End Sub

  ''' <summary>
  ''' Writes the current page text to the same path the Copy button uses, asking before overwriting.
  ''' The Boolean result is not used here.
  ''' </summary>
  Private Sub SaveToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveToolStripButton.Click
    If sCurFilePath <> "" Then
      Try
        If Not sCurFileName.EndsWith(".html") Then
          sCurFileName &= ".html"
        End If
        Dim sFilePath As String = sCurFilePath & "\" & sCurFileName
        WriteTextStringToFile(sFilePath, Me.WebBrowser1.DocumentText, True)
      Catch ex As Exception
        MsgBox(ex.Source & " : " & ex.Message)
      End Try
    End If
  End Sub

  ' White/Black Background Processing

  Private Sub ToolStripButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
    ' The button's caption holds the toggle state. "Drawing Background" means white is applied
    ' now, so a click restores the captured original, which also undoes all-black. Otherwise the
    ' DLL whitens the file in place. Either way the file is reloaded without arming bSettingOrig,
    ' so sOrigFileString keeps the unmodified page.
    If sCurFilePath <> "" Then
      Using New WaitCursor
        If Me.ToolStripButton1.Text = "Drawing Background" Then
          Me.ToolStripButton1.Text = "White Background"
          Me.ToolStripButton1.ToolTipText = "White Background"
          Me.ToolStripButton1.ImageIndex = 2
          Me.Black.Text = "All Colors Black"
          Me.Black.ImageIndex = 0
          Me.Black.ToolTipText = "All Colors Black"
          WriteTextStringToFile(sMyFilePathAndFilename, sOrigFileString, False)
        Else
          Me.ToolStripButton1.Text = "Drawing Background"
          Me.ToolStripButton1.ToolTipText = "Drawing Background"
          Me.ToolStripButton1.ImageIndex = 1
          SetBgColorToWhite(sMyFilePathAndFilename)
        End If
        Me.WebBrowser1.Navigate(sMyFilePathAndFilename)
      End Using
    End If
  End Sub

  Private Sub Black_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Black.Click
    ' "Display Colors" means all-black is applied now, so a click restores the original and resets
    ' both toggles. Otherwise the file is blackened in place, with the combo text as the
    ' exception, and the background toggle is set to its "Drawing Background" state.
    If sCurFilePath <> "" Then
      Using New WaitCursor
        If Me.Black.Text = "Display Colors" Then
          Me.ToolStripButton1.Text = "White Background"
          Me.ToolStripButton1.ToolTipText = "White Background"
          Me.ToolStripButton1.ImageIndex = 2
          Me.Black.Text = "All Colors Black"
          Me.Black.ToolTipText = "All Colors Black"
          Me.Black.ImageIndex = 0
          WriteTextStringToFile(sMyFilePathAndFilename, sOrigFileString, False)
        Else
          Me.Black.Text = "Display Colors"
          Me.Black.ToolTipText = "Display All Colors"
          Me.Black.ImageIndex = 1
          Me.ToolStripButton1.Text = "Drawing Background"
          Me.ToolStripButton1.ToolTipText = "Drawing Background"
          Me.ToolStripButton1.ImageIndex = 1
          SetAllColorsToBlack(sMyFilePathAndFilename, Me.AllBlackCbo.Text)
        End If
        Me.WebBrowser1.Navigate(sMyFilePathAndFilename)
      End Using
    End If
  End Sub


  Private Sub ToolStripButton2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
    ' Shows the same name and version text as the About button's tooltip.
    MsgBox("Application Name: " & My.Application.Info.AssemblyName & " " & _
                                   String.Format("Version {0}", My.Application.Info.Version.ToString()))
  End Sub

  ''' <summary>
  ''' After a new load, this stores the page as the original and fits it to the view. The fit ratio
  ''' uses the same rule as Form1_Resize. After a reload started by Print, it opens the preview
  ''' instead. Reloads from the colour toggles match neither flag and only redisplay the page.
  ''' </summary>
  Private Sub WebBrowser1_DocumentCompleted2(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted
    If bSettingOrig Then
      sOrigFileString = Me.WebBrowser1.DocumentText
      bSettingOrig = False
      Dim dpViewSize As AppVariables.POINT2D
      dpViewSize.x = Me.WebBrowser1.Width - SystemInformation.VerticalScrollBarWidth - 5
      dpViewSize.y = Me.WebBrowser1.Height - SystemInformation.HorizontalScrollBarHeight - 5
      Dim iSVGSizeX As Integer
      Dim iSVGSizeY As Integer
      iSVGSizeX = GetSVGSizeX(sMyFilePathAndFilename)
      iSVGSizeY = GetSVGSizeY(sMyFilePathAndFilename)
      If iSVGSizeX / dpViewSize.x < iSVGSizeY / dpViewSize.y Then
        InitialZoom = dpViewSize.y / iSVGSizeY * 100
      Else
        InitialZoom = dpViewSize.x / iSVGSizeX * 100
      End If
      Call PerformZoom(InitialZoom)
    ElseIf bProcessingPrint Then
      bProcessingPrint = False
      Me.WebBrowser1.ShowPrintPreviewDialog()
    End If

  End Sub

  ''' <summary>
  ''' With bCheckForExists, an existing file prompts the user. Yes deletes the file. No opens a Save
  ''' dialog, and the chosen name is written back through the ByRef path. Without the check, an
  ''' existing file is deleted silently. The function returns True only after a write. A cancelled
  ''' dialog falls through to the default False, and an exception shows its details and also returns
  ''' False.
  ''' </summary>
  Public Function WriteTextStringToFile(ByRef sFilePath As String, ByVal sText As String, ByVal bCheckForExists As Boolean) As Boolean
    Try
      Dim bIsOk As Boolean = True
      If bCheckForExists Then
        If System.IO.File.Exists(sFilePath) Then
          If MsgBoxResult.Yes = MsgBox(sFilePath & vbCrLf & vbCrLf & "A File by this Name Already Exists. Overwrite?", MsgBoxStyle.YesNo, "Overwrite?") Then
            System.IO.File.Delete(sFilePath)
            bIsOk = True
          Else
            Me.SaveFileDialog1.Filter = "TXT Files (*.html*)|*.html"
            Me.SaveFileDialog1.InitialDirectory = My.Computer.FileSystem.GetFileInfo(sFilePath).DirectoryName
            Me.SaveFileDialog1.FileName = My.Computer.FileSystem.GetFileInfo(sFilePath).Name
            If Me.SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
              sFilePath = Me.SaveFileDialog1.FileName
              bIsOk = True
            Else
              bIsOk = False
            End If
          End If
        End If
      Else
        If System.IO.File.Exists(sFilePath) Then
          System.IO.File.Delete(sFilePath)
          bIsOk = True
        End If
      End If
      If bIsOk Then
        ' Creates the target folder if it is missing, so a new name picked in the dialog can still
        ' be written.
        Dim di As New IO.DirectoryInfo(GetFolderFromFileName(sFilePath))
        If Not di.Exists Then di.Create()
        '   Write string to file.
        Dim fs As System.IO.FileStream = System.IO.File.Create(sFilePath)
        ' GetBytes does not prepend the byte-order mark, so the file holds only the encoded text.
        Dim byteArray() As Byte = New System.Text.UTF8Encoding(True).GetBytes(sText)
        fs.Write(byteArray, 0, byteArray.Length)
        fs.Close()
        Return True
      End If
    Catch ex As Exception
      MsgBox(ex.ToString)
      Return False
    End Try
  End Function

  Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

  End Sub


  Private Sub ToolStripComboBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripComboBox1.Click

  End Sub

  ''' <summary>
  ''' The flag is read only by the next CreateSVG_XML call, so changing it does not alter a page
  ''' already shown.
  ''' </summary>
  Private Sub ToolStripComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripComboBox1.SelectedIndexChanged
    If Me.ToolStripComboBox1.Text = "Explode Vector Fonts" Then
      Me.bExplodeVector = True
    Else
      Me.bExplodeVector = False
    End If
  End Sub

End Class
