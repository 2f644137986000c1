' Draws the absorption plot into the PicBGraph picture box and handles the option controls that
' change how the data is computed and smoothed. Each of the three plot routines builds a fresh 389
' by 310 bitmap and takes the energy and Mt ranges from the MaxEnergy, MinEnergy, MaxMt and MinMt
' scans. Every point is mapped with the same linear scale, so all curves drawn in one call share
' axes. I0 is drawn only when Flg_FileFormat is 0. The radio-button handlers recompute Mt or
' Energy through CalcMt or CalcEnergy, redraw the raw plot, then clear smoothed and interpolated
' Mt and disable their save commands, while AverageSmooth and I0AverageSmooth build repeated
' moving averages into the _Smooth_Cal arrays.
Option Strict Off
Option Explicit On
Partial Public Class QConMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws only the raw data: three grey quarter grid lines, the axis labels, and a blue Mt curve
    ''' through points 0 to DataPoints - 1. For file format 0 it first draws a light blue I0 curve,
    ''' so Mt lies over it. Energy, Mt, I0_cps and DataPoints are read as shared state, and index 0
    ''' is read unconditionally.
    ''' </summary>
    Private Sub PlotReadData()
        Dim Max_Energy As Double    ' 横軸タイトルの最大値
        Dim Min_Energy As Double   ' 横軸タイトルの最小値
        Dim Max_I0 As Double   ' I0 グラフの最大値
        Dim Max_Mt As Double
        Dim Min_Mt As Double
        Dim i As Integer
        ' 描画対象のpictureBox 及び graphic へ参照変数を設定する
        Dim PicGraph As Graphics
        Dim PenEnergy_Mt As Pen
        Dim PenEnergy_I0 As Pen
        Dim PenMesh As Pen
        Dim ScaleX As Double     ' X値とピクセル単位のスケーリング
        Dim ScaleY_Mt As Double     ' Mt値とピクセル単位のスケーリング
        Dim ScaleY_I0 As Double     ' I0値とピクセル単位のスケーリング
        Dim PreX As Long
        Dim PreY_Mt As Long
        Dim PreY_I0 As Long
        Dim NowX As Long
        Dim NowY_Mt As Long
        Dim NowY_I0 As Long

        Refresh()
        With PicBGraph 'イメージコントロールの描画先設定
            ' A new bitmap on every call means nothing from an earlier plot survives; the whole
            ' picture is rebuilt from the arrays. The 389 by 310 size matches the constants used
            ' in every scale and grid line below.
            .Image = New Bitmap(389, 310)
            PicGraph = Graphics.FromImage(.Image)
        End With

        'グラフ線の設定
        PenEnergy_Mt = New Pen(Color.Blue, 1)
        PenEnergy_I0 = New Pen(Color.LightBlue)
        PenMesh = New Pen(Color.LightGray, 1)

        'ピクセルサイズの計算
        Dim W_scaleW As Long
        Dim W_scaleH As Long

        ' Assigning the quotient to a Long rounds it to a whole number. Widths from 195 through
        ' 583 pixels give a factor of 1, and narrower widths give 0, which makes every x in the
        ' plot 0.
        W_scaleW = PicBGraph.Width / 389
        W_scaleH = PicBGraph.Height / 310

        '縦軸の最大と最小を求める
        Max_Energy = MaxEnergy()
        Min_Energy = MinEnergy()

        Max_Mt = MaxMt()
        Min_Mt = MinMt()

        ' 軸の拡大率を求める
        If Max_Energy = Min_Energy Then

            ' With a single energy value every offset from Min_Energy is zero, so all points land
            ' at x = 0 whatever this factor is; the fixed divisor just keeps the division away
            ' from zero.
            ScaleX = (370 * W_scaleW) / 0.001
        Else
            ' With a factor of 1, Min_Energy maps to x = 0 and Max_Energy to x = 389. For energies
            ' 8900 to 9100 the scale is 389 / 200 = 1.945, so 9000 maps to 194.5, which Math.Round
            ' sends to the even value 194.
            ScaleX = (389 * W_scaleW) / (Max_Energy - Min_Energy)
        End If
        ' Y is inverted so larger values are higher. Max_Mt maps to y = 3.1 and rounds to 3.
        ' Min_Mt maps to 3.1 + 302.25 = 305.35 and rounds to 305, inside the 310-pixel height.
        ' When every Mt is equal, a small fixed divisor puts all points at y = 3.
        If Max_Mt = Min_Mt Then
            ScaleY_Mt = (302.25 * W_scaleH) / 0.001
        Else
            ScaleY_Mt = (302.25 * W_scaleH) / (Max_Mt - Min_Mt)
        End If

        ' グラフタイトル
        LblLowE.Text = CStr(Math.Round(Min_Energy, 1))    '  下限エネルギー値項目表示
        LblHighE.Text = CStr(Math.Round(Max_Energy, 1))   ' 上限エネルギー値項目表示
        ' The three grid labels sit at one, two and three quarters of the energy span, matching
        ' the grid lines drawn below; for 8900 to 9100 they read 8950, 9000 and 9050.
        LblGridE1.Text = CStr(Math.Round((Max_Energy - Min_Energy) * 1 / 4 + Min_Energy, 1))
        LblGridE2.Text = CStr(Math.Round((Max_Energy - Min_Energy) * 2 / 4 + Min_Energy, 1))
        LblGridE3.Text = CStr(Math.Round((Max_Energy - Min_Energy) * 3 / 4 + Min_Energy, 1))
        LblLowMt.Text = CStr(Math.Round(Min_Mt, 2))  ' 下限Mt値項目表示
        LblHighMt.Text = CStr(Math.Round(Max_Mt, 2)) ' 上限Mt値項目表示

        'ラベル表示
        LblLowMt.Visible = True  ' Mtの下限値項目表示
        LblHighMt.Visible = True ' Mtの上限値項目表示
        LblLowE.Visible = True   ' Eの下限値項目表示
        LblHighE.Visible = True  ' Eの上限値項目表示
        LblGridE1.Visible = True   ' Eの上限値項目表示
        LblGridE2.Visible = True   ' Eの上限値項目表示
        LblGridE3.Visible = True   ' Eの上限値項目表示
        LblAbs.Visible = True   ' Eの上限値項目表示
        LblEnergy.Visible = True   ' Eの上限値項目表示

        'グリッド線の表示
        PicGraph.DrawLine(PenMesh, CInt(System.Math.Round(389 / 4)), 0, CInt(System.Math.Round(389 / 4)), 310)
        PicGraph.DrawLine(PenMesh, CInt(System.Math.Round(2 * 389 / 4)), 0, CInt(System.Math.Round(2 * 389 / 4)), 310)
        PicGraph.DrawLine(PenMesh, CInt(System.Math.Round(3 * 389 / 4)), 0, CInt(System.Math.Round(3 * 389 / 4)), 310)


        'motの做図
        If Flg_FileFormat = 0 Then
            Max_I0 = MaxI0() ' I0 Countの最大値を求める
            ' The I0 axis starts at zero rather than at the smallest count: a count of 0 maps to y
            ' = 305 and Max_I0 to y = 3, which is why only the upper I0 label gets new text.
            ScaleY_I0 = (302.25 * W_scaleH) / (Max_I0) ' 軸の拡大率を求める
            LblHighI0.Text = CStr(Math.Round(Max_I0, 1))  ' 上限I0 Count値項目表示
            LblI0.Visible = True
            LblLowI0.Visible = True  ' I0 Count 下限値項目表示
            LblHighI0.Visible = True ' I0 Countの上限値項目表示

            PreY_I0 = System.Math.Round((Max_I0 - I0_cps(0)) * ScaleY_I0 + 3.1)  '「３,1」はキャンパスの縁たち。軸の位置を意味
            PreX = System.Math.Round((Energy(0) - Min_Energy) * ScaleX)
            ' Each segment joins the previous point to the current one. On the first pass both are
            ' point 0, giving a zero-length line, so the loop needs no separate start case.
            For i = 0 To DataPoints - 1
                With PicGraph
                    NowX = System.Math.Round((Energy(i) - Min_Energy) * ScaleX)
                    NowY_I0 = System.Math.Round((Max_I0 - I0_cps(i)) * ScaleY_I0 + 3.1)
                    .DrawLine(PenEnergy_I0, PreX, PreY_I0, NowX, NowY_I0)
                End With
                PreX = NowX
                PreY_I0 = NowY_I0
            Next i
        Else
            ' For any other file format the I0 labels are hidden and no I0 curve is drawn, but Mt
            ' is still plotted below.
            LblI0.Visible = False
            LblLowI0.Visible = False  ' I0 Count 下限値項目表示
            LblHighI0.Visible = False ' I0 Countの上限値項目表示
        End If

        ' Mt is drawn after I0, so the blue curve covers the light blue one where they cross.
        PreY_Mt = System.Math.Round((Max_Mt - Mt(0)) * ScaleY_Mt + 3.1)
        PreX = System.Math.Round((Energy(0) - Min_Energy) * ScaleX)
        For i = 0 To DataPoints - 1
            With PicGraph
                NowX = System.Math.Round((Energy(i) - Min_Energy) * ScaleX)
                NowY_Mt = System.Math.Round((Max_Mt - Mt(i)) * ScaleY_Mt + 3.1)
                .DrawLine(PenEnergy_Mt, PreX, PreY_Mt, NowX, NowY_Mt)
            End With
            PreX = NowX
            PreY_Mt = NowY_Mt
        Next i

        ' Only the Graphics object is released; the bitmap stays in PicBGraph.Image for display.
        PicGraph.Dispose()

    End Sub
    ''' <summary>
    ''' Same layout as PlotReadData, with smoothed curves from Mt_Smooth and I0_cps_Smooth drawn
    ''' over the raw ones, plus green vertical markers at the block end energies typed in the
    ''' smoothing boxes. Axis ranges still come from the raw Energy, Mt and I0_cps arrays, so the
    ''' smoothed curves are placed on the raw data's axes.
    ''' </summary>
    Private Sub PlotRead_Smooth_Data()
        Dim Max_Energy As Double    ' 横軸タイトルの最大値
        Dim Min_Energy As Double   ' 横軸タイトルの最小値
        Dim Max_I0 As Double   ' I0 グラフの最大値
        Dim Max_Mt As Double
        Dim Min_Mt As Double
        Dim i As Integer
        ' 描画対象のpictureBox 及び graphic へ参照変数を設定する
        Dim PicGraph As Graphics
        Dim PenEnergy_Mt As Pen
        Dim PenEnergy_I0 As Pen
        Dim PenMesh As Pen
        Dim PenSmoothEdit As Pen
        Dim ScaleX As Double     ' X値とピクセル単位のスケーリング
        Dim ScaleY_Mt As Double     ' Mt値とピクセル単位のスケーリング
        Dim ScaleY_I0 As Double     ' I0値とピクセル単位のスケーリング
        Dim PicWidth As Long
        Dim PicHeight As Long
        Dim PenSmooth_Mt As Pen
        Dim PenSmooth_I0 As Pen
        Dim PreX As Long
        Dim PreY_Mt As Long
        Dim PreY_I0 As Long
        Dim NowX As Long
        Dim NowY_Mt As Long
        Dim NowY_I0 As Long
        Refresh()

        With PicBGraph 'イメージコントロールの描画先設定
            .Image = New Bitmap(389, 310)
            PicGraph = Graphics.FromImage(.Image)
        End With

        'グラフ線の設定
        PenEnergy_Mt = New Pen(Color.Blue, 1)
        ' Red and light salmon mark the smoothed Mt and I0 and green marks the block ends; the raw
        ' curves keep the colours used by PlotReadData.
        PenSmooth_Mt = New Pen(Color.Red, 1)
        PenEnergy_I0 = New Pen(Color.LightBlue)
        PenSmooth_I0 = New Pen(Color.LightSalmon)
        PenMesh = New Pen(Color.LightGray, 1)
        PenSmoothEdit = New Pen(Color.Green, 1)

        'ピクセルサイズの計算
        PicWidth = PicBGraph.Width / 389
        ' Same rounding to a whole-number factor as in PlotReadData.
        PicHeight = PicBGraph.Height / 310

        '縦軸の最大と最小を求める
        Max_Energy = MaxEnergy()
        Min_Energy = MinEnergy()

        Max_Mt = MaxMt()
        Min_Mt = MinMt()

        ' 軸の拡大率を求める
        If Max_Energy = Min_Energy Then

            ScaleX = (370 * PicWidth) / 0.001
        Else
            ScaleX = (389 * PicWidth) / (Max_Energy - Min_Energy)
        End If

        If Max_Mt = Min_Mt Then
            ScaleY_Mt = (302.25 * PicHeight) / 0.001
        Else
            ScaleY_Mt = (302.25 * PicHeight) / (Max_Mt - Min_Mt)
        End If

        ' グラフタイトル
        LblLowE.Text = CStr(Math.Round(Min_Energy, 1))    '  下限エネルギー値項目表示
        LblHighE.Text = CStr(Math.Round(Max_Energy, 1))   ' 上限エネルギー値項目表示
        LblGridE1.Text = CStr(Math.Round((Max_Energy - Min_Energy) * 1 / 4 + Min_Energy, 1))
        LblGridE2.Text = CStr(Math.Round((Max_Energy - Min_Energy) * 2 / 4 + Min_Energy, 1))
        LblGridE3.Text = CStr(Math.Round((Max_Energy - Min_Energy) * 3 / 4 + Min_Energy, 1))
        LblLowMt.Text = CStr(Math.Round(Min_Mt, 2))  ' 下限Mt値項目表示
        LblHighMt.Text = CStr(Math.Round(Max_Mt, 2)) ' 上限Mt値項目表示

        'ラベル表示
        LblLowMt.Visible = True  ' Mtの下限値項目表示
        LblHighMt.Visible = True ' Mtの上限値項目表示
        LblLowE.Visible = True   ' Eの下限値項目表示
        LblHighE.Visible = True  ' Eの上限値項目表示
        LblGridE1.Visible = True   ' Eの上限値項目表示
        LblGridE2.Visible = True   ' Eの上限値項目表示
        LblGridE3.Visible = True   ' Eの上限値項目表示
        LblAbs.Visible = True   ' Eの上限値項目表示
        LblEnergy.Visible = True   ' Eの上限値項目表示

        '縦線を引く
        PicGraph.DrawLine(PenMesh, CInt(System.Math.Round(389 / 4)), 0, CInt(System.Math.Round(389 / 4)), 310)
        PicGraph.DrawLine(PenMesh, CInt(System.Math.Round(2 * 389 / 4)), 0, CInt(System.Math.Round(2 * 389 / 4)), 310)
        PicGraph.DrawLine(PenMesh, CInt(System.Math.Round(3 * 389 / 4)), 0, CInt(System.Math.Round(3 * 389 / 4)), 310)

        'Smooth blockの表示
        If CBSmoothBlock.SelectedIndex = 1 Then

            ' The marker x is the energy's fraction of the span times 389, the same mapping as
            ' ScaleX with a factor of 1. With Option Strict Off the trimmed text is converted to
            ' Double for the subtraction, so the box must hold a number. An end of 9000 on an 8900
            ' to 9100 range gives 194.5, rounded to 194.
            PicGraph.DrawLine(PenSmoothEdit, CInt(System.Math.Round((Trim(TBSmoothEd1.Text) - Min_Energy) / (Max_Energy - Min_Energy) * 389)), 0, CInt(System.Math.Round((Trim(TBSmoothEd1.Text) - Min_Energy) / (Max_Energy - Min_Energy) * 389)), 310)

        ElseIf CBSmoothBlock.SelectedIndex = 2 Then
            PicGraph.DrawLine(PenSmoothEdit, CInt(System.Math.Round((Trim(TBSmoothEd1.Text) - Min_Energy) / (Max_Energy - Min_Energy) * 389)), 0, CInt(System.Math.Round((Trim(TBSmoothEd1.Text) - Min_Energy) / (Max_Energy - Min_Energy) * 389)), 310)
            PicGraph.DrawLine(PenSmoothEdit, CInt(System.Math.Round((Trim(TBSmoothEd2.Text) - Min_Energy) / (Max_Energy - Min_Energy) * 389)), 0, CInt(System.Math.Round((Trim(TBSmoothEd2.Text) - Min_Energy) / (Max_Energy - Min_Energy) * 389)), 310)
        ElseIf CBSmoothBlock.SelectedIndex = 3 Then
            PicGraph.DrawLine(PenSmoothEdit, CInt(System.Math.Round((Trim(TBSmoothEd1.Text) - Min_Energy) / (Max_Energy - Min_Energy) * 389)), 0, CInt(System.Math.Round((Trim(TBSmoothEd1.Text) - Min_Energy) / (Max_Energy - Min_Energy) * 389)), 310)
            PicGraph.DrawLine(PenSmoothEdit, CInt(System.Math.Round((Trim(TBSmoothEd2.Text) - Min_Energy) / (Max_Energy - Min_Energy) * 389)), 0, CInt(System.Math.Round((Trim(TBSmoothEd2.Text) - Min_Energy) / (Max_Energy - Min_Energy) * 389)), 310)
            PicGraph.DrawLine(PenSmoothEdit, CInt(System.Math.Round((Trim(TBSmoothEd3.Text) - Min_Energy) / (Max_Energy - Min_Energy) * 389)), 0, CInt(System.Math.Round((Trim(TBSmoothEd3.Text) - Min_Energy) / (Max_Energy - Min_Energy) * 389)), 310)
        End If

        'motの做図
        If Flg_FileFormat = 0 Then
            Max_I0 = MaxI0() ' I0 Countの最大値を求める
            ScaleY_I0 = (302.25 * PicHeight) / (Max_I0) ' 軸の拡大率を求める
            LblHighI0.Text = CStr(Math.Round(Max_I0, 1))  ' 上限I0 Count値項目表示
            LblI0.Visible = True
            LblLowI0.Visible = True  ' I0 Count 下限値項目表示
            LblHighI0.Visible = True ' I0 Countの上限値項目表示

            PreY_I0 = System.Math.Round((Max_I0 - I0_cps(0)) * ScaleY_I0 + 3.1)  '「３,1」はキャンパスの縁たち。軸の位置を意味
            PreX = System.Math.Round((Energy(0) - Min_Energy) * ScaleX)
            For i = 0 To DataPoints - 1
                With PicGraph
                    NowX = System.Math.Round((Energy(i) - Min_Energy) * ScaleX)
                    NowY_I0 = System.Math.Round((Max_I0 - I0_cps(i)) * ScaleY_I0 + 3.1)
                    .DrawLine(PenEnergy_I0, PreX, PreY_I0, NowX, NowY_I0)
                End With
                PreX = NowX
                PreY_I0 = NowY_I0
            Next i

            ' The smoothed I0 reuses ScaleY_I0 from the raw maximum, so both I0 curves share one
            ' vertical scale.
            PreY_I0 = System.Math.Round((Max_I0 - I0_cps_Smooth(0)) * ScaleY_I0 + 3.1)
            PreX = System.Math.Round((Energy(0) - Min_Energy) * ScaleX)
            For i = 0 To DataPoints - 1
                With PicGraph
                    NowX = System.Math.Round((Energy(i) - Min_Energy) * ScaleX)
                    NowY_I0 = System.Math.Round((Max_I0 - I0_cps_Smooth(i)) * ScaleY_I0 + 3.1)
                    .DrawLine(PenSmooth_I0, PreX, PreY_I0, NowX, NowY_I0)
                End With
                PreX = NowX
                PreY_I0 = NowY_I0
            Next i
        Else
            LblI0.Visible = False
            LblLowI0.Visible = False  ' I0 Count 下限値項目表示
            LblHighI0.Visible = False ' I0 Countの上限値項目表示
        End If

        PreY_Mt = System.Math.Round((Max_Mt - Mt(0)) * ScaleY_Mt + 3.1)
        PreX = System.Math.Round((Energy(0) - Min_Energy) * ScaleX)
        For i = 0 To DataPoints - 1
            With PicGraph
                NowX = System.Math.Round((Energy(i) - Min_Energy) * ScaleX)
                NowY_Mt = System.Math.Round((Max_Mt - Mt(i)) * ScaleY_Mt + 3.1)
                .DrawLine(PenEnergy_Mt, PreX, PreY_Mt, NowX, NowY_Mt)
            End With
            PreX = NowX
            PreY_Mt = NowY_Mt
        Next i

        ' Smoothed Mt is drawn last, on top of the raw Mt and both I0 curves.
        PreY_Mt = System.Math.Round((Max_Mt - Mt_Smooth(0)) * ScaleY_Mt + 3.1)
        PreX = System.Math.Round((Energy(0) - Min_Energy) * ScaleX)
        For i = 0 To DataPoints - 1
            With PicGraph
                NowX = System.Math.Round((Energy(i) - Min_Energy) * ScaleX)
                NowY_Mt = System.Math.Round((Max_Mt - Mt_Smooth(i)) * ScaleY_Mt + 3.1)
                .DrawLine(PenSmooth_Mt, PreX, PreY_Mt, NowX, NowY_Mt)
            End With
            PreX = NowX
            PreY_Mt = NowY_Mt
        Next i

        PicGraph.Dispose()

    End Sub
    ''' <summary>
    ''' Draws one base curve chosen by Flg_Intp, raw data for 0 or smoothed data for 1 (any other
    ''' value draws none), then marks each interpolated point as a small square. The squares come
    ''' from IntEnergy, IntDataPoints, Int_Mt and Int_I0_cps, but the axes still come from the raw
    ''' arrays, so interpolated points are placed on the raw data's scale.
    ''' </summary>
    Private Sub PlotIntp_Data(ByVal Flg_Intp As Integer)
        Dim Max_Energy As Double    ' 横軸タイトルの最大値
        Dim Min_Energy As Double   ' 横軸タイトルの最小値
        Dim Max_I0 As Double   ' I0 グラフの最大値
        Dim Max_Mt As Double
        Dim Min_Mt As Double
        Dim i As Integer
        ' 描画対象のpictureBox 及び graphic へ参照変数を設定する
        Dim PicGraph As Graphics
        Dim PenEnergy_Mt As Pen
        Dim PenEnergy_I0 As Pen
        Dim PenMesh As Pen
        Dim PenSmoothEdit As Pen
        Dim ScaleX As Double     ' X値とピクセル単位のスケーリング
        Dim ScaleY_Mt As Double     ' Mt値とピクセル単位のスケーリング
        Dim ScaleY_I0 As Double     ' I0値とピクセル単位のスケーリング
        Dim PicWidth As Long
        Dim PicHeight As Long
        Dim PenSmooth_Mt As Pen
        Dim PenSmooth_I0 As Pen
        Dim PenInt_Mt As Pen
        Dim PenInt_I0 As Pen
        Dim PreX As Long
        Dim PreY_Mt As Long
        Dim PreY_I0 As Long
        Dim NowX As Long
        Dim NowY_Mt As Long
        Dim NowY_I0 As Long
        Refresh()

        With PicBGraph 'イメージコントロールの描画先設定
            .Image = New Bitmap(389, 310)
            PicGraph = Graphics.FromImage(.Image)
        End With

        'グラフ線の設定
        PenEnergy_Mt = New Pen(Color.Blue, 1)
        PenSmooth_Mt = New Pen(Color.Red, 1)
        ' Yellow and light yellow pens outline the interpolated Mt and I0 points, which are drawn
        ' as squares rather than joined lines.
        PenInt_Mt = New Pen(Color.Yellow)
        PenEnergy_I0 = New Pen(Color.LightBlue, 1)
        PenSmooth_I0 = New Pen(Color.LightSalmon, 1)
        PenInt_I0 = New Pen(Color.LightYellow)
        PenMesh = New Pen(Color.LightGray, 1)
        PenSmoothEdit = New Pen(Color.Green, 1)

        'ピクセルサイズの計算
        PicWidth = PicBGraph.Width / 389
        PicHeight = PicBGraph.Height / 310

        '縦軸の最大と最小を求める
        Max_Energy = MaxEnergy()
        Min_Energy = MinEnergy()

        Max_Mt = MaxMt()
        Min_Mt = MinMt()

        ' 軸の拡大率を求める
        If Max_Energy = Min_Energy Then

            ScaleX = (370 * PicWidth) / 0.001
        Else
            ScaleX = (389 * PicWidth) / (Max_Energy - Min_Energy)
        End If

        If Max_Mt = Min_Mt Then
            ScaleY_Mt = (302.25 * PicHeight) / 0.001
        Else
            ScaleY_Mt = (302.25 * PicHeight) / (Max_Mt - Min_Mt)
        End If

        ' グラフタイトル
        LblLowE.Text = CStr(Math.Round(Min_Energy, 1))    '  下限エネルギー値項目表示
        LblHighE.Text = CStr(Math.Round(Max_Energy, 1))   ' 上限エネルギー値項目表示
        LblGridE1.Text = CStr(Math.Round((Max_Energy - Min_Energy) * 1 / 4 + Min_Energy, 1))
        LblGridE2.Text = CStr(Math.Round((Max_Energy - Min_Energy) * 2 / 4 + Min_Energy, 1))
        LblGridE3.Text = CStr(Math.Round((Max_Energy - Min_Energy) * 3 / 4 + Min_Energy, 1))
        LblLowMt.Text = CStr(Math.Round(Min_Mt, 2))  ' 下限Mt値項目表示
        LblHighMt.Text = CStr(Math.Round(Max_Mt, 2)) ' 上限Mt値項目表示

        'ラベル表示
        LblLowMt.Visible = True  ' Mtの下限値項目表示
        LblHighMt.Visible = True ' Mtの上限値項目表示
        LblLowE.Visible = True   ' Eの下限値項目表示
        LblHighE.Visible = True  ' Eの上限値項目表示
        LblGridE1.Visible = True   ' Eの上限値項目表示
        LblGridE2.Visible = True   ' Eの上限値項目表示
        LblGridE3.Visible = True   ' Eの上限値項目表示
        LblAbs.Visible = True   ' Eの上限値項目表示
        LblEnergy.Visible = True   ' Eの上限値項目表示

        '縦線を引く
        PicGraph.DrawLine(PenMesh, CInt(System.Math.Round(389 / 4)), 0, CInt(System.Math.Round(389 / 4)), 310)
        PicGraph.DrawLine(PenMesh, CInt(System.Math.Round(2 * 389 / 4)), 0, CInt(System.Math.Round(2 * 389 / 4)), 310)
        PicGraph.DrawLine(PenMesh, CInt(System.Math.Round(3 * 389 / 4)), 0, CInt(System.Math.Round(3 * 389 / 4)), 310)


        'motの做図
        If Flg_FileFormat = 0 Then
            Max_I0 = MaxI0() ' I0 Countの最大値を求める
            ScaleY_I0 = (302.25 * PicHeight) / (Max_I0) ' 軸の拡大率を求める
            LblHighI0.Text = CStr(Math.Round(Max_I0, 1))  ' 上限I0 Count値項目表示
            LblI0.Visible = True
            LblLowI0.Visible = True  ' I0 Count 下限値項目表示
            LblHighI0.Visible = True ' I0 Countの上限値項目表示

            ' Flg_Intp picks which I0 series is drawn under the interpolated points.
            If Flg_Intp = 0 Then
                PreY_I0 = System.Math.Round((Max_I0 - I0_cps(0)) * ScaleY_I0 + 3.1)  '「３,1」はキャンパスの縁たち。軸の位置を意味
                PreX = System.Math.Round((Energy(0) - Min_Energy) * ScaleX)
                For i = 0 To DataPoints - 1
                    With PicGraph
                        NowX = System.Math.Round((Energy(i) - Min_Energy) * ScaleX)
                        NowY_I0 = System.Math.Round((Max_I0 - I0_cps(i)) * ScaleY_I0 + 3.1)
                        .DrawLine(PenEnergy_I0, PreX, PreY_I0, NowX, NowY_I0)
                    End With
                    PreX = NowX
                    PreY_I0 = NowY_I0
                Next i
            ElseIf Flg_Intp = 1 Then
                PreY_I0 = System.Math.Round((Max_I0 - I0_cps_Smooth(0)) * ScaleY_I0 + 3.1)
                PreX = System.Math.Round((Energy(0) - Min_Energy) * ScaleX)
                For i = 0 To DataPoints - 1
                    With PicGraph
                        NowX = System.Math.Round((Energy(i) - Min_Energy) * ScaleX)
                        NowY_I0 = System.Math.Round((Max_I0 - I0_cps_Smooth(i)) * ScaleY_I0 + 3.1)
                        .DrawLine(PenSmooth_I0, PreX, PreY_I0, NowX, NowY_I0)
                    End With
                    PreX = NowX
                    PreY_I0 = NowY_I0
                Next i
            End If
            ' The interpolated I0 squares are drawn for every Flg_Intp value whenever the file
            ' format shows I0.
            PreY_I0 = System.Math.Round((Max_I0 - Int_I0_cps(0)) * ScaleY_I0 + 3.1)
            PreX = System.Math.Round((PublicVariable.IntEnergy(0) - Min_Energy) * ScaleX)
            For i = 0 To PublicVariable.IntDataPoints - 1
                With PicGraph
                    NowX = System.Math.Round((PublicVariable.IntEnergy(i) - Min_Energy) * ScaleX)
                    NowY_I0 = System.Math.Round((Max_I0 - Int_I0_cps(i)) * ScaleY_I0 + 3.1)
                    ' A 2 by 2 rectangle offset by one pixel outlines a 3 by 3 pixel box centred
                    ' on the point; a point at (100, 50) covers x 99 to 101 and y 49 to 51.
                    .DrawRectangle(PenInt_I0, NowX - 1, NowY_I0 - 1, 2, 2)
                End With
                PreX = NowX
                PreY_I0 = NowY_I0
            Next i
        Else
            LblI0.Visible = False
            LblLowI0.Visible = False  ' I0 Count 下限値項目表示
            LblHighI0.Visible = False ' I0 Countの上限値項目表示
        End If

        ' The same Flg_Intp choice applies to the Mt base curve, raw for 0 and smoothed for 1.
        If Flg_Intp = 0 Then
            PreY_Mt = System.Math.Round((Max_Mt - Mt(0)) * ScaleY_Mt + 3.1)
            PreX = System.Math.Round((Energy(0) - Min_Energy) * ScaleX)
            For i = 0 To DataPoints - 1
                With PicGraph
                    NowX = System.Math.Round((Energy(i) - Min_Energy) * ScaleX)
                    NowY_Mt = System.Math.Round((Max_Mt - Mt(i)) * ScaleY_Mt + 3.1)
                    .DrawLine(PenEnergy_Mt, PreX, PreY_Mt, NowX, NowY_Mt)
                End With
                PreX = NowX
                PreY_Mt = NowY_Mt
            Next i
        ElseIf Flg_Intp = 1 Then
            PreY_Mt = System.Math.Round((Max_Mt - Mt_Smooth(0)) * ScaleY_Mt + 3.1)
            PreX = System.Math.Round((Energy(0) - Min_Energy) * ScaleX)
            For i = 0 To DataPoints - 1
                With PicGraph
                    NowX = System.Math.Round((Energy(i) - Min_Energy) * ScaleX)
                    NowY_Mt = System.Math.Round((Max_Mt - Mt_Smooth(i)) * ScaleY_Mt + 3.1)
                    .DrawLine(PenSmooth_Mt, PreX, PreY_Mt, NowX, NowY_Mt)
                End With
                PreX = NowX
                PreY_Mt = NowY_Mt
            Next i
        End If


        ' Interpolated Mt squares are drawn last, over the chosen base curve.
        PreY_Mt = System.Math.Round((Max_Mt - Int_Mt(0)) * ScaleY_Mt + 3.1)
        PreX = System.Math.Round((PublicVariable.IntEnergy(0) - Min_Energy) * ScaleX)
        For i = 0 To PublicVariable.IntDataPoints - 1
            With PicGraph
                NowX = System.Math.Round((PublicVariable.IntEnergy(i) - Min_Energy) * ScaleX)
                NowY_Mt = System.Math.Round((Max_Mt - Int_Mt(i)) * ScaleY_Mt + 3.1)
                .DrawRectangle(PenInt_Mt, NowX - 1, NowY_Mt - 1, 2, 2)
            End With
            PreX = NowX
            PreY_Mt = NowY_Mt
        Next i

        PicGraph.Dispose()

    End Sub
    ''' <summary>
    ''' Linear scan over indices 0 to DataPoints - 1; with DataPoints of 0 or 1 the loop does not
    ''' run and Energy(0) is returned. The &gt;= test lets a later equal value replace an earlier
    ''' one, which leaves the result unchanged.
    ''' </summary>
    Private Function MaxEnergy() As Double
        MaxEnergy = Energy(0) 'エネルギー代入
        For i As Integer = 1 To DataPoints - 1  '繰り返し
            If Energy(i) >= MaxEnergy Then
                MaxEnergy = Energy(i)
            End If
        Next i
    End Function

    ''' <summary>
    ''' Mirror of MaxEnergy using &lt;=; the pair feeds every ScaleX, the energy labels and the
    ''' default smoothing range.
    ''' </summary>
    Private Function MinEnergy() As Double
        MinEnergy = Energy(0)
        For i As Integer = 1 To DataPoints - 1  '繰り返し
            If Energy(i) <= MinEnergy Then
                MinEnergy = Energy(i)
            End If
        Next i
    End Function
    ''' <summary>
    ''' Max and min of the raw Mt give the vertical Mt span for all three plot routines, including
    ''' the smoothed and interpolated curves.
    ''' </summary>
    Private Function MaxMt() As Double
        Dim i As Integer
        MaxMt = Mt(0)
        For i = 1 To DataPoints - 1
            If Mt(i) >= MaxMt Then
                MaxMt = Mt(i)
            End If
        Next i
    End Function
    Private Function MinMt() As Double
        Dim i As Integer
        MinMt = Mt(0)
        For i = 1 To DataPoints - 1
            If Mt(i) <= MinMt Then
                MinMt = Mt(i)
            End If
        Next i
    End Function
    ''' <summary>
    ''' Largest raw I0 count, used as the top of the I0 axis; the bottom is fixed at zero in the
    ''' plot routines.
    ''' </summary>
    Private Function MaxI0() As Double
        Dim i As Integer
        MaxI0 = I0_cps(0)
        For i = 1 To DataPoints - 1
            If I0_cps(i) >= MaxI0 Then
                MaxI0 = I0_cps(i)
            End If
        Next i
    End Function

    Private Sub RButFluo_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles RButFluo.CheckedChanged
        ' When Flg_Read is 1 the handler returns at once, so changes made while that flag is set
        ' leave the mode, Mt and plot untouched.
        If Flg_Read = 1 Then Exit Sub
        If RButFluo.Checked = True Then
            ' Checked gives mode 1 with the text Fluorescence, unchecked gives mode 0 with
            ' Transmission; the flag and the Measure_Mode text always change together.
            PublicVariable.Flg_DetectionMode = 1
            Measure_Mode = "Fluorescence"

        Else
            PublicVariable.Flg_DetectionMode = 0
            Measure_Mode = "Transmission"
        End If
        ' CalcMt runs before PlotReadData so the plot and its Mt range reflect the new mode.
        CalcMt()
        PlotReadData()
        ' Smoothed and interpolated Mt were built from the old Mt, so their first 8911 entries are
        ' cleared, the commands that save them are disabled, and the interpolation source labels
        ' are hidden.
        Array.Clear(Mt_Smooth, 0, 8911)
        SmoothedFileSaveToolStripMenuItem.Enabled = False
        SmoothFileSaveStripButton1.Enabled = False
        Array.Clear(Int_Mt, 0, 8911)
        InterpolatedFileSaveStripButton1.Enabled = False
        InterpolatedFileSaveMenuItem.Enabled = False
        LblIntDataIs.Visible = False
        LblIntSourceData.Visible = False
    End Sub

    ''' <summary>
    ''' Follows the same steps as the detection-mode handler, but it toggles Flg_Angle and
    ''' recomputes Energy through CalcEnergy before replotting, because every x position comes from
    ''' Energy.
    ''' </summary>
    Private Sub RButAngleCalc_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles RButAngleCalc.CheckedChanged
        If Flg_Read = 1 Then Exit Sub
        If RButAngleCalc.Checked = True Then
            PublicVariable.Flg_Angle = 1
        Else
            PublicVariable.Flg_Angle = 0
        End If
        CalcEnergy()
        PlotReadData()
        Array.Clear(Mt_Smooth, 0, 8911)  ' Clear smooth data 
        SmoothedFileSaveToolStripMenuItem.Enabled = False  'Disabled Smooth file save option
        SmoothFileSaveStripButton1.Enabled = False  'Disabled Smooth file save button option
        Array.Clear(Int_Mt, 0, 8911)  ' Clear interpolated data 
        InterpolatedFileSaveStripButton1.Enabled = False  'Disabled interpolate file save button option
        InterpolatedFileSaveMenuItem.Enabled = False  'Disabled interpolate file save option
        LblIntDataIs.Visible = False
        LblIntSourceData.Visible = False

    End Sub

    Private Sub CBDataConvert_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CBDataConvert.CheckedChanged
        ' The conversion group is enabled exactly while the box is checked.
        If CBDataConvert.Checked = False Then
            GBFileConvert.Enabled = False
        Else
            GBFileConvert.Enabled = True
        End If
    End Sub

    Private Sub CBDataSmoothing_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CBDataSmoothing.CheckedChanged
        ' Checking the box enables the smoothing group. When the block choice is index 0, it also
        ' pre-fills a single block spanning the data.
        If CBDataSmoothing.Checked = False Then
            GBDataSmoothing.Enabled = False
        Else
            GBDataSmoothing.Enabled = True
            'デフォルトの設定
            If CBSmoothBlock.SelectedIndex = 0 Then
                ' Fix truncates the minimum toward zero and Math.Ceiling raises the maximum, so
                ' for positive energies the range encloses every point: 8900.4 to 9100.2 becomes
                ' 8900 to 9101.
                TBSmoothSt1.Text = Fix(MinEnergy()) '    エネルギーの最小値を代入
                TBSmoothEd1.Text = Math.Ceiling(MaxEnergy())
            End If


        End If

    End Sub

    Private Sub CBInterpolation_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CBInterpolation.CheckedChanged
        ' The interpolation group is enabled exactly while the box is checked.
        If CBInterpolation.Checked = False Then
            GBInterpolation.Enabled = False
        Else
            GBInterpolation.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Applies a centred moving average of 2 * Points + 1 values to Mt, Steps times, and leaves the
    ''' result in Mt_Smooth_Cal. Each pass reads only CopyMt, the previous pass's result, so values
    ''' changed earlier in the same pass do not feed their neighbours.
    ''' </summary>
    Private Sub AverageSmooth(ByVal Points As Integer, ByVal Steps As Integer)
        ' The local buffer has indices 0 to 8911, so DataPoints must not exceed 8912.
        Dim CopyMt(8911) As Double
        Dim i As Integer
        Dim j As Integer
        Dim b As Integer
        Dim Sum As Double

        ' Both arrays start as Mt, so the first and last Points entries, which the averaging loop
        ' never writes, keep their raw values; with Steps of 0 or less, Mt_Smooth_Cal is just a
        ' copy of Mt.
        For i = 0 To DataPoints - 1
            CopyMt(i) = Mt(i)
            Mt_Smooth_Cal(i) = Mt(i)
        Next i
        For b = 0 To Steps - 1  'Smoothing Averaging Loop
            ' Only indices with a full window on both sides are averaged, and if DataPoints is
            ' below 2 * Points + 1 the range is empty. With Points = 1 and values 3, 6, 9, 3,
            ' indices 1 and 2 both become 6.
            For i = Points To DataPoints - Points - 1  'Averaging calculating Loop
                ' The sum starts with the leftmost window value and the inner loop adds the other
                ' 2 * Points, so the divisor counts exactly the values summed; Points of 0 gives a
                ' one-value window and leaves the data unchanged.
                Sum = CopyMt(i - Points)
                For j = i - Points + 1 To i + Points  'i-1 to i+1 sum
                    Sum = Sum + CopyMt(j)
                Next j
                Mt_Smooth_Cal(i) = Sum / (2 * Points + 1)
            Next i
            ' Copying the pass result back makes the next pass smooth already smoothed data; a
            ' second pass on 3, 6, 6, 3 gives 3, 5, 5, 3.
            For i = 0 To DataPoints - 1  'Copy smoothed data
                CopyMt(i) = Mt_Smooth_Cal(i)

            Next i
        Next b
        Array.Clear(CopyMt, 0, 8911)
    End Sub
    ''' <summary>
    ''' Same algorithm as AverageSmooth applied to I0_cps, with the result in I0_cps_Smooth_Cal and
    ''' the same 8912-point buffer limit.
    ''' </summary>
    Private Sub I0AverageSmooth(ByVal Points As Integer, ByVal Steps As Integer)
        Dim CopyI0(8911) As Double
        Dim i As Integer
        Dim j As Integer
        Dim b As Integer
        Dim Sum As Double

        For i = 0 To DataPoints - 1
            CopyI0(i) = I0_cps(i)
            I0_cps_Smooth_Cal(i) = I0_cps(i)
        Next i
        For b = 0 To Steps - 1  'Smoothing Averaging Loop
            For i = Points To DataPoints - Points - 1  'Averaging calculating Loop
                Sum = CopyI0(i - Points)
                For j = i - Points + 1 To i + Points  'i-1 to i+1 sum
                    Sum = Sum + CopyI0(j)
                Next j
                I0_cps_Smooth_Cal(i) = Sum / (2 * Points + 1)
            Next i
            For i = 0 To DataPoints - 1  'Copy smoothed data
                CopyI0(i) = I0_cps_Smooth_Cal(i)
            Next i
        Next b
        Array.Clear(CopyI0, 0, 8911)
    End Sub

End Class
