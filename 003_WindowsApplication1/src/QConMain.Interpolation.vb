' Resamples the loaded absorption spectrum, and for file format 0 also its I0 counts, onto the
' energy grid in PublicVariable.IntEnergy, filling Int_Mt and Int_I0_cps. The click handler picks
' raw or smoothed data and trims the ends where the energy step is under 0.01. It then walks both
' grids forward once; for each target energy it copies an exact match, holds an end value, draws a
' line, or calls NewtonIntp and NewtonIntpI0 on a window of neighbours. Both Newton routines read
' the source arrays themselves, chosen by Flg_RawData, so that flag must agree with the copies
' made first. Afterwards the handler lists and plots the result and, for format 0, rebuilds angles
' and It counts.
Option Explicit On

Partial Public Class QConMain
    Inherits System.Windows.Forms.Form

    Private Sub ButInterpolation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButInterpolation.Click

        Dim Start_Point As Integer
        Dim End_point As Integer
        Dim Diff_Energy As Double
        Dim IntP As Integer         'interpolated point
        Dim PrP As Integer          'Points around interpolated point
        ' The local copies hold indices 0 to 8911, so DataPoints must not exceed 8912.
        Dim Int_Mt_raw(8911) As Double
        Dim Int_I0_cps_Raw(8911) As Double


        PrP = 0
        Flg_RawData = 0 'Raw data of Absorption spectrum

        ' Smoothed data is used only when the checkbox is ticked and the smoothed-save menu item
        ' is enabled; otherwise the raw Mt and I0_cps arrays are copied, even with the checkbox
        ' ticked.
        If CBDataSmoothing.Checked = True Then
            If SmoothedFileSaveToolStripMenuItem.Enabled = True Then      'Smoothed data read
                For PrP = 0 To DataPoints - 1
                    Int_Mt_raw(PrP) = Mt_Smooth(PrP)
                Next

                If Flg_FileFormat = 0 Then
                    For PrP = 0 To DataPoints - 1
                        Int_I0_cps_Raw(PrP) = I0_cps_Smooth(PrP)
                    Next
                End If

                Flg_RawData = 1 'Smoothed data of Absorption spectrum

            Else                'Raw data read
                For PrP = 0 To DataPoints - 1
                    Int_Mt_raw(PrP) = Mt(PrP)
                Next

                If Flg_FileFormat = 0 Then
                    For PrP = 0 To DataPoints - 1
                        Int_I0_cps_Raw(PrP) = I0_cps(PrP)
                    Next
                End If

                Flg_RawData = 0 'Raw data of Absorption spectrum
            End If
        Else                    'No data smoothing
            For PrP = 0 To DataPoints - 1
                Int_Mt_raw(PrP) = Mt(PrP)
            Next

            If Flg_FileFormat = 0 Then
                For PrP = 0 To DataPoints - 1
                    Int_I0_cps_Raw(PrP) = I0_cps(PrP)
                Next
            End If

            Flg_RawData = 0 'Raw data of Absorption spectrum
        End If

        'Search first siginificantly different point (specific to the beamline)
        For PrP = 0 To DataPoints - 1
            Diff_Energy = Energy(PrP + 1) - Energy(PrP)
            If (Diff_Energy >= 0.01) Then
                Exit For
            End If
        Next
        ' Start_Point is the lower index of the first pair at least 0.01 apart. For energies
        ' 100.000, 100.005, 100.5 the steps are 0.005 and 0.495, so Start_Point is 1 and point 0
        ' is never used.
        Start_Point = PrP

        'Search last siginificantly different point (specific to the beamline)
        For PrP = DataPoints - 2 To 0 Step -1
            Diff_Energy = Energy(PrP + 1) - Energy(PrP)
            If (Diff_Energy >= 0.01) Then
                Exit For
            End If
        Next
        ' End_point is the lower index of the last pair at least 0.01 apart, so with a final step
        ' of 0.004 the last raw point is dropped and End_point is the one two places from the end.
        End_point = PrP

        ' PrP is carried from one target to the next and only moves forward, so both IntEnergy and
        ' Energy must be in ascending order.
        PrP = Start_Point
        For IntP = 0 To PublicVariable.IntDataPoints - 1
            ' Advances PrP to the first raw point above the target, so the target lies between
            ' PrP-1 and PrP. An exact match is copied and goes straight to the next target without
            ' moving PrP. The scan stops at End_point.
            Do While PublicVariable.IntEnergy(IntP) >= Energy(PrP)
                If PublicVariable.IntEnergy(IntP) = Energy(PrP) Then
                    Int_Mt(IntP) = Int_Mt_raw(PrP)              'Interpolated Absorption
                    If Flg_FileFormat = 0 Then                  'Interpolated I0
                        Int_I0_cps(IntP) = Int_I0_cps_Raw(PrP)
                    End If
                    Continue For
                ElseIf PrP = End_point Then
                    Exit Do
                Else
                    PrP += 1
                End If
            Loop
            ' The first matching case wins, so on short spectra where the start and end ranges
            ' overlap, the start cases take priority. The window shrinks near either end so that
            ' every index used stays between Start_Point and End_point-1.
            Select Case PrP
                Case Start_Point
                    Int_Mt(IntP) = Int_Mt_raw(PrP)          'Interpolated Absorption
                    If Flg_FileFormat = 0 Then              'Interpolated I0
                        Int_I0_cps(IntP) = Int_I0_cps_Raw(PrP)
                    End If
                Case Start_Point + 1
                    ' Line through points PrP-1 and PrP, written as slope*E + intercept. For (1,
                    ' 2) and (3, 6) the slope is 2 and the intercept is (2*3 - 6*1)/2 = 0, so E =
                    ' 2 gives 4.
                    Int_Mt(IntP) = ((Int_Mt_raw(PrP) - Int_Mt_raw(PrP - 1)) _
                         / (Energy(PrP) - Energy(PrP - 1))) * PublicVariable.IntEnergy(IntP) _
                         + (Int_Mt_raw(PrP - 1) * Energy(PrP) - Int_Mt_raw(PrP) * Energy(PrP - 1)) _
                         / (Energy(PrP) - Energy(PrP - 1))
                    If Flg_FileFormat = 0 Then              'Interpolated I0
                        Int_I0_cps(IntP) = ((Int_I0_cps_Raw(PrP) - Int_I0_cps_Raw(PrP - 1)) _
                         / (Energy(PrP) - Energy(PrP - 1))) * PublicVariable.IntEnergy(IntP) _
                         + (Int_I0_cps_Raw(PrP - 1) * Energy(PrP) - Int_I0_cps_Raw(PrP) * Energy(PrP - 1)) _
                         / (Energy(PrP) - Energy(PrP - 1))
                    End If
                ' Targets at or past the End_point energy take its value unchanged. The others
                ' lie between PrP-1 and PrP and get the line through these two points.
                Case End_point - 1, End_point
                    If PrP = End_point AndAlso PublicVariable.IntEnergy(IntP) >= Energy(PrP) Then
                        Int_Mt(IntP) = Int_Mt_raw(PrP)          'Interpolated Absorption
                        If Flg_FileFormat = 0 Then              'Interpolated I0
                            Int_I0_cps(IntP) = Int_I0_cps_Raw(PrP)
                        End If
                    Else
                        Int_Mt(IntP) = ((Int_Mt_raw(PrP) - Int_Mt_raw(PrP - 1)) _
                             / (Energy(PrP) - Energy(PrP - 1))) * PublicVariable.IntEnergy(IntP) _
                             + (Int_Mt_raw(PrP - 1) * Energy(PrP) - Int_Mt_raw(PrP) * Energy(PrP - 1)) _
                             / (Energy(PrP) - Energy(PrP - 1))
                        If Flg_FileFormat = 0 Then              'Interpolated I0
                            Int_I0_cps(IntP) = ((Int_I0_cps_Raw(PrP) - Int_I0_cps_Raw(PrP - 1)) _
                             / (Energy(PrP) - Energy(PrP - 1))) * PublicVariable.IntEnergy(IntP) _
                             + (Int_I0_cps_Raw(PrP - 1) * Energy(PrP) - Int_I0_cps_Raw(PrP) * Energy(PrP - 1)) _
                             / (Energy(PrP) - Energy(PrP - 1))
                        End If
                    End If
                ' Four points, PrP-2 to PrP+1, give a cubic around the interval PrP-1 to PrP. With
                ' Start_Point 0 and PrP 2 this uses points 0 to 3.
                Case Start_Point + 2
                    Call NewtonIntp(PrP - 2, PrP + 1, IntP, Flg_RawData)
                    If Flg_FileFormat = 0 Then              'Interpolated I0
                        Call NewtonIntpI0(PrP - 2, PrP + 1, IntP, Flg_RawData)
                    End If
                Case End_point - 2
                    Call NewtonIntp(PrP - 2, PrP + 1, IntP, Flg_RawData)
                    If Flg_FileFormat = 0 Then              'Interpolated I0
                        Call NewtonIntpI0(PrP - 2, PrP + 1, IntP, Flg_RawData)
                    End If
                ' Six points, three on each side of the interval, with the lowest index equal to
                ' Start_Point or the highest equal to End_point-1.
                Case Start_Point + 3
                    Call NewtonIntp(PrP - 3, PrP + 2, IntP, Flg_RawData)
                    If Flg_FileFormat = 0 Then              'Interpolated I0
                        Call NewtonIntpI0(PrP - 3, PrP + 2, IntP, Flg_RawData)
                    End If
                Case End_point - 3
                    Call NewtonIntp(PrP - 3, PrP + 2, IntP, Flg_RawData)
                    If Flg_FileFormat = 0 Then              'Interpolated I0
                        Call NewtonIntpI0(PrP - 3, PrP + 2, IntP, Flg_RawData)
                    End If
                ' Eight points, four on each side of the interval.
                Case Start_Point + 4
                    Call NewtonIntp(PrP - 4, PrP + 3, IntP, Flg_RawData)
                    If Flg_FileFormat = 0 Then              'Interpolated I0
                        Call NewtonIntpI0(PrP - 4, PrP + 3, IntP, Flg_RawData)
                    End If
                Case End_point - 4
                    Call NewtonIntp(PrP - 4, PrP + 3, IntP, Flg_RawData)
                    If Flg_FileFormat = 0 Then              'Interpolated I0
                        Call NewtonIntpI0(PrP - 4, PrP + 3, IntP, Flg_RawData)
                    End If
                ' Interior targets use ten points, PrP-5 to PrP+4, a polynomial of degree nine.
                Case Else
                    Call NewtonIntp(PrP - 5, PrP + 4, IntP, Flg_RawData)
                    If Flg_FileFormat = 0 Then              'Interpolated I0
                        Call NewtonIntpI0(PrP - 5, PrP + 4, IntP, Flg_RawData)
                    End If
            End Select
        Next

        'display Interpolated data
        Dim Intmemo As String
        ' Each line after the count holds the target energy and the interpolated absorption,
        ' separated by a tab.
        Intmemo = Trim(PublicVariable.IntDataPoints) + " points" + vbCrLf
        For PrP = 0 To PublicVariable.IntDataPoints - 1
            Intmemo += Format(PublicVariable.IntEnergy(PrP), "######.00000000") + vbTab + Format(Int_Mt(PrP), "#0.00000000") + vbCrLf
        Next
        TBIntmemo.Text = Intmemo

        Call PlotIntp_Data(Flg_RawData)

        'Translated raw data
        If (Flg_FileFormat = 0) Then
            IntP = 0
            For IntP = 0 To PublicVariable.IntDataPoints - 1
                Int_Angle(IntP) = cEtoA(PublicVariable.IntEnergy(IntP))
            Next

            If RButTrans.Checked = True Then
                IntP = 0
                For IntP = 0 To PublicVariable.IntDataPoints - 1
                    ' Inverts the transmission relation Mt = ln(I0/It), so It = I0 times exp(-Mt).
                    Int_It_cps(IntP) = Math.Exp(Int_Mt(IntP) * (-1)) * Int_I0_cps(IntP)
                Next
            ElseIf RButFluo.Checked = True Then
                IntP = 0
                For IntP = 0 To PublicVariable.IntDataPoints - 1
                    ' Inverts the fluorescence relation Mt = It/I0.
                    Int_It_cps(IntP) = Int_Mt(IntP) * Int_I0_cps(IntP)
                Next
            End If
        End If

        InterpolatedFileSaveStripButton1.Enabled = True
        InterpolatedFileSaveMenuItem.Enabled = True

        'Interpolation source data
        If Flg_RawData = 0 Then
            LblIntSourceData.Text = "As Readed Data"
        ElseIf Flg_RawData = 1 Then
            LblIntSourceData.Text = "Smoothed Data"
        End If
        LblIntDataIs.Visible = True
        LblIntSourceData.Visible = True

    End Sub
    ''' <summary>
    ''' Evaluates the Newton form of the polynomial through the absorption points StartP to EndP at
    ''' IntEnergy(IntPoint) and writes it to Int_Mt. Flg 0 reads Mt and Flg 1 reads Mt_Smooth; no
    ''' other value is handled.
    ''' </summary>
    Private Sub NewtonIntp(ByVal StartP As Integer, ByVal EndP As Integer, ByVal IntPoint As Integer, ByVal Flg As Integer)

        Dim i, j As Integer
        Dim m As Double
        Dim Sn(10000) As Double
        Dim dN(10000) As Double

        ' Builds divided differences in place: after point i is added, Sn(StartP) holds the
        ' difference over StartP to i, saved in dN(i). For energies 1, 2, 3 with values 1, 4, 9
        ' this gives dN = 1, 3, 1.
        For i = StartP To EndP

            If Flg = 0 Then 'Raw data of Absorption spectrum
                Sn(i) = Mt(i)
            ElseIf Flg = 1 Then 'Smoothed data of Absorption spectrum
                Sn(i) = Mt_Smooth(i)
            End If
            If i <> StartP Then
                For j = i - 1 To StartP Step -1
                    Sn(j) = (Sn(j + 1) - Sn(j)) / (Energy(i) - Energy(j))
                Next
            End If
            dN(i) = Sn(StartP)
        Next

        ' Nested evaluation from the highest term down. With the dN above at energy 2.5: m = 1,
        ' then 1*(2.5-2)+3 = 3.5, then 3.5*(2.5-1)+1 = 6.25, which is 2.5 squared.
        m = dN(EndP)
        For j = EndP - 1 To StartP Step -1
            m = m * (PublicVariable.IntEnergy(IntPoint) - Energy(j)) + dN(j)
        Next

        Int_Mt(IntPoint) = m
        Array.Clear(Sn, StartP, EndP - StartP)
        Array.Clear(dN, StartP, EndP - StartP)

    End Sub
    ''' <summary>
    ''' Applies the same Newton interpolation to the I0 counts, reading I0_cps or I0_cps_Smooth by
    ''' Flg and writing Int_I0_cps. Its window must be the one used for the absorption.
    ''' </summary>
    Private Sub NewtonIntpI0(ByVal StartP As Integer, ByVal EndP As Integer, ByVal IntPoint As Integer, ByVal Flg As Integer)

        Dim i, j As Integer
        Dim m As Double
        Dim Sn(10000) As Double
        Dim dN(10000) As Double

        For i = StartP To EndP

            If Flg = 0 Then
                Sn(i) = I0_cps(i)
            ElseIf Flg = 1 Then
                Sn(i) = I0_cps_Smooth(i)
            End If
            If i <> StartP Then
                For j = i - 1 To StartP Step -1
                    Sn(j) = (Sn(j + 1) - Sn(j)) / (Energy(i) - Energy(j))
                Next
            End If
            dN(i) = Sn(StartP)
        Next

        m = dN(EndP)
        For j = EndP - 1 To StartP Step -1
            m = m * (PublicVariable.IntEnergy(IntPoint) - Energy(j)) + dN(j)
        Next

        Int_I0_cps(IntPoint) = m
        Array.Clear(Sn, StartP, EndP - StartP)
        Array.Clear(dN, StartP, EndP - StartP)

    End Sub
End Class
