' Shares one program-wide Double value that any code can read or change.
Option Strict Off
Option Explicit On

Module PublicConst
    ''' <summary>
    ''' Starts at zero until some code assigns it.
    ''' </summary>
    Public EAfactor As Double
End Module
