Module Globel

#Region "User"

    ''' <summary>
    ''' One shared instance for the whole library.
    ''' </summary>
    Public userInfo As New userInformation()

#End Region

    ''' <summary>
    ''' Shared by all ErrorHandler instances. They only add to it, so earlier codes stay in the
    ''' list.
    ''' </summary>
    Friend ExceptionCollection As New ArrayList
    Public WrapAround As Double 'wrap around effect
    Public Refrig As Double 'refrigeration effect
    Public Tubes As Double 'total heat emitted from tubes 
    Public FinWeight As Double
    Public TubeWeight As Double 'weight of the tubes

End Module
