' Shared program-wide state: file names, paths, format and mode flags and numeric settings, none
' initialized here, so strings start as Nothing and numbers as zero.
Option Explicit On
Imports system.math


Module PublicVariable
    Public ReadIntFileName As String
    Public IntDataPoints As Integer
    ''' <summary>
    ''' The bound 8911 is an upper index, so the array holds 8912 elements, indexed 0 to 8911.
    ''' </summary>
    Public IntEnergy(8911) As Double
    Public Cur_Path_Param As String
    Public Default_Path As String 'default path
    Public BL_User_Path As String
    Public EAfactor As Double

    Public AbsAtom As String
    Public AbsEdge As String

    Public Flg_FileFormat As Integer
    Public Flg_SaveFileFormat As Integer
    Public Flg_DetectionMode As Integer
    Public Flg_Angle As Integer

    Public ReadFileName As String
    Public SaveFileName As String
    Public BL_Dcryst As Double

End Module
