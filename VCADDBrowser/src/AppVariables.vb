Module AppVariables

  Public Structure POINT2D
    Public x As Double
    Public y As Double
  End Structure

  ''' <summary>
  ''' The V CADD path handed to the converter: the current directory.
  ''' </summary>
  Public ReadOnly Property sGetCurrdir As String
    Get
      Return CurDir()
    End Get
  End Property

  ''' <summary>
  ''' The version number handed to InitVCADD.
  ''' </summary>
  Public sVer As Integer = 1

End Module
