' Writes a small PF "9809" raw file: the header lines at their fixed columns, then the table of
' angle_calc, angle_obs, dwell, I0 and It in 10-character fields.
Friend Module PfFile
    Friend Function WritePf(file As String, d As Double, rows As Double(,), Optional mode As String = "Transmission") As String
        Dim text As New Text.StringBuilder()
        text.AppendLine("  9809     PF raw data")
        text.AppendLine("sample1".PadRight(17) & "26.03.15 10:30")
        text.AppendLine(" Ring 2.5GeV")
        text.AppendLine(" Beamline")
        text.AppendLine("Mono : " & "Si(111)".PadRight(19) & d.ToString(Globalization.CultureInfo.InvariantCulture).PadLeft(10))
        text.AppendLine(Space(11) & mode)
        text.AppendLine("    Offset")
        For i = 0 To rows.GetLength(0) - 1
            For c = 0 To 4
                text.Append(rows(i, c).ToString("0.0000", Globalization.CultureInfo.InvariantCulture).PadLeft(10))
            Next
            text.AppendLine()
        Next
        IO.File.WriteAllText(file, text.ToString())
        Return file
    End Function

    ' E = EAfactor / (2 d sin θ), θ in degrees.
    Friend Function BraggEnergy(factor As Double, d As Double, angle As Double) As Double
        Return factor / (2 * d * Math.Sin(angle * Math.PI / 180))
    End Function
End Module
