' Drives a single-channel analog input device from a form. Init configures the device from the
' defaults set in Load, and Free Run and Start begin continuous acquisition with different stop
' settings. Timer1 then redraws the latest samples into the Graph picture every m_Interval
' milliseconds. In Start mode the device receives the volt limits and a stop delay derived from
' m_Duty, and WndProc answers window message 4098 by saving the captured samples to a CSV file.
' m_RunMode, m_StopFlag and m_EndFlag are shared by the buttons, the timer and WndProc, and every
' Aio call uses the m_Id that Init passes to AioInit.
Imports System.Text

Friend Class eTest_CheckDC_High
    Inherits System.Windows.Forms.Form

    Dim m_Id As Short                               'デバイスID
    Dim m_Interval As Integer                       '描画間隔
    Dim m_Clock As Single                           'サンプリングクロック(Hz)
    ''' <summary>
    ''' Sets how many samples each read requests and is the base for the stop delay and the
    ''' post-trigger index; the read buffers in Timer1_Tick and WndProc have upper bound 1000, i.e.
    ''' 1001 elements.
    ''' </summary>
    Dim m_TotalSamplingTimes As Integer             '総サンプリング回数
    Dim m_RunMode As Short                          '実行モード(0：フリーラン、1：検査開始)
    Dim m_Channel As Short                          '入力チャンネル
    Dim m_Range As Short                            '入力レンジ
    ''' <summary>
    ''' Set only by ButtonStop after AioStopAi succeeds and cleared by ButtonStart; while True,
    ''' WndProc skips saving and Timer1_Tick skips the post-trigger marker.
    ''' </summary>
    Dim m_StopFlag As Boolean                       '停止フラグ(True：停止、False：それ以外)
    ''' <summary>
    ''' Cleared by ButtonStart and set again in WndProc on message 4098; Timer1_Tick draws the blue
    ''' marker in Start mode only while this is True.
    ''' </summary>
    Dim m_EndFlag As Boolean                        '終了フラグ(True：終了、False：それ以外)
    Dim m_FileName As String                        '作成するファイル名

    ''' <summary>
    ''' Splits the sampling window by percent, e.g. 50 gives a stop delay of 1000*(100-50)/100 = 500
    ''' samples and a post-trigger index of 50*1000/100 = 500.
    ''' </summary>
    Dim m_Duty As Short                             'デューティー(0～100[%])
    Dim m_Volt_High As Single                       '上限値(Volt)
    Dim m_Volt_Low As Single                        '下限値(Volt)
    Dim m_AlarmEnable As Boolean                    'アラーム使用
    Dim m_AlarmBit As Short                         'アラームビット
    Dim m_AlarmEdge As Short                        'アラームエッジ

    ''' <summary>
    ''' Only sets defaults; the device is not touched until ButtonInit runs, and limits and duty can
    ''' later be changed through ButtonConfig.
    ''' </summary>
    Private Sub eTest_CheckDC_High_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        m_Channel = 0                       '入力チャンネル
        m_Clock = 100                       'サンプリングクロック[Hz]
        m_Range = 0                         '入力レンジ
        m_Interval = 100                    '描画間隔[msec]
        m_Volt_Low = -10                    'アラーム下限設定値(-10.0V)
        m_Volt_High = 10                    'アラーム上限設定値(10.0V)
        m_Duty = 50                         'アラーム設定値(50.0%)
        m_TotalSamplingTimes = 1000         '総サンプリング回数
        m_StopFlag = False                  '停止フラグ
        m_EndFlag = True                    '終了フラグ
        m_FileName = "eTest_CheckDC_HighSpeed.csv"  'ファイル名をセット

        m_AlarmEnable = True                'アラーム使用フラグ
        m_AlarmBit = 0                      'アラームビット
        m_AlarmEdge = 0                     'アラームエッジ

    End Sub

    ''' <summary>
    ''' Configures the device in a fixed order and stops at the first call returning non-zero,
    ''' reporting it through ErrorHandler, so later settings stay unapplied after a failure.
    ''' </summary>
    Private Sub ButtonInit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonInit.Click
        Dim ret As Integer

        ' m_Id is not assigned anywhere else in this class, and every later Aio call uses it.
        ret = AioInit(TextDevice.Text, m_Id)
        If ret <> 0 Then
            ErrorHandler("AioInit", ret)
            Exit Sub
        End If

        '------------------------------------------------------------------------

        ret = AioResetProcess(m_Id)
        If ret <> 0 Then
            ErrorHandler("AioResetProcess", ret)
            Exit Sub
        End If

        ret = AioResetDevice(m_Id)
        If ret <> 0 Then
            ErrorHandler("AioResetDevice", ret)
            Exit Sub
        End If

        ' Range and channel come from the Load defaults; m_Channel is also used for the channel
        ' sequence below, so both stay in step.
        ret = AioSetAiRange(m_Id, m_Channel, m_Range)
        If ret <> 0 Then
            ErrorHandler("AioSetAiRange", ret)
            Exit Sub
        End If

        'AIチャンネル数設定
        ret = AioSetAiChannels(m_Id, 1)
        If ret <> 0 Then
            ErrorHandler("AioSetAiChannels", ret)
            Exit Sub
        End If

        '------------------------------------------------------------------------

        'チャンネルシーケンスの設定   (シーケンス番号(0～)、AIチャンネル)
        ret = AioSetAiChannelSequence(m_Id, 0, m_Channel)
        If ret <> 0 Then
            ErrorHandler("AioSetAiChannelSequence", ret)
            Exit Sub
        End If

        'AI計測方式設定(連続)
        ret = AioSetAiMemoryType(m_Id, 1)
        If ret <> 0 Then
            ErrorHandler("AioSetAiMemoryType", ret)
            Exit Sub
        End If

        'サンプリングクロック
        ret = AioSetAiSamplingClock(m_Id, m_Clock)
        If ret <> 0 Then
            ErrorHandler("AioSetAiSamplingClock", ret)
            Exit Sub
        End If

        TextInf.Text = "デバイス" & TextDevice.Text & "の初期化処理が正常終了しました。" & vbCrLf

    End Sub

    ''' <summary>
    ''' Copies the current settings into the Config dialog and reads them back only on OK; the volt
    ''' limits pass through the dialog's text boxes, so they are converted between Single and text
    ''' implicitly.
    ''' </summary>
    Private Sub ButtonConfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonConfig.Click

        TextInf.Text = ""
        Dim InitDlg As Config = New Config
        InitDlg.m_Duty = m_Duty
        InitDlg.TextUpperLimit.Text = m_Volt_High
        InitDlg.TextLowerLimit.Text = m_Volt_Low
        InitDlg.m_AlarmEnable = m_AlarmEnable
        InitDlg.m_AlarmBit = m_AlarmBit
        InitDlg.m_AlarmEdge = m_AlarmEdge

        If InitDlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Duty, limits, enable and edge are stored before the alarm output call and stay
            ' changed even if it fails, while m_AlarmBit is kept only on success.
            m_Duty = InitDlg.m_Duty
            m_Volt_High = InitDlg.TextUpperLimit.Text
            m_Volt_Low = InitDlg.TextLowerLimit.Text
            m_AlarmEnable = InitDlg.m_AlarmEnable
            m_AlarmEdge = InitDlg.m_AlarmEdge
            ' "#0.000V" keeps at least one integer digit and three decimals, e.g. -10 becomes
            ' -10.000V.
            LabelHigh.Text = Format(m_Volt_High, "#0.000V")
            LabelLow.Text = Format(m_Volt_Low, "#0.000V")

            'アラーム出力
            Dim ret As Integer
            ret = AioOutputDoBit(m_Id, InitDlg.m_AlarmBit, m_AlarmEdge)
            If (ret <> 0) Then
                ErrorHandler("AioOutputDoBit", ret)
            Else
                m_AlarmBit = InitDlg.m_AlarmBit
                TextInf.Text = "リミット・アラーム設定が正常終了しました。" & vbCrLf
            End If
        Else
            TextInf.Text = "リミット・アラーム設定をキャンセルしました。" & vbCrLf
        End If

    End Sub

    ''' <summary>
    ''' Restarts acquisition with stop trigger 4 and event setting 0, then lets Timer1 plot; with
    ''' m_RunMode 0, Timer1_Tick reports limit overs in LabelStatus and WndProc saves nothing.
    ''' </summary>
    Private Sub ButtonFreeRun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonFreeRun.Click
        Dim ret As Integer

        m_RunMode = 0    'フリーラン

        ' Stopping first lets this button be pressed while a run is already active.
        ret = AioStopAi(m_Id)
        If ret <> 0 Then
            ErrorHandler("AioStopAi", ret)
            Exit Sub
        End If

        ret = AioSetAiStopTrigger(m_Id, 4)
        If ret <> 0 Then
            ErrorHandler("AioSetAiStopTrigger", ret)
            Exit Sub
        End If

        ret = AioSetAiEvent(m_Id, Me.Handle.ToInt32, 0)
        If ret <> 0 Then
            ErrorHandler("AioSetAiEvent", ret)
            Exit Sub
        End If

        ret = AioStartAi(m_Id)
        If ret <> 0 Then
            ErrorHandler("AioStartAi", ret)
            Exit Sub
        End If

        'タイマ設定
        Timer1.Interval = m_Interval
        Timer1.Enabled = True
        TextInf.Text = "フリーランを開始します" & vbCrLf
        LabelStatus.Text = "フリーランモード"

    End Sub

    ''' <summary>
    ''' Writes the alarm output, resets the flags, then configures stop trigger 5 with the volt
    ''' range and a delay before starting acquisition and the plot timer.
    ''' </summary>
    Private Sub ButtonStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonStart.Click
        Dim TempLastPos As Integer
        Dim ret As Integer

        'アラーム出力
        ret = AioOutputDoBit(m_Id, m_AlarmBit, m_AlarmEdge)
        If (ret <> 0) Then
            ErrorHandler("AioOutputDoBit", ret)
            Exit Sub
        End If

        ' Mode and flags change before the device calls, so they stay changed if a later call
        ' fails.
        m_RunMode = 1   '外部トリガモード
        m_StopFlag = False
        m_EndFlag = False
        ret = AioStopAi(m_Id)
        If ret <> 0 Then
            ErrorHandler("AioStopAi", ret)
            Exit Sub
        End If

        ret = AioSetAiStopTrigger(m_Id, 5)
        If ret <> 0 Then
            ErrorHandler("AioSetAiStopTrigger", ret)
            Exit Sub
        End If

        ' The range is passed high first, then low; both come from ButtonConfig or the Load
        ' defaults of +10 and -10 V.
        ret = AioSetAiStopOutRangeEx(m_Id, 0, m_Volt_High, m_Volt_Low, 1)
        If ret <> 0 Then
            ErrorHandler("AioSetAiStopOutRangeEx", ret)
            Exit Sub
        End If

        'ディレイ回数設定
        TempLastPos = CInt(m_TotalSamplingTimes * (100 - m_Duty) / 100)
        ret = AioSetAiStopDelayTimes(m_Id, TempLastPos)
        If ret <> 0 Then
            ErrorHandler("AioSetAiStopDelayTimes", ret)
            Exit Sub
        End If

        ret = AioSetAiEvent(m_Id, Me.Handle.ToInt32, 32)
        If ret <> 0 Then
            ErrorHandler("AioSetAiEvent", ret)
            Exit Sub
        End If

        ret = AioStartAi(m_Id)
        If ret <> 0 Then
            ErrorHandler("AioStartAi", ret)
            Exit Sub
        End If

        'タイマ設定
        Timer1.Interval = m_Interval
        Timer1.Enabled = True
        TextInf.Text = "検査を開始します" & vbCrLf
        LabelStatus.Text = "リミット範囲内"

    End Sub

    ''' <summary>
    ''' The timer stops before the device so no tick reads after the stop; if AioStopAi fails,
    ''' m_StopFlag stays False and a later message 4098 in Start mode still saves a capture.
    ''' </summary>
    Private Sub ButtonStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonStop.Click
        Dim ret As Integer

        Timer1.Enabled = False   'タイマ停止
        ret = AioStopAi(m_Id)
        If ret <> 0 Then
            ErrorHandler("AioStopAi", ret)
            Exit Sub
        End If

        m_StopFlag = True
        TextInf.Text = "動作を停止します" & vbCrLf
    End Sub

    ''' <summary>
    ''' End halts the application at once after the timer is stopped; the AioExit return value is
    ''' not checked.
    ''' </summary>
    Private Sub ButtonExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonExit.Click
        Timer1.Enabled = False   'タイマ停止
        AioExit(m_Id)
        End
    End Sub

    ''' <summary>
    ''' Reads the latest samples each tick and redraws them on a new bitmap as a red trace, scaled
    ''' so m_Volt_High is the top edge and m_Volt_Low the bottom.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim Aidata(1000) As Single
        Dim TempPos As Integer
        Dim ret As Integer
        Dim Bmp As Bitmap
        Dim G As Graphics
        Dim I As Integer
        Dim y1 As Integer
        Dim y2 As Integer
        Dim x2 As Integer
        Dim TempX As Single
        Dim TempLimitPos As Integer
        Dim Pen As Object

        'サンプリングデータの取得
        TempPos = m_TotalSamplingTimes
        ret = AioGetAiSamplingDataEx(m_Id, TempPos, Aidata)
        If ret <> 0 Then
            ErrorHandler("AioGetAiSamplingDataEX", ret)
            Exit Sub
        End If

        '描画領域作成
        Pen = New Pen(Color.Red, 1)
        Bmp = New Bitmap(Graph.Size.Width, Graph.Size.Height)
        ' The previous tick's image is released before the new one replaces it.
        If Not Graph.Image Is Nothing Then
            Graph.Image.Dispose()
        End If
        Graph.Image = Bmp
        G = Graphics.FromImage(Graph.Image)
        ' E.g. a 500-pixel width with 1000 samples gives 0.5 pixel per sample.
        TempX = CSng(Graph.Size.Width) / TempPos

        ' With height 200, limits +10/-10 V and a 5 V sample, y = 200*(10-5)/20 = 50; values past
        ' a limit are clamped to the edge row.
        y2 = CInt(Graph.Height * (m_Volt_High - Aidata(0)) / (m_Volt_High - m_Volt_Low))
        If y2 >= Graph.Height Then
            y2 = Graph.Height - 1
        End If
        If y2 < 0 Then
            y2 = 0
        End If

        ' Only every fifth sample is plotted (1, 6, 11, ... 996 for 1000 samples), each as a
        ' segment from the previous plotted point's y.
        For I = 1 To TempPos - 1 Step 5
            y1 = CInt(Graph.Height * (m_Volt_High - Aidata(I)) / (m_Volt_High - m_Volt_Low))
            ' In free run the status label is rewritten for each plotted sample, so after the loop
            ' it reflects the last one; a value below the low limit maps past the bottom row.
            If y1 >= Graph.Height Then
                y1 = Graph.Height - 1
                If m_RunMode = 0 Then
                    LabelStatus.Text = "フリーランモード(下限値オーバー)"
                End If
            ElseIf y1 < 0 Then
                y1 = 0
                If m_RunMode = 0 Then
                    LabelStatus.Text = "フリーランモード(上限値オーバー)"
                End If
            Else
                If m_RunMode = 0 Then
                    LabelStatus.Text = "フリーランモード"
                End If
            End If
            ' With TempX 0.5 and I = 6 the segment runs from x 2 to x 3.
            G.DrawLine(Pen, CInt(TempX * I) - 1, y2, CInt(TempX * I), y1)
            y2 = y1
        Next I

        ' Non-short-circuit And evaluates all three; the marker appears only after WndProc has set
        ' m_EndFlag again.
        If m_RunMode = 1 And Not m_StopFlag And m_EndFlag Then
            'ポストトリガ開始位置表示
            Pen.Dispose()
            Pen = New Pen(Color.Blue, 1)
            Pen.DashStyle = Drawing2D.DashStyle.Dash

            ' E.g. 250 px of 500 for duty 50, the same fraction WndProc writes as the post-trigger
            ' index.
            TempLimitPos = CInt(Graph.Size.Width * m_Duty / 100)
            G.DrawLine(Pen, TempLimitPos, 0, TempLimitPos, Graph.Size.Height)
        End If

        Pen.Dispose()
        G.Dispose()

    End Sub

    ''' <summary>
    ''' Me.Handle is the window handle passed to AioSetAiEvent; on message 4098 in Start mode this
    ''' reads the captured samples and overwrites the CSV file.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        Dim ret As Integer

        If m.Msg = 4098 Then
            If m_RunMode = 1 And Not m_StopFlag Then
                TextInf.Text = "リミットオーバーが発生しました" + vbCrLf
                LabelStatus.Text = "リミットオーバー"
                Dim temp_data(1000) As Single
                Dim temp_len As Integer

                'サンプリングデータの取得
                temp_len = m_TotalSamplingTimes
                ret = AioGetAiSamplingDataEx(m_Id, temp_len, temp_data)
                ' This exit and the file-open exit below return before m_EndFlag is set and before
                ' MyBase.WndProc runs for this message.
                If (ret <> 0) Then
                    ErrorHandler("AioGetAiSamplingDataEx", ret)
                    Exit Sub
                Else
                    'CSVファイル(eTest_CheckDC_HighSpeed.csv)へのデータ保存処理
                    Try
                        'ファイルOPEN
                        FileOpen(1, m_FileName, OpenMode.Output)
                    Catch exp As Exception
                        TextInf.Text = "ファイルの作成ができません"
                        Exit Sub
                    End Try

                    ' File number 1 is fixed and OpenMode.Output replaces any earlier capture; the
                    ' post-trigger index is written first, then one sample per line, e.g. 2.5
                    ' becomes 2.500.
                    Try
                        Dim temp_pos As Integer
                        Dim temp_str As String

                        'ポストトリガ開始位置表示
                        temp_pos = CInt(m_Duty * m_TotalSamplingTimes / 100)
                        temp_str = "ポストトリガ開始位置：" & temp_pos
                        PrintLine(1, temp_str)

                        'データ出力
                        For i As Integer = 0 To (temp_len - 1)
                            temp_str = Format(temp_data(i), "#0.000")
                            PrintLine(1, temp_str)
                        Next

                    Finally
                        'ファイルClose
                        FileClose(1)
                    End Try
                End If
            End If

            ' Reached for every message 4098 not ended by an early exit, even in free run or after
            ' a stop.
            m_EndFlag = True
        End If

        'フレームワークの既定の処理を呼び出す
        MyBase.WndProc(m)
    End Sub

    '****** 共通関数private宣言 ******
    Private Sub ErrorHandler(ByVal FuncName As String, ByVal RetCode As Integer)

        ' Messages are appended rather than replaced, so several errors accumulate in TextInf
        ' until a handler overwrites the text.
        Dim StrS As StringBuilder = New StringBuilder("", 256)
        AioGetErrorString(RetCode, StrS)

        TextInf.Text += "関数" + FuncName + "でエラーが発生しました。" + vbCrLf
        TextInf.Text += "エラーコード：" + CStr(RetCode) + vbCrLf
        TextInf.Text += "エラー内容：" + StrS.ToString() + vbCrLf

    End Sub
End Class
