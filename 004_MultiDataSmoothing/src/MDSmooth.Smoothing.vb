' Smooths the measured data set Mt and, when Flg_FileFormat is 0, the monitor counts I0_cps, using
' the averaging or Savitzky-Golay filter chosen separately for up to four energy blocks.
' DoSmoothing runs the filter chosen for each active block over the whole raw array, using the
' shared scratch arrays Mt_Smooth_Cal and I0_cps_Smooth_Cal, and copies each result into a
' per-block array before the next block reuses the scratch. It then splices those block arrays
' into Mt_Smooth and I0_cps_Smooth by energy range, leaving points outside the ranges raw. Finally
' it rebuilds the smoothed intensity It_Smooth from the smoothed Mt and I0.
Imports System.Math


Partial Public Class MDSmooth


    Inherits System.Windows.Forms.Form


#Region " Daten der Messpunkte "          'X-Achse  E == Energie in [eV] , Y-Achse Mt = rohe ungeglättete Daten Datenpunkte 0..Stop der Messung
    '------------------

    '------------------


#End Region

    'berechnet die Glättung
    Private Sub DoSmoothing(ByVal sE1 As Double, ByVal eE1 As Double, ByVal sE2 As Double, ByVal eE2 As Double, ByVal sE3 As Double, ByVal eE3 As Double, ByVal sE4 As Double, ByVal eE4 As Double, ByVal Blocks As Integer)
        ' Each filter call fills Mt_Smooth_Cal or I0_cps_Smooth_Cal, so every block result must be
        ' copied out before the next call overwrites the scratch. Blocks controls how many Mt
        ' blocks are filtered. The I0 pass and the splicing below select blocks by
        ' CBSmoothBlock.SelectedIndex instead, so a block array is only spliced when that index
        ' admits it.
        Dim i As Integer
        Dim j As Integer


        ' Glätten des Datensatzes in Mt(Mue)
        
        ' Glättung Data-Calibration
        If RButSG1.Checked = True Then
            ' The trimmed combo-box texts are passed to Integer parameters, so they are converted
            ' implicitly. Text that is not numeric makes the conversion throw before any smoothing
            ' happens.
            Call SGsmooth(Trim(CBSmoothPoints1.Text), (Trim(CBSmoothstep1.Text)))
        ElseIf RButAverage1.Checked = True Then
            Call AverageSmooth(Trim(CBSmoothPoints1.Text), (Trim(CBSmoothstep1.Text)))
        ElseIf RButNoSmooth1.Checked = True Then
            ' With no smoothing chosen, the scratch array simply gets the raw values, so the
            ' splice below uses unfiltered data for this block.
            For i = 0 To DataPoints - 1
                Mt_Smooth_Cal(i) = Mt(i)
            Next
        End If

        'Array füllen für weitere Berechnung  Mue
        For i = 0 To DataPoints - 1
            ' The copy must happen here, because the block-2 filter call writes into the same
            ' Mt_Smooth_Cal array.
            Mt_Smooth_Block1(i) = Mt_Smooth_Cal(i)
        Next

        ' Löschen des Zwischenarray für folgende Konstruktionen
        System.Array.Clear(Mt_Smooth_Cal, 0, DataPoints - 1)

        ' Blockabfrage
        If Blocks <> 1 Then
            ' Glättung Block 2
            If RButSG2.Checked = True Then
                ' Block 2 is filtered from the raw Mt again, not from the block-1 result. Every
                ' block is computed over the full array, and only the splice decides which indices
                ' of it are used.
                Call SGsmooth(Trim(CBSmoothPoints2.Text), Trim(CBSmoothstep2.Text))
            ElseIf RButAverage2.Checked = True Then
                Call AverageSmooth(Trim(CBSmoothPoints2.Text), Trim(CBSmoothstep2.Text))
            ElseIf RButNoSmooth2.Checked = True Then
                For j = 0 To DataPoints - 1
                    Mt_Smooth_Cal(j) = Mt(j)
                Next
            End If

            'Array füllen für weitere Berechnung  Mue
            For j = 0 To DataPoints - 1
                Mt_Smooth_Block2(j) = Mt_Smooth_Cal(j)
            Next

            ' Löschen des Zwischenarray für folgende Konstruktionen
            System.Array.Clear(Mt_Smooth_Cal, 0, DataPoints - 1)

            ' Blockabfrage
            If Blocks <> 2 Then
                ' Glättung Block 3
                If RButSG3.Checked = True Then
                    ' Reached only when Blocks is neither 1 nor 2, so Blocks = 3 or more filters
                    ' block 3.
                    Call SGsmooth(Trim(CBSmoothPoints3.Text), Trim(CBSmoothstep3.Text))
                ElseIf RButAverage3.Checked = True Then
                    Call AverageSmooth(Trim(CBSmoothPoints3.Text), Trim(CBSmoothstep3.Text))
                ElseIf RButNoSmooth3.Checked = True Then
                    For j = 0 To DataPoints - 1
                        Mt_Smooth_Cal(j) = Mt(j)
                    Next
                End If

                'Array füllen für weitere Berechnung  Mue
                For j = 0 To DataPoints - 1
                    Mt_Smooth_Block3(j) = Mt_Smooth_Cal(j)
                Next

                ' Löschen des Zwischenarray für folgende Konstruktionen
                System.Array.Clear(Mt_Smooth_Cal, 0, DataPoints - 1)

                ' Blockabfrage
                If Blocks <> 3 Then
                    ' Glättung Block 4
                    If RButSG4.Checked = True Then
                        ' Reached only when Blocks is at least 4 (any value other than 1, 2 or 3).
                        Call SGsmooth(Trim(CBSmoothPoints4.Text), Trim(CBSmoothstep4.Text))
                    ElseIf RButAverage4.Checked = True Then
                        Call AverageSmooth(Trim(CBSmoothPoints4.Text), Trim(CBSmoothstep4.Text))
                    ElseIf RButNoSmooth4.Checked = True Then
                        For j = 0 To DataPoints - 1
                            Mt_Smooth_Cal(j) = Mt(j)
                        Next
                    End If

                    'Array füllen für weitere Berechnung  Mue
                    For j = 0 To DataPoints - 1
                        Mt_Smooth_Block4(j) = Mt_Smooth_Cal(j)
                    Next

                    ' Löschen des Zwischenarray für folgende Konstruktionen
                    System.Array.Clear(Mt_Smooth_Cal, 0, DataPoints - 1)
                End If
            End If
        End If


        ' Glätten des Datensatzes in I0_cps
        If Flg_FileFormat = 0 Then
            ' Glättung Data-Calibration 
            If RButSG1.Checked = True Then
                ' The I0 counts are filtered only for file format 0. Each block uses the same
                ' point and pass settings as the matching Mt block.
                Call I0SGsmooth(Trim(CBSmoothPoints1.Text), Trim(CBSmoothstep1.Text))
            ElseIf RButAverage1.Checked = True Then
                Call I0AverageSmooth(Trim(CBSmoothPoints1.Text), Trim(CBSmoothstep1.Text))
            ElseIf RButNoSmooth1.Checked = True Then
                For i = 0 To DataPoints - 1
                    I0_cps_Smooth_Cal(i) = I0_cps(i)
                Next
            End If

            'Array füllen für weitere Berechnung  I0_cps  
            For i = 0 To DataPoints - 1
                I0_cps_Smooth_Block1(i) = I0_cps_Smooth_Cal(i)
            Next

            ' Löschen des Zwischenarray für folgende Konstruktionen
            System.Array.Clear(I0_cps_Smooth_Cal, 0, DataPoints - 1)

            ' Blockabfrage Block2
            If CBSmoothBlock.SelectedIndex <> 0 Then
                ' Glättung Block 2
                If RButSG2.Checked = True Then
                    ' Nesting here follows SelectedIndex 0, 1, 2, which plays the role that Blocks
                    ' 1, 2, 3 plays in the Mt pass above.
                    Call I0SGsmooth(Trim(CBSmoothPoints2.Text), Trim(CBSmoothstep2.Text))
                ElseIf RButAverage2.Checked = True Then
                    Call I0AverageSmooth(Trim(CBSmoothPoints2.Text), Trim(CBSmoothstep2.Text))
                ElseIf RButNoSmooth2.Checked = True Then
                    For j = 0 To DataPoints - 1
                        I0_cps_Smooth_Cal(j) = I0_cps(j)
                    Next
                End If

                'Array füllen für weitere Berechnung  I0_cps  
                For j = 0 To DataPoints - 1
                    I0_cps_Smooth_Block2(j) = I0_cps_Smooth_Cal(j)
                Next

                ' Löschen des Zwischenarray für folgende Konstruktionen
                System.Array.Clear(I0_cps_Smooth_Cal, 0, DataPoints - 1)

                ' Blockabfrage Block3
                If CBSmoothBlock.SelectedIndex <> 1 Then
                    ' Glättung Block 3
                    If RButSG3.Checked = True Then
                        Call I0SGsmooth(Trim(CBSmoothPoints3.Text), Trim(CBSmoothstep3.Text))
                    ElseIf RButAverage3.Checked = True Then
                        Call I0AverageSmooth(Trim(CBSmoothPoints3.Text), Trim(CBSmoothstep3.Text))
                    ElseIf RButNoSmooth3.Checked = True Then
                        For j = 0 To DataPoints - 1
                            I0_cps_Smooth_Cal(j) = I0_cps(j)
                        Next
                    End If

                    'Array füllen für weitere Berechnung  I0_cps  
                    For j = 0 To DataPoints - 1
                        I0_cps_Smooth_Block3(j) = I0_cps_Smooth_Cal(j)
                    Next

                    ' Löschen des Zwischenarray für folgende Konstruktionen
                    System.Array.Clear(I0_cps_Smooth_Cal, 0, DataPoints - 1)

                    ' Blockabfrage Block4
                    If CBSmoothBlock.SelectedIndex <> 2 Then
                        ' Glättung Block 4
                        If RButSG4.Checked = True Then
                            Call I0SGsmooth(Trim(CBSmoothPoints4.Text), Trim(CBSmoothstep4.Text))
                        ElseIf RButAverage4.Checked = True Then
                            Call I0AverageSmooth(Trim(CBSmoothPoints4.Text), Trim(CBSmoothstep4.Text))
                        ElseIf RButNoSmooth4.Checked = True Then
                            For j = 0 To DataPoints - 1
                                I0_cps_Smooth_Cal(j) = I0_cps(j)
                            Next
                        End If

                        'Array füllen für weitere Berechnung  I0_cps  
                        For j = 0 To DataPoints - 1
                            I0_cps_Smooth_Block4(j) = I0_cps_Smooth_Cal(j)
                        Next

                        ' Löschen des Zwischenarray für folgende Konstruktionen
                        System.Array.Clear(I0_cps_Smooth_Cal, 0, DataPoints - 1)
                    End If
                End If
            End If
        End If

        ' Aufbau des endgültigen Arrays in Daten für Mt_Smooth() und It_Smooth
        For i = 0 To DataPoints - 1
            ' Mt_Smooth starts as a full copy of the raw data. Indices that no block range covers,
            ' before sE1 or after the last block end, stay unsmoothed.
            Mt_Smooth(i) = Mt(i)
        Next

        ' Zusammenpacken der Einzelteile für Mue          
        i = 0

        ' Skips every point whose energy lies below the start of block 1.
        While sE1 > Energy(i)
            i = i + 1
        End While

        ' Block 1 covers energies from sE1 up to, but not including, eE1. The jump at i =
        ' DataPoints stops the scan before Energy would be read past the last point.
        While eE1 > Energy(i)
            Mt_Smooth(i) = Mt_Smooth_Block1(i)
            i = i + 1
            If i = DataPoints Then GoTo Ende_Mt
        End While

        ' Example: Energy = 10,11,12,13,14,15 with sE1 = 11, eE1 = 13, eE2 = 15 and two blocks.
        ' Index 0 stays raw, indices 1–2 come from block 1, indices 3–4 from block 2, and index 5
        ' stays raw.
        If CBSmoothBlock.SelectedIndex <> 0 Then
            ' Block 2 starts at whatever index block 1 stopped on, so the blocks are contiguous.
            ' Only the end energies bound them.
            While eE2 > Energy(i)
                Mt_Smooth(i) = Mt_Smooth_Block2(i)
                i = i + 1
                If i = DataPoints Then GoTo Ende_Mt
            End While

            If CBSmoothBlock.SelectedIndex <> 1 Then
                While eE3 > Energy(i)
                    Mt_Smooth(i) = Mt_Smooth_Block3(i)
                    i = i + 1
                    If i = DataPoints Then GoTo Ende_Mt
                End While

                If CBSmoothBlock.SelectedIndex <> 2 Then
                    While eE4 > Energy(i)
                        Mt_Smooth(i) = Mt_Smooth_Block4(i)
                        i = i + 1
                        If i = DataPoints Then GoTo Ende_Mt
                    End While
                End If
            End If
        End If

