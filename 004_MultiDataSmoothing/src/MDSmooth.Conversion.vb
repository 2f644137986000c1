' Turns the scan arrays that the form shares into derived values and export text. CalcEnergy fills
' Energy from either the observed or the calculated angles through cAtoE. CalcMt fills Mt from It
' and I0. CreatEx3Header and CreatPfFormatData build header and data text. Every loop runs to
' DataPoints, so each array must have at least that many elements. Each Calc method clears its
' flag only after a full pass, so the flag stays set on an unknown mode or an exception.
Partial Public Class MDSmooth : Inherits System.Windows.Forms.Form

    Private Sub CalcEnergy()
        Dim iCnt As Integer = 0

        Try
            If (Flg_Angle = 0) Then
                For iCnt = 0 To DataPoints - 1
                    ' Results are rounded to 8 decimals. A zero angle gives Infinity, which passes
                    ' through Math.Round unchanged.
                    Energy(iCnt) = Math.Round(cAtoE(Angle_Obs(iCnt)), 8)
                Next iCnt
            ElseIf (Flg_Angle = 1) Then
                For iCnt = 0 To DataPoints - 1
                    Energy(iCnt) = Math.Round(cAtoE(Angle_Cal(iCnt)), 8)
                Next iCnt
            Else
                ' Any other Flg_Angle value leaves Energy and Flg_CalcEnergy untouched.
                Exit Sub
            End If
        Catch ex As Exception
            ' Entries written before the exception stay in Energy.
            Exit Sub
        End Try
        Flg_CalcEnergy = 0
    End Sub

    Private Sub CalcMt()
        Dim iCnt As Integer = 0

        Try
            Select Case Flg_DetectionMode
                Case 0  'Absorption　Mode
                    For iCnt = 0 To DataPoints - 1
                        ' For example, It=0.5 and I0=1 gives about 0.693. A zero It gives
                        ' +Infinity and a zero I0 gives -Infinity or NaN, without throwing.
                        Mt(iCnt) = -(Math.Log(It(iCnt) / I0(iCnt)))
                    Next iCnt
                Case 1  'Fluorescence Mode
                    For iCnt = 0 To DataPoints - 1
                        ' For example, It=0.5 and I0=1 gives Mt=0.5.
                        Mt(iCnt) = It(iCnt) / I0(iCnt)
                    Next iCnt
                Case Else
                    Exit Sub
            End Select
        Catch ex As Exception
            Exit Sub
        End Try
        Flg_CalcMt = 0
    End Sub

    Private Function cAtoE(ByVal angle As Double) As Double
        ' Angle is in degrees; at 30 degrees the sine is 0.5, so the result is EAfactor /
        ' BL_Dcryst. Bragg relation, so energy falls as 2d·sinθ grows. A zero angle or a zero
        ' BL_Dcryst gives Infinity, not an exception.
        Return EAfactor / (2 * BL_Dcryst * Math.Sin(angle / 180 * Math.PI))
    End Function

    Private Sub CreatEx3Header(ByVal Atom As String, ByVal Edge As String)

        ' Only Atom, Edge and Measure_Mode are trimmed. The final [EX_BEGIN] has no line break, so
        ' whatever follows must supply one.
        Ex3_Header = "[EX_DATA]" & vbCrLf
        Ex3_Header = Ex3_Header & "*DATE=" & Header_Date & "[" & Header_Time & "]" & vbCrLf
        Ex3_Header = Ex3_Header & "*EX_SAMPLE=" & Header_FileName & vbCrLf
        Ex3_Header = Ex3_Header & "*EX_ATOM=" & Trim(Atom) & vbCrLf
        Ex3_Header = Ex3_Header & "*EX_EDGE=" & Trim(Edge) & vbCrLf
        Ex3_Header = Ex3_Header & "*EX_COMMENT=" & vbCrLf
        Ex3_Header = Ex3_Header & "*EX_GONIO=" & vbCrLf
        Ex3_Header = Ex3_Header & "*EX_ATTACHIMENT=" & vbCrLf
        Ex3_Header = Ex3_Header & "*EX_TARGET=" & vbCrLf
        Ex3_Header = Ex3_Header & "*EX_FILAMENT=" & vbCrLf
        Ex3_Header = Ex3_Header & "*EX_MEASURE=" & Trim(Measure_Mode) & vbCrLf
        Ex3_Header = Ex3_Header & "*EX_I0_DETECTOR=" & vbCrLf
        Ex3_Header = Ex3_Header & "*EX_I_DETECTOR=" & vbCrLf
        Ex3_Header = Ex3_Header & "*EX_CRYSTAL= " & Header_Mono & vbCrLf
        Ex3_Header = Ex3_Header & "*EX_2D=" & Header_2D & vbCrLf
        Ex3_Header = Ex3_Header & "*EX_KV=" & vbCrLf
        Ex3_Header = Ex3_Header & "*EX_MA=" & vbCrLf
        Ex3_Header = Ex3_Header & "*EX_SLIT_DS=" & vbCrLf
        Ex3_Header = Ex3_Header & "*EX_SLIT_RS=" & vbCrLf
        Ex3_Header = Ex3_Header & "*EX_SLIT_H=" & vbCrLf
        Ex3_Header = Ex3_Header & "*EX_REPEAT=" & vbCrLf
        Ex3_Header = Ex3_Header & "*EX_AREA1=" & vbCrLf
        Ex3_Header = Ex3_Header & "*EX_AREA2=" & vbCrLf
        Ex3_Header = Ex3_Header & "*EX_AREA3=" & vbCrLf
        Ex3_Header = Ex3_Header & "*EX_AREA4=" & vbCrLf
        Ex3_Header = Ex3_Header & "*EX_AREA5=" & vbCrLf
        Ex3_Header = Ex3_Header & vbCrLf
        Ex3_Header = Ex3_Header & "[EX_BEGIN]"

    End Sub

    Private Sub CreatPfFormatData(ByRef s As String)

        Dim iCnt As Integer

        For iCnt = 0 To DataPoints - 1
            ' Each value is formatted and then right-aligned in a fixed width. Because # shows no
            ' leading zero, 0.5 becomes ".50000", padded to 10 characters.
            s = s & RSet(Format(Angle_Cal(iCnt), "##.00000"), 10) _
                & RSet(Format(Angle_Obs(iCnt), "##.00000"), 10) _
                & RSet(Format(DwellTime(iCnt), "##.00"), 10) & " " _
                & RSet(Format(I0_Smooth(iCnt), "##.000000"), 9) & " " _
                & RSet(Format(It_Smooth(iCnt), "##.000000"), 9) & vbCrLf
        Next iCnt
        ' The rows end with a Ctrl-Z character and CRLF, appended to the caller's existing text in
        ' s.
        s = s & Chr(26) & vbCrLf
    End Sub

End Class
