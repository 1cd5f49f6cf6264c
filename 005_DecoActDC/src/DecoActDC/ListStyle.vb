Namespace DecoActDC

  ''' <summary>
  ''' Directory list format. 
  ''' </summary>
  Public Enum ListStyle As Integer


    ''' <summary>
    ''' Use unix servers to provide list.
    ''' </summary>
    Unix = 0

    ''' <summary>
    ''' Use Microsoft servers to provide list.
    ''' </summary>
    Windows = 1

  End Enum

End Namespace
