' Smooths two parallel data series with fixed-weight Savitzky-Golay convolution windows, and sets
' up the form controls that split the energy range into smoothing blocks. SGsmooth reads Mt and
' writes Mt_Smooth_Cal, while I0SGsmooth reads I0_cps and writes I0_cps_Smooth_Cal. Both use the
' shared DataPoints count and identical coefficient tables, so a change to one table has to be
' made in the other as well. The combo-box handler enables one to four block group boxes,
' pre-fills the outer range limits from MinEnergy and MaxEnergy, and disables the save button
' whenever the block selection changes.
Partial Public Class QConMain
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Points is the half-width of the window, so the window is 2*Points+1 samples long, and Steps
    ''' is the number of passes. Each pass replaces every interior point with a weighted sum of its
    ''' neighbours divided by the sum of the weights, so a constant signal passes through unchanged.
    ''' Only Points values 2 through 12 select a table. Any other value, or Steps of 0, leaves
    ''' Mt_Smooth_Cal as a plain copy of Mt.
    ''' </summary>
    Private Sub SGsmooth(ByVal Points As Integer, ByVal Steps As Integer)
        '//SGsmooth --- Savitzky-Golay smoothing ///
        ' This program smoothens input data using Savitzky-Golay least-squares
        ' differentiator. Optimal smoothing is possible by the selection of 
        ' proper sampling points and number of iterations.
        ' Data smoothing is carried out by adding and subtracting linear 
        ' functions of the original data.
        '///////////////////////////////////////////////////////////

        Dim DataX(0 To 8911) As Double
        Dim i, j As Integer

        ' DataX is the read buffer for every pass and holds 8912 values, so DataPoints must not
        ' exceed 8912. Seeding Mt_Smooth_Cal with the raw data is what gives the first and last
        ' Points samples their values, because the passes below never write them.
        For i = 0 To DataPoints - 1
            DataX(i) = Mt(i)
            Mt_Smooth_Cal(i) = Mt(i)
        Next

        ' The case picks the coefficient row. The weights are symmetric about the centre, so each
        ' distance has one weight applied to the sum of the two samples at that distance.
        Select Case Points               ' data smoothing
            ' Five-point window: the weights -3, 12, 17, 12, -3 sum to 35. For data all equal to 5
            ' the result is (-3*10 + 12*10 + 17*5)/35 = 175/35 = 5.
            Case 2
                ' Each pass smooths the output of the previous pass, so a larger Steps flattens
                ' the curve further with the same window width.
                For j = 0 To Steps - 1
                    ' Starting at Points and stopping at DataPoints - Points - 1 keeps i - Points
                    ' and i + Points inside the data. With DataPoints = 10 and Points = 2, only
                    ' indices 2 to 7 change, while 0, 1, 8 and 9 keep their raw values. If
                    ' DataPoints is below 2*Points + 1, the loop body never runs.
                    For i = Points To DataPoints - Points - 1
                        ' Reads come only from DataX and writes go only to Mt_Smooth_Cal. Each new
                        ' value therefore uses the previous pass's neighbours, never ones already
                        ' updated earlier in this pass.
                        Mt_Smooth_Cal(i) = (-3 * (DataX(i - 2) +
                        DataX(i + 2)) + 12 * (DataX(i - 1) + DataX(i + 1)) + 17 * DataX(i)) / 35
                    Next i
                    ' Copying the whole pass result back into DataX, edges included, makes it the
                    ' input of the next pass. Without this step every pass would recompute the
                    ' same single-pass result.
                    For i = 0 To DataPoints - 1
                        DataX(i) = Mt_Smooth_Cal(i)
                    Next i
                Next j
                ' ---------------------------------------------------
                Array.Clear(DataX, 0, 8911)
            ' Seven-point window: -2, 3, 6, 7, 6, 3, -2 sum to 21, the divisor.
            Case 3
                For j = 0 To Steps - 1
                    For i = Points To DataPoints - Points - 1
                        Mt_Smooth_Cal(i) = (-2 * (DataX(i - 3) +
                        DataX(i + 3)) + 3 * (DataX(i - 2) +
                        DataX(i + 2)) + 6 * (DataX(i - 1) + DataX(i + 1)) +
                         7 * DataX(i)) / 21
                    Next i
                    For i = 0 To DataPoints - 1
                        DataX(i) = Mt_Smooth_Cal(i)
                    Next i
                Next j
                ' -----------------------------------------------------
                Array.Clear(DataX, 0, 8911)
            ' Nine-point window: 2*(-21 + 14 + 39 + 54) + 59 = 231, the divisor.
            Case 4
                For j = 0 To Steps - 1
                    For i = Points To DataPoints - Points - 1
                        Mt_Smooth_Cal(i) = (-21 * (DataX(i - 4) +
                        DataX(i + 4)) + 14 * (DataX(i - 3) + DataX(i + 3)) + 39 * (DataX(i - 2) +
                        DataX(i + 2)) + 54 * (DataX(i - 1) + DataX(i + 1)) + 59 * DataX(i)) / 231
                    Next i
                    For i = 0 To DataPoints - 1
                        DataX(i) = Mt_Smooth_Cal(i)
                    Next i
                Next j
                ' -----------------------------------------------------
                Array.Clear(DataX, 0, 8911)
            ' Eleven-point window: 2*(-36 + 9 + 44 + 69 + 84) + 89 = 429, the divisor.
            Case 5
                For j = 0 To Steps - 1
                    For i = Points To DataPoints - Points - 1
                        Mt_Smooth_Cal(i) = (-36 * (DataX(i - 5) +
                        DataX(i + 5)) + 9 * (DataX(i - 4) + DataX(i + 4)) + 44 * (DataX(i - 3) +
                        DataX(i + 3)) + 69 * (DataX(i - 2) +
                        DataX(i + 2)) + 84 * (DataX(i - 1) + DataX(i + 1)) + 89 * DataX(i)) / 429
                    Next i
                    For i = 0 To DataPoints - 1
                        DataX(i) = Mt_Smooth_Cal(i)
                    Next i
                Next j
                ' -----------------------------------------------------
                Array.Clear(DataX, 0, 8911)
            ' Thirteen-point window: the weight 0 at distance 5 drops those two samples, and
            ' 2*(-11 + 0 + 9 + 16 + 21 + 24) + 25 = 143.
            Case 6
                For j = 0 To Steps - 1
                    For i = Points To DataPoints - Points - 1
                        Mt_Smooth_Cal(i) = (-11 * (DataX(i - 6) +
                        DataX(i + 6)) + 0 * (DataX(i - 5) + DataX(i + 5)) + 9 * (DataX(i - 4) +
                        DataX(i + 4)) + 16 * (DataX(i - 3) + DataX(i + 3)) + 21 * (DataX(i - 2) +
                        DataX(i + 2)) + 24 * (DataX(i - 1) + DataX(i + 1)) + 25 * DataX(i)) / 143
                    Next i
                    For i = 0 To DataPoints - 1
                        DataX(i) = Mt_Smooth_Cal(i)
                    Next i
                Next j
                ' -----------------------------------------------------
                Array.Clear(DataX, 0, 8911)
            ' Fifteen-point window: twice the side weights give 2*469 = 938, and adding the centre
            ' 167 gives the divisor 1105.
            Case 7
                For j = 0 To Steps - 1
                    For i = Points To DataPoints - Points - 1
                        Mt_Smooth_Cal(i) = (-78 *
                        (DataX(i - 7) + DataX(i + 7)) + -13 * (DataX(i - 6) + DataX(i + 6)) + 42 * (DataX(i - 5) +
                        DataX(i + 5)) + 87 * (DataX(i - 4) + DataX(i + 4)) + 122 * (DataX(i - 3) + DataX(i + 3)) + 147 * (DataX(i - 2) +
                        DataX(i + 2)) + 162 * (DataX(i - 1) + DataX(i + 1)) + 167 * DataX(i)) / 1105
                    Next i
                    For i = 0 To DataPoints - 1
                        DataX(i) = Mt_Smooth_Cal(i)
                    Next i
                Next j
                ' -----------------------------------------------------
                Array.Clear(DataX, 0, 8911)
            ' Seventeen-point window: the side weights sum to 140, so 2*140 + 43 = 323.
            Case 8
                For j = 0 To Steps - 1
                    For i = Points To DataPoints - Points - 1
                        Mt_Smooth_Cal(i) = (-21 *
                        (DataX(i - 8) + DataX(i + 8)) + -6 * (DataX(i - 7) + DataX(i + 7)) + 7 * (DataX(i - 6) +
                        DataX(i + 6)) + 18 * (DataX(i - 5) + DataX(i + 5)) + 27 * (DataX(i - 4) + DataX(i + 4)) + 34 * (DataX(i - 3) +
                        DataX(i + 3)) + 39 * (DataX(i - 2) + DataX(i + 2)) + 42 * (DataX(i - 1) + DataX(i + 1)) + 43 * DataX(i)) / 323
                    Next i
                    For i = 0 To DataPoints - 1
                        DataX(i) = Mt_Smooth_Cal(i)
                    Next i
                Next j
                ' -----------------------------------------------------
                Array.Clear(DataX, 0, 8911)
            ' Nineteen-point window: the side weights sum to 996, so 2*996 + 269 = 2261.
            Case 9
                For j = 0 To Steps - 1
                    For i = Points To DataPoints - Points - 1
                        Mt_Smooth_Cal(i) = (-136 *
                        (DataX(i - 9) + DataX(i + 9)) + -51 * (DataX(i - 8) + DataX(i + 8)) + 24 * (DataX(i - 7) +
                        DataX(i + 7)) + 89 * (DataX(i - 6) + DataX(i + 6)) + 144 * (DataX(i - 5) + DataX(i + 5)) + 189 * (DataX(i - 4) +
                        DataX(i + 4)) + 224 * (DataX(i - 3) + DataX(i + 3)) + 249 * (DataX(i - 2) +
                        DataX(i + 2)) + 264 * (DataX(i - 1) + DataX(i + 1)) + 269 * DataX(i)) / 2261
                    Next i
                    For i = 0 To DataPoints - 1
                        DataX(i) = Mt_Smooth_Cal(i)
                    Next i
                Next j
                ' -----------------------------------------------------
                Array.Clear(DataX, 0, 8911)
            ' Twenty-one-point window: the side weights sum to 1365, so 2*1365 + 329 = 3059.
            Case 10
                For j = 0 To Steps - 1
                    For i = Points To DataPoints - Points - 1
                        Mt_Smooth_Cal(i) = (-171 *
                        (DataX(i - 10) + DataX(i + 10)) + -76 * (DataX(i - 9) + DataX(i + 9)) + 9 * (DataX(i - 8) +
                        DataX(i + 8)) + 84 * (DataX(i - 7) + DataX(i + 7)) + 149 * (DataX(i - 6) + DataX(i + 6)) + 204 * (DataX(i - 5) +
                        DataX(i + 5)) + 249 * (DataX(i - 4) + DataX(i + 4)) + 284 * (DataX(i - 3) + DataX(i + 3)) + 309 * (DataX(i - 2) +
                        DataX(i + 2)) + 324 * (DataX(i - 1) + DataX(i + 1)) + 329 * DataX(i)) / 3059
                    Next i
                    For i = 0 To DataPoints - 1
                        DataX(i) = Mt_Smooth_Cal(i)
                    Next i
                Next j
                ' -----------------------------------------------------
                Array.Clear(DataX, 0, 8911)
            ' Twenty-three-point window: the side weights sum to 363, so 2*363 + 79 = 805.
            Case 11
                For j = 0 To Steps - 1
                    For i = Points To DataPoints - Points - 1
                        Mt_Smooth_Cal(i) = (-42 *
                        (DataX(i - 11) + DataX(i + 11)) + -21 * (DataX(i - 10) + DataX(i + 10)) + -2 * (DataX(i - 9) +
                        DataX(i + 9)) + 15 * (DataX(i - 8) + DataX(i + 8)) + 30 * (DataX(i - 7) + DataX(i + 7)) + 43 * (DataX(i - 6) +
                        DataX(i + 6)) + 54 * (DataX(i - 5) + DataX(i + 5)) + 63 * (DataX(i - 4) + DataX(i + 4)) + 70 * (DataX(i - 3) +
                        DataX(i + 3)) + 75 * (DataX(i - 2) + DataX(i + 2)) + 78 * (DataX(i - 1) + DataX(i + 1)) + 79 * DataX(i)) / 805
                    Next i
                    For i = 0 To DataPoints - 1
                        DataX(i) = Mt_Smooth_Cal(i)
                    Next i
                Next j
                ' -----------------------------------------------------
                Array.Clear(DataX, 0, 8911)
            ' Twenty-five-point window, the widest. The loop needs at least 25 data points to
            ' change anything, and 2*2354 + 467 = 5175.
            Case 12
                For j = 0 To Steps - 1
                    For i = Points To DataPoints - Points - 1
                        Mt_Smooth_Cal(i) = (-253 *
                        (DataX(i - 12) + DataX(i + 12)) + -138 * (DataX(i - 11) +
                        DataX(i + 11)) + -33 * (DataX(i - 10) + DataX(i + 10)) + 62 * (DataX(i - 9) +
                        DataX(i + 9)) + 147 * (DataX(i - 8) + DataX(i + 8)) + 222 * (DataX(i - 7) +
                        DataX(i + 7)) + 287 * (DataX(i - 6) + DataX(i + 6)) + 342 * (DataX(i - 5) +
                        DataX(i + 5)) + 387 * (DataX(i - 4) + DataX(i + 4)) + 422 * (DataX(i - 3) +
                        DataX(i + 3)) + 447 * (DataX(i - 2) + DataX(i + 2)) + 462 * (DataX(i - 1) + DataX(i + 1)) + 467 * DataX(i)) / 5175
                    Next i
                    For i = 0 To DataPoints - 1
                        DataX(i) = Mt_Smooth_Cal(i)
                    Next i
                Next j
                ' -----------------------------------------------------
                Array.Clear(DataX, 0, 8911)
        End Select

    End Sub
    ''' <summary>
    ''' Works step for step like SGsmooth, with the same tables, pass count and untouched edges, but
    ''' reads I0_cps and writes I0_cps_Smooth_Cal. Each routine has its own local DataX, so neither
    ''' disturbs the other's buffer.
    ''' </summary>
    Private Sub I0SGsmooth(ByVal Points As Integer, ByVal Steps As Integer)
        '//SGsmooth --- Savitzky-Golay smoothing ///
        ' This program smoothens input data using Savitzky-Golay least-squares
        ' differentiator. Optimal smoothing is possible by the selection of 
        ' proper sampling points and number of iterations.
        ' Data smoothing is carried out by adding and subtracting linear 
        ' functions of the original data.
        '///////////////////////////////////////////////////////////

        Dim DataX(0 To 8911) As Double
        Dim i, j As Integer

        ' The same seeding applies here: the edge samples of I0_cps_Smooth_Cal keep their raw
        ' I0_cps values, and DataPoints must fit the 8912-element DataX.
        For i = 0 To DataPoints - 1
            DataX(i) = I0_cps(i)
            I0_cps_Smooth_Cal(i) = I0_cps(i)
        Next

        ' A Points value outside 2 to 12 matches no case, so the copy made by the loop above
        ' stands as the result.
        Select Case Points               ' data smoothing
            Case 2
                ' The pass repeats Steps times, and DataX is refreshed from I0_cps_Smooth_Cal
                ' after every pass, so later passes smooth already-smoothed values.
                For j = 0 To Steps - 1
                    ' The loop bounds keep the two-sample reach on each side inside the data, so
                    ' indices 0, 1, DataPoints - 2 and DataPoints - 1 stay raw.
                    For i = Points To DataPoints - Points - 1
                        ' Weights -3, 12, 17, 12, -3 over 35, the same row as SGsmooth's
                        ' five-point case.
                        I0_cps_Smooth_Cal(i) = (-3 * (DataX(i - 2) +
                        DataX(i + 2)) + 12 * (DataX(i - 1) + DataX(i + 1)) + 17 * DataX(i)) / 35
                    Next i
                    For i = 0 To DataPoints - 1
                        DataX(i) = I0_cps_Smooth_Cal(i)
                    Next i
                Next j
                ' ---------------------------------------------------
                Array.Clear(DataX, 0, 8911)
            Case 3
                For j = 0 To Steps - 1
                    For i = Points To DataPoints - Points - 1
                        ' Weights -2, 3, 6, 7, 6, 3, -2 over 21. Reads come only from DataX, so
                        ' one pass never sees its own new values.
                        I0_cps_Smooth_Cal(i) = (-2 * (DataX(i - 3) +
                        DataX(i + 3)) + 3 * (DataX(i - 2) + DataX(i + 2)) + 6 * (DataX(i - 1) +
                        DataX(i + 1)) + 7 * DataX(i)) / 21

                    Next i
                    For i = 0 To DataPoints - 1
                        DataX(i) = I0_cps_Smooth_Cal(i)
                    Next i
                Next j
                ' -----------------------------------------------------
                Array.Clear(DataX, 0, 8911)
            Case 4
                For j = 0 To Steps - 1
                    For i = Points To DataPoints - Points - 1
                        I0_cps_Smooth_Cal(i) = (-21 * (DataX(i - 4) +
                        DataX(i + 4)) + 14 * (DataX(i - 3) + DataX(i + 3)) + 39 * (DataX(i - 2) +
                        DataX(i + 2)) + 54 * (DataX(i - 1) + DataX(i + 1)) + 59 * DataX(i)) / 231
                    Next i
                    For i = 0 To DataPoints - 1
                        DataX(i) = I0_cps_Smooth_Cal(i)
                    Next i
                Next j
                ' -----------------------------------------------------
                Array.Clear(DataX, 0, 8911)
            Case 5
                For j = 0 To Steps - 1
                    For i = Points To DataPoints - Points - 1
                        I0_cps_Smooth_Cal(i) = (-36 * (DataX(i - 5) +
                        DataX(i + 5)) + 9 * (DataX(i - 4) + DataX(i + 4)) + 44 * (DataX(i - 3) +
                        DataX(i + 3)) + 69 * (DataX(i - 2) + DataX(i + 2)) + 84 * (DataX(i - 1) +
                        DataX(i + 1)) + 89 * DataX(i)) / 429
                    Next i
                    For i = 0 To DataPoints - 1
                        DataX(i) = I0_cps_Smooth_Cal(i)
                    Next i
                Next j
                ' -----------------------------------------------------
                Array.Clear(DataX, 0, 8911)
            ' Weights again sum to the divisor 143, with the distance-5 weight of 0 contributing
            ' nothing.
            Case 6
                For j = 0 To Steps - 1
                    For i = Points To DataPoints - Points - 1
                        I0_cps_Smooth_Cal(i) = (-11 * (DataX(i - 6) + DataX(i + 6)) + 0 * (DataX(i - 5) + DataX(i + 5)) + 9 * (DataX(i - 4) +
                        DataX(i + 4)) + 16 * (DataX(i - 3) + DataX(i + 3)) + 21 * (DataX(i - 2) +
                        DataX(i + 2)) + 24 * (DataX(i - 1) + DataX(i + 1)) + 25 * DataX(i)) / 143
                    Next i
                    For i = 0 To DataPoints - 1
                        DataX(i) = I0_cps_Smooth_Cal(i)
                    Next i
                Next j
                ' -----------------------------------------------------
                Array.Clear(DataX, 0, 8911)
            Case 7
                For j = 0 To Steps - 1
                    For i = Points To DataPoints - Points - 1
                        I0_cps_Smooth_Cal(i) = (-78 * (DataX(i - 7) +
                        DataX(i + 7)) + -13 * (DataX(i - 6) + DataX(i + 6)) + 42 * (DataX(i - 5) +
                        DataX(i + 5)) + 87 * (DataX(i - 4) + DataX(i + 4)) + 122 * (DataX(i - 3) +
                        DataX(i + 3)) + 147 * (DataX(i - 2) + DataX(i + 2)) + 162 * (DataX(i - 1) +
                        DataX(i + 1)) + 167 * DataX(i)) / 1105
                    Next i
                    For i = 0 To DataPoints - 1
                        DataX(i) = I0_cps_Smooth_Cal(i)
                    Next i
                Next j
                ' -----------------------------------------------------
                Array.Clear(DataX, 0, 8911)
            Case 8
                For j = 0 To Steps - 1
                    For i = Points To DataPoints - Points - 1
                        I0_cps_Smooth_Cal(i) = (-21 * (DataX(i - 8) +
                        DataX(i + 8)) + -6 * (DataX(i - 7) + DataX(i + 7)) + 7 * (DataX(i - 6) +
                        DataX(i + 6)) + 18 * (DataX(i - 5) + DataX(i + 5)) + 27 * (DataX(i - 4) +
                        DataX(i + 4)) + 34 * (DataX(i - 3) + DataX(i + 3)) + 39 * (DataX(i - 2) +
                        DataX(i + 2)) + 42 * (DataX(i - 1) + DataX(i + 1)) + 43 * DataX(i)) / 323
                    Next i
                    For i = 0 To DataPoints - 1
                        DataX(i) = I0_cps_Smooth_Cal(i)
                    Next i
                Next j
                ' -----------------------------------------------------
                Array.Clear(DataX, 0, 8911)
            Case 9
                For j = 0 To Steps - 1
                    For i = Points To DataPoints - Points - 1
                        I0_cps_Smooth_Cal(i) = (-136 *
                        (DataX(i - 9) + DataX(i + 9)) + -51 * (DataX(i - 8) +
                        DataX(i + 8)) + 24 * (DataX(i - 7) + DataX(i + 7)) + 89 * (DataX(i - 6) +
                        DataX(i + 6)) + 144 * (DataX(i - 5) + DataX(i + 5)) + 189 * (DataX(i - 4) + DataX(i + 4)) + 224 * (DataX(i - 3) + DataX(i + 3)) + 249 * (DataX(i - 2) + DataX(i + 2)) + 264 * (DataX(i - 1) +
                        DataX(i + 1)) + 269 * DataX(i)) / 2261
                    Next i
                    For i = 0 To DataPoints - 1
                        DataX(i) = I0_cps_Smooth_Cal(i)
                    Next i
                Next j
                ' -----------------------------------------------------
                Array.Clear(DataX, 0, 8911)
            Case 10
                For j = 0 To Steps - 1
                    For i = Points To DataPoints - Points - 1
                        I0_cps_Smooth_Cal(i) = (-171 *
                        (DataX(i - 10) + DataX(i + 10)) + -76 * (DataX(i - 9) + DataX(i + 9)) + 9 * (DataX(i - 8) + DataX(i + 8)) + 84 * (DataX(i - 7) + DataX(i + 7)) + 149 * (DataX(i - 6) + DataX(i + 6)) + 204 * (DataX(i - 5) + DataX(i + 5)) + 249 * (DataX(i - 4) + DataX(i + 4)) + 284 * (DataX(i - 3) + DataX(i + 3)) + 309 * (DataX(i - 2) + DataX(i + 2)) + 324 * (DataX(i - 1) +
                        DataX(i + 1)) + 329 * DataX(i)) / 3059
                    Next i
                    For i = 0 To DataPoints - 1
                        DataX(i) = I0_cps_Smooth_Cal(i)
                    Next i
                Next j
                ' -----------------------------------------------------
                Array.Clear(DataX, 0, 8911)
            Case 11
                For j = 0 To Steps - 1
                    For i = Points To DataPoints - Points - 1
                        I0_cps_Smooth_Cal(i) = (-42 * (DataX(i - 11) + DataX(i + 11)) + -21 * (DataX(i - 10) + DataX(i + 10)) + -2 * (DataX(i - 9) + DataX(i + 9)) + 15 * (DataX(i - 8) + DataX(i + 8)) + 30 * (DataX(i - 7) + DataX(i + 7)) + 43 * (DataX(i - 6) +
                        DataX(i + 6)) + 54 * (DataX(i - 5) + DataX(i + 5)) + 63 * (DataX(i - 4) + DataX(i + 4)) + 70 * (DataX(i - 3) +
                        DataX(i + 3)) + 75 * (DataX(i - 2) + DataX(i + 2)) + 78 * (DataX(i - 1) + DataX(i + 1)) + 79 * DataX(i)) / 805
                    Next i
                    For i = 0 To DataPoints - 1
                        DataX(i) = I0_cps_Smooth_Cal(i)
                    Next i
                Next j
                ' -----------------------------------------------------
                Array.Clear(DataX, 0, 8911)
            ' Widest window: nothing changes unless DataPoints is at least 25, and the weights sum
            ' to 5175.
            Case 12
                For j = 0 To Steps - 1
                    For i = Points To DataPoints - Points - 1
                        I0_cps_Smooth_Cal(i) = (-253 *
                        (DataX(i - 12) + DataX(i + 12)) + -138 * (DataX(i - 11) + DataX(i + 11)) + -33 * (DataX(i - 10) + DataX(i + 10)) + 62 * (DataX(i - 9) +
                        DataX(i + 9)) + 147 * (DataX(i - 8) + DataX(i + 8)) + 222 * (DataX(i - 7) +
                        DataX(i + 7)) + 287 * (DataX(i - 6) + DataX(i + 6)) + 342 * (DataX(i - 5) +
                        DataX(i + 5)) + 387 * (DataX(i - 4) + DataX(i + 4)) + 422 * (DataX(i - 3) +
                        DataX(i + 3)) + 447 * (DataX(i - 2) + DataX(i + 2)) + 462 * (DataX(i - 1) + DataX(i + 1)) + 467 * DataX(i)) / 5175
                    Next i
                    For i = 0 To DataPoints - 1
                        DataX(i) = I0_cps_Smooth_Cal(i)
                    Next i
                Next j
                ' -----------------------------------------------------
                Array.Clear(DataX, 0, 8911)
        End Select

    End Sub

    ''' <summary>
    ''' Index k of the combo box means k+1 blocks. The handler enables that many group boxes and
    ''' disables the rest. It fills the first block's start and the last block's end from the energy
    ''' range and blanks every inner boundary for the user to type.
    ''' </summary>
    Private Sub CBSmoothBlock_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBSmoothBlock.SelectedIndexChanged
        ' An index outside 0 to 3, such as -1 when nothing is selected, matches no case. The group
        ' boxes and text boxes are then left as they were.
        Select Case CBSmoothBlock.SelectedIndex
            Case 0
                GBsmoothBlock1.Enabled = True
                ' Fix drops the fractional part and Math.Ceiling rounds up, so for positive
                ' energies the block range contains the whole measured range. For a minimum of
                ' 7112.6 and a maximum of 7700.2 the boxes read 7112 and 7701, and Trim turns the
                ' number into text.
                TBSmoothSt1.Text = Trim(Fix(MinEnergy()))
                TBSmoothEd1.Text = Trim(Math.Ceiling(MaxEnergy()))
                ' Group boxes disabled here keep whatever text their boxes held before; only the
                ' enabled blocks are rewritten.
                GBsmoothBlock2.Enabled = False
                GBsmoothBlock3.Enabled = False
                GBsmoothBlock4.Enabled = False
            ' With two blocks, the end of block 1 and the start of block 2 are cleared, so the
            ' user must choose the split point.
            Case 1
                GBsmoothBlock1.Enabled = True
                GBsmoothBlock2.Enabled = True
                TBSmoothSt1.Text = Trim(Fix(MinEnergy()))
                TBSmoothEd1.Text = ""
                TBSmoothSt2.Text = ""
                ' The overall upper limit moves to the last enabled block, block 2.
                TBSmoothEd2.Text = Trim(Math.Ceiling(MaxEnergy()))
                GBsmoothBlock3.Enabled = False
                GBsmoothBlock4.Enabled = False
            ' With three blocks, the two inner boundaries are cleared and the upper limit goes to
            ' block 3.
            Case 2
                GBsmoothBlock1.Enabled = True
                GBsmoothBlock2.Enabled = True
                GBsmoothBlock3.Enabled = True
                TBSmoothSt1.Text = Trim(Fix(MinEnergy()))
                TBSmoothEd1.Text = ""
                TBSmoothSt2.Text = ""
                TBSmoothEd2.Text = ""
                TBSmoothSt3.Text = ""
                TBSmoothEd3.Text = Trim(Math.Ceiling(MaxEnergy()))
                GBsmoothBlock4.Enabled = False
            ' With four blocks, all six inner boundary boxes are cleared and only TBSmoothSt1 and
            ' TBSmoothEd4 are pre-filled.
            Case 3
                GBsmoothBlock1.Enabled = True
                GBsmoothBlock2.Enabled = True
                GBsmoothBlock3.Enabled = True
                GBsmoothBlock4.Enabled = True
                TBSmoothSt1.Text = Trim(Fix(MinEnergy()))
                TBSmoothEd1.Text = ""
                TBSmoothSt2.Text = ""
                TBSmoothEd2.Text = ""
                TBSmoothSt3.Text = ""
                TBSmoothEd3.Text = ""
                TBSmoothSt4.Text = ""
                TBSmoothEd4.Text = Trim(Math.Ceiling(MaxEnergy()))
        End Select
        ' This runs after every index change, including indices that match no case, so
        ' ButSaveSmData is disabled whenever the selection changes.
        ButSaveSmData.Enabled = False
    End Sub
End Class
