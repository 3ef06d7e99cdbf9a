Module FileUtilities

  ''' <summary>
  ''' The folder part of a file's path, split at its last backslash or slash.
  ''' </summary>
  Public Function GetFolderFromFileName(ByVal sFilePath As String) As String
    Return sFilePath.Substring(0, sFilePath.LastIndexOfAny(New Char() {"\"c, "/"c}))
  End Function

  ''' <summary>
  ''' Puts the listed files on the clipboard as a file drop list.
  ''' </summary>
  Public Sub ClipboardCopyFiles(ByVal aFiles As ArrayList)
    Dim sFiles As New System.Collections.Specialized.StringCollection
    For Each sFile As String In aFiles
      sFiles.Add(sFile)
    Next
    Clipboard.SetFileDropList(sFiles)
  End Sub

End Module