' Reached either normally or by jump once all points are assigned. The I0 splice below then runs
' independently of how the Mt splice ended.
Ende_Mt:
        If Flg_FileFormat = 0 Then
            ' Zusammenpacken der Einzelteile für I0_cps            
            For i = 0 To DataPoints - 1
                ' Same splicing scheme as for Mt, applied to the count-rate arrays, with the same
                ' energy limits and block selection.
                I0_cps_Smooth(i) = I0_cps(i)
            Next

            i = 0

            ' Restarts the scan from index 0, since i was left wherever the Mt splice ended.
            While sE1 > Energy(i)
                i = i + 1
            End While

            ' Block 1 of I0 is bounded by the same sE1 and eE1 as Mt, so both smoothed arrays
            ' switch blocks at identical indices.
            While eE1 > Energy(i)
                I0_cps_Smooth(i) = I0_cps_Smooth_Block1(i)
                i = i + 1
                If i = DataPoints Then GoTo Ende_I0
            End While

            If CBSmoothBlock.SelectedIndex <> 0 Then
                While eE2 > Energy(i)
                    I0_cps_Smooth(i) = I0_cps_Smooth_Block2(i)
                    i = i + 1
                    If i = DataPoints Then GoTo Ende_I0
                End While

                If CBSmoothBlock.SelectedIndex <> 1 Then
                    While eE3 > Energy(i)
                        I0_cps_Smooth(i) = I0_cps_Smooth_Block3(i)
                        i = i + 1
                        If i = DataPoints Then GoTo Ende_I0
                    End While

                    If CBSmoothBlock.SelectedIndex <> 2 Then
                        While eE4 > Energy(i)
                            I0_cps_Smooth(i) = I0_cps_Smooth_Block4(i)
                            i = i + 1
                            If i = DataPoints Then GoTo Ende_I0
                        End While
                    End If
                End If
            End If

