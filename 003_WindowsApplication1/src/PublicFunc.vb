Imports System.Math

Module PublicFunc
    ''' <summary>
    ''' Bragg relation with the angle in degrees: E = EAfactor / (2 d sin θ), d being the crystal
    ''' spacing read from the PF header and EAfactor the constant the Option menu sets.
    ''' </summary>
    Public Function cAtoE(ByVal angle As Double) As Double
        cAtoE = PublicConst.EAfactor / (2 * PublicVariable.BL_Dcryst * Sin(angle / 180 * PI))
    End Function

    ''' <summary>
    ''' Inverse of cAtoE: the angle in degrees for an energy.
    ''' </summary>
    Public Function cEtoA(ByVal energy As Double) As Double
        cEtoA = Asin((PublicConst.EAfactor / (2 * PublicVariable.BL_Dcryst)) / energy) / PI * 180
    End Function
End Module