Ende_I0:
            i = 0

            For i = 0 To DataPoints - 1
                ' Multiplying the smoothed count rate by the dwell time of each point turns it
                ' back into counts. For example, 2000 counts per second over 0.5 seconds gives
                ' 1000.
                I0_Smooth(i) = I0_cps_Smooth(i) * DwellTime(i)

            Next i

            If Flg_DetectionMode = 0 Then
                i = 0
                ' Daten in I(t) zurückrechnen
                For i = 0 To DataPoints - 1
                    ' Detection mode 0 inverts Mt = ln(I0/It). For example, Mt = 0.693 with I0 =
                    ' 1000 gives It ≈ 500.
                    It_Smooth(i) = Exp(Mt_Smooth(i) * -1) * I0_Smooth(i)
                Next
            Else
                i = 0
                ' Daten in I(t) zurückrechnen
                For i = 0 To DataPoints - 1
                    ' In the other detection mode Mt is treated as the plain ratio It/I0, so It is
                    ' rebuilt by multiplication. Mt = 0.5 with I0 = 1000 gives 500.
                    It_Smooth(i) = Mt_Smooth(i) * I0_Smooth(i)
                Next
            End If
        End If
        ' The flag is cleared only after both data sets have been assembled.
        Flg_DoSmoothing = 0
    End Sub   'Ende Function  DoSmoothing

    'Average-Glätt-Funktion Mue
    Private Sub AverageSmooth(ByVal Points As Integer, ByVal Steps As Integer)
        'Definition

        Dim i As Integer
        ' Moving-average filter over a window of 2*Points+1 values centred on each point, repeated
        ' Steps times. Each pass reads the previous pass's output from the local buffer a, and the
        ' result is left in Mt_Smooth_Cal.
        Dim k As Integer
        Dim ly As Integer

        ' Dim a(8911) yields indices 0..8911, so DataPoints must not exceed 8912 or the copy loops
        ' will go out of range.
        Dim a(8911) As Double         'Übergabe der vorhandenen Minimawerte von der Energie A, 
        Dim b As Double                    '...sind unabhängig von der Def. der Punkte vom x-Wert

        ' Vorbelegung des 1. Durchlaufes
        For i = 0 To DataPoints - 1
            a(i) = Mt(i)
            ' Pre-filling the output with raw values keeps the edge points, which the filter never
            ' reaches, at their measured values.
            Mt_Smooth_Cal(i) = Mt(i)
        Next

        ' Steps = 0 skips the loop and returns the raw copy. Each extra pass widens the effective
        ' smoothing.
        For k = 0 To Steps - 1

            ' Only indices with Points neighbours on both sides are filtered. Example: Points = 1,
            ' a = 1,4,7,10 filters i = 1 to give (1+4+7)/3 = 4 and i = 2 to give (4+7+10)/3 = 7.
            ' Ends 1 and 10 stay.
            For i = Points To DataPoints - Points - 1
                b = a(i - Points)

                ' b already holds a(i-Points), so this loop adds the remaining 2*Points values,
                ' giving 2*Points+1 in total.
                For ly = i - Points + 1 To i + Points
                    b = b + a(ly)
                Next

                ' Writes to the output array, not to a, so every point in a pass is averaged from
                ' the same unmodified input.
                Mt_Smooth_Cal(i) = b / (2 * Points + 1)
            Next

            ' Zwischenspeichern der Werte
            For i = 0 To DataPoints - 1
                ' Copies the pass result back into a, so the next pass smooths the already
                ' smoothed data.
                a(i) = Mt_Smooth_Cal(i)
            Next
        Next

        'Array Clear
        System.Array.Clear(a, 0, 8911)
    End Sub

    'Average-Glätt-Funktion  I0
    Private Sub I0AverageSmooth(ByVal Points As Integer, ByVal Steps As Integer)
        'Definition
        Dim i As Integer
        ' Identical moving-average scheme to the Mt version, but it reads I0_cps and writes
        ' I0_cps_Smooth_Cal.
        Dim k As Integer
        Dim ly As Integer
        Dim a(8911) As Double         'Übergabe der vorhandenen Minimawerte von der Energie A, 
        Dim b As Double                    '...sind unabhängig von der Def. der Punkte vom x-Wert

        ' Vorbelegung des 1. Durchlaufes
        For i = 0 To DataPoints - 1
            ' Raw counts are copied into both buffers, so unfiltered edge points keep their
            ' measured rates.
            a(i) = I0_cps(i)
            I0_cps_Smooth_Cal(i) = I0_cps(i)
        Next

        For k = 0 To Steps - 1

            For i = Points To DataPoints - Points - 1
                b = a(i - Points)

                For ly = i - Points + 1 To i + Points
                    b = b + a(ly)
                Next

                I0_cps_Smooth_Cal(i) = b / (2 * Points + 1)
            Next

            ' Zwischenspeichern der Werte
            For i = 0 To DataPoints - 1
                a(i) = I0_cps_Smooth_Cal(i)
            Next
        Next

        'Array Clear
        System.Array.Clear(a, 0, 8911)
    End Sub


    ' Savitzky- Golay- Glättung für 2..12 Punkte
    Private Sub SGsmooth(ByVal Points As Integer, ByVal Steps As Integer)
        ' Mue
        Dim i As Integer
        ' Savitzky-Golay filter of half-width Points, so window 2*Points+1, repeated Steps times
        ' on Mt. Each case applies a fixed symmetric weight set whose weights sum to the divisor,
        ' so a constant signal passes unchanged.
        Dim k As Integer
        ' Dim a(8911) yields indices 0..8911, limiting DataPoints to 8912 as in the averaging
        ' routines.
        Dim a(8911) As Double         'Übergabe der vorhandenen Minimawerte von der Energie


        ' Vorbelegung des 1. Durchlaufes
        For i = 0 To DataPoints - 1
            a(i) = Mt(i)
            ' Pre-filling Mt_Smooth_Cal means that a Points value outside 2..12 matches no case
            ' and returns the raw data.
            Mt_Smooth_Cal(i) = Mt(i)
        Next

        ' Points selects the half-width. Only 2 through 12 have weight tables, and the filter loop
        ' always starts at i = Points, so the widest neighbour index never goes below 0.
        Select Case Points

            ' Rechnung mit 2 Punkten
            Case 2
                For k = 0 To Steps - 1

                    For i = Points To DataPoints - Points - 1
                        ' Five-point window with weights -3, 12, 17, 12, -3. Their sum -6+24+17 =
                        ' 35 equals the divisor, so a constant run of 1.0 yields exactly 1.0.
                        Mt_Smooth_Cal(i) = (-3 * (a(i - 2) + a(i + 2)) + 12 * (a(i - 1) + a(i + 1)) + 17 * (a(i))) / 35
                    Next

                    For i = 0 To DataPoints - 1
                        ' Copying back after the full pass keeps every point in the pass computed
                        ' from the previous pass only.
                        a(i) = Mt_Smooth_Cal(i)
                    Next
                Next

                'Array Clear
                System.Array.Clear(a, 0, 8911)

                ' Rechnung mit 3 Punkten
            Case 3
                For k = 0 To Steps - 1

                    For i = Points To DataPoints - Points - 1
                        ' Seven-point window. Check: 2*(-2+3+6)+7 = 21, matching the divisor.
                        Mt_Smooth_Cal(i) = (-2 * (a(i - 3) + a(i + 3)) + 3 * (a(i - 2) + a(i + 2)) + 6 * (a(i - 1) + a(i + 1)) + 7 * (a(i))) / 21

                    Next

                    For i = 0 To DataPoints - 1
                        a(i) = Mt_Smooth_Cal(i)
                    Next
                Next

                'Array Clear
                System.Array.Clear(a, 0, 8911)

                ' Rechnung mit 4 Punkten
            Case 4
                For k = 0 To Steps - 1

                    For i = Points To DataPoints - Points - 1
                        ' Nine-point window. Outer weights are negative, which keeps peak heights
                        ' better than a plain average of equal width.
                        Mt_Smooth_Cal(i) = (-21 * (a(i - 4) + a(i + 4)) + 14 * (a(i - 3) + a(i + 3)) + 39 * (a(i - 2) + a(i + 2)) + 54 * (a(i - 1) + a(i + 1)) + 59 * (a(i))) / 231

                    Next

                    For i = 0 To DataPoints - 1
                        a(i) = Mt_Smooth_Cal(i)
                    Next
                Next

                'Array Clear
                System.Array.Clear(a, 0, 8911)

                ' Rechnung mit 5 Punkten
            Case 5
                For k = 0 To Steps - 1

                    For i = Points To DataPoints - Points - 1
                        ' Eleven-point window, divisor 429 equals 2*(-36+9+44+69+84)+89.
                        Mt_Smooth_Cal(i) = (-36 * (a(i - 5) + a(i + 5)) + 9 * (a(i - 4) + a(i + 4)) + 44 * (a(i - 3) + a(i + 3)) + 69 * (a(i - 2) + a(i + 2)) + 84 * (a(i - 1) + a(i + 1)) + 89 * (a(i))) / 429
                    Next

                    For i = 0 To DataPoints - 1
                        a(i) = Mt_Smooth_Cal(i)
                    Next
                Next

                'Array Clear
                System.Array.Clear(a, 0, 8911)

                ' Rechnung mit 6 Punkten
            Case 6
                For k = 0 To Steps - 1

                    For i = Points To DataPoints - Points - 1
                        ' Thirteen-point window. The neighbours at distance 5 carry a weight of
                        ' zero, so they contribute nothing, while the others still sum to 143.
                        Mt_Smooth_Cal(i) = (-11 * (a(i - 6) + a(i + 6)) + 0 * (a(i - 5) + a(i + 5)) + 9 * (a(i - 4) + a(i + 4)) + 16 * (a(i - 3) + a(i + 3)) + 21 * (a(i - 2) + a(i + 2)) + 24 * (a(i - 1) + a(i + 1)) + 25 * (a(i))) / 143
                    Next

                    For i = 0 To DataPoints - 1
                        a(i) = Mt_Smooth_Cal(i)
                    Next
                Next

                'Array Clear
                System.Array.Clear(a, 0, 8911)

                ' Rechnung mit 7 Punkten
            Case 7
                For k = 0 To Steps - 1

                    For i = Points To DataPoints - Points - 1
                        ' Fifteen-point window, divisor 1105 equals twice the weights for
                        ' distances 1 to 7 plus the centre weight 167.
                        Mt_Smooth_Cal(i) = (-78 * (a(i - 7) + a(i + 7)) + -13 * (a(i - 6) + a(i + 6)) + 42 * (a(i - 5) + a(i + 5)) + 87 * (a(i - 4) + a(i + 4)) + 122 * (a(i - 3) + a(i + 3)) + 147 * (a(i - 2) + a(i + 2)) + 162 * (a(i - 1) + a(i + 1)) + 167 * (a(i))) / 1105
                    Next

                    For i = 0 To DataPoints - 1
                        a(i) = Mt_Smooth_Cal(i)
                    Next
                Next

                'Array Clear
                System.Array.Clear(a, 0, 8911)

                ' Rechnung mit 8 Punkten
            Case 8
                For k = 0 To Steps - 1

                    For i = Points To DataPoints - Points - 1
                        ' Seventeen-point window. The points 8 away need i - 8 ≥ 0, which the loop
                        ' start at i = Points guarantees.
                        Mt_Smooth_Cal(i) = (-21 * (a(i - 8) + a(i + 8)) + -6 * (a(i - 7) + a(i + 7)) + 7 * (a(i - 6) + a(i + 6)) + 18 * (a(i - 5) + a(i + 5)) + 27 * (a(i - 4) + a(i + 4)) + 34 * (a(i - 3) + a(i + 3)) + 39 * (a(i - 2) + a(i + 2)) + 42 * (a(i - 1) + a(i + 1)) + 43 * (a(i))) / 323
                    Next

                    For i = 0 To DataPoints - 1
                        a(i) = Mt_Smooth_Cal(i)
                    Next
                Next

                'Array Clear
                System.Array.Clear(a, 0, 8911)

                ' Rechnung mit 9 Punkten
            Case 9
                For k = 0 To Steps - 1

                    For i = Points To DataPoints - Points - 1
                        ' Nineteen-point window, divisor 2261.
                        Mt_Smooth_Cal(i) = (-136 * (a(i - 9) + a(i + 9)) + -51 * (a(i - 8) + a(i + 8)) + 24 * (a(i - 7) + a(i + 7)) + 89 * (a(i - 6) + a(i + 6)) + 144 * (a(i - 5) + a(i + 5)) + 189 * (a(i - 4) + a(i + 4)) + 224 * (a(i - 3) + a(i + 3)) + 249 * (a(i - 2) + a(i + 2)) + 264 * (a(i - 1) + a(i + 1)) + 269 * (a(i))) / 2261
                    Next

                    For i = 0 To DataPoints - 1
                        a(i) = Mt_Smooth_Cal(i)
                    Next
                Next

                'Array Clear
                System.Array.Clear(a, 0, 8911)

                ' Rechnung mit 10 Punkten
            Case 10
                For k = 0 To Steps - 1

                    For i = Points To DataPoints - Points - 1
                        ' Twenty-one-point window, divisor 3059.
                        Mt_Smooth_Cal(i) = (-171 * (a(i - 10) + a(i + 10)) + -76 * (a(i - 9) + a(i + 9)) + 9 * (a(i - 8) + a(i + 8)) + 84 * (a(i - 7) + a(i + 7)) + 149 * (a(i - 6) + a(i + 6)) + 204 * (a(i - 5) + a(i + 5)) + 249 * (a(i - 4) + a(i + 4)) + 284 * (a(i - 3) + a(i + 3)) + 309 * (a(i - 2) + a(i + 2)) + 324 * (a(i - 1) + a(i + 1)) + 329 * (a(i))) / 3059
                    Next

                    For i = 0 To DataPoints - 1
                        a(i) = Mt_Smooth_Cal(i)
                    Next
                Next

                'Array Clear
                System.Array.Clear(a, 0, 8911)

                ' Rechnung mit 11 Punkten
            Case 11
                For k = 0 To Steps - 1

                    For i = Points To DataPoints - Points - 1
                        ' Twenty-three-point window, divisor 805.
                        Mt_Smooth_Cal(i) = (-42 * (a(i - 11) + a(i + 11)) + -21 * (a(i - 10) + a(i + 10)) + -2 * (a(i - 9) + a(i + 9)) + 15 * (a(i - 8) + a(i + 8)) + 30 * (a(i - 7) + a(i + 7)) + 43 * (a(i - 6) + a(i + 6)) + 54 * (a(i - 5) + a(i + 5)) + 63 * (a(i - 4) + a(i + 4)) + 70 * (a(i - 3) + a(i + 3)) + 75 * (a(i - 2) + a(i + 2)) + 78 * (a(i - 1) + a(i + 1)) + 79 * (a(i))) / 805
                    Next

                    For i = 0 To DataPoints - 1
                        a(i) = Mt_Smooth_Cal(i)
                    Next
                Next

                'Array Clear
                System.Array.Clear(a, 0, 8911)

                ' Rechnung mit 12 Punkten
            Case 12
                For k = 0 To Steps - 1

                    For i = Points To DataPoints - Points - 1
                        ' Twenty-five-point window.
                        ' 2*(-253-138-33+62+147+222+287+342+387+422+447+462)+467 = 2*2354+467 =
                        ' 5175, the divisor.
                        Mt_Smooth_Cal(i) = (-253 * (a(i - 12) + a(i + 12)) + -138 * (a(i - 11) + a(i + 11)) + -33 * (a(i - 10) + a(i + 10)) + 62 * (a(i - 9) + a(i + 9)) + 147 * (a(i - 8) + a(i + 8)) + 222 * (a(i - 7) + a(i + 7)) + 287 * (a(i - 6) + a(i + 6)) + 342 * (a(i - 5) + a(i + 5)) + 387 * (a(i - 4) + a(i + 4)) + 422 * (a(i - 3) + a(i + 3)) + 447 * (a(i - 2) + a(i + 2)) + 462 * (a(i - 1) + a(i + 1)) + 467 * (a(i))) / 5175
                    Next

                    For i = 0 To DataPoints - 1
                        ' After the last pass Mt_Smooth_Cal holds the result that DoSmoothing
                        ' copies into the current block array.
                        a(i) = Mt_Smooth_Cal(i)
                    Next
                Next

                'Array Clear
                System.Array.Clear(a, 0, 8911)

        End Select

    End Sub   'Ende Function SGSmooth

End Class    'Ende Class
