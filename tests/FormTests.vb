Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms
Imports Xunit

' Drives the real main form as the program runs it, with the board's stand-in (stubs/AioBoard.vb)
' sampling AIO000.txt at 100 Hz in a working folder of each test's own.
Public Class FormTests
    Implements IDisposable

    ''' <summary>
    ''' Kept so Dispose can put back the process-wide current directory that the constructor
    ''' changes.
    ''' </summary>
    Private ReadOnly OldFolder As String = Environment.CurrentDirectory
    Private ReadOnly Form As eTest_CheckDC_High
    Private Const CsvName As String = "eTest_CheckDC_HighSpeed.csv"

    Public Sub New()
        ' A fresh random folder per test, so one test's AIO000.txt and CSV are never seen by
        ' another; the stub reads <device>.txt and the CSV is looked for relative to the current
        ' directory.
        Dim Folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(Folder)
        Environment.CurrentDirectory = Folder
        ' The form is built only after the folder switch, so relative paths it uses resolve inside
        ' the test's folder.
        Form = New eTest_CheckDC_High
        Form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Halts any free run or inspection the test left going, which disables Timer1, before the
        ' form and its controls are released.
        Form.ButtonStop.PerformClick()
        Form.Dispose()
        Environment.CurrentDirectory = OldFolder
    End Sub

    Private Sub WriteInput(ByVal ParamArray Volts() As String)
        ' One voltage per line; the stub replays the lines in a loop, so a single line gives a
        ' constant input.
        File.WriteAllLines("AIO000.txt", Volts)
    End Sub

    ' Runs the form's messages until Done holds or Seconds have passed.
    Private Sub WaitFor(ByVal Done As Func(Of Boolean), ByVal Seconds As Double)
        Dim Watch As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew()
        ' Done is checked before the first pump, so a condition that already holds returns at
        ' once; running out of time does not fail, and the caller's assertions decide.
        Do Until Done() OrElse Watch.Elapsed.TotalSeconds > Seconds
            ' Pumping lets Timer1 ticks and the stub's BeginInvoke'd stop message run on this test
            ' thread.
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    ' Presses リミット・アラーム設定 and hands the dialog, once shown, to Answer, which closes it.
    Private Sub Configure(ByVal Answer As Action(Of Config))
        ' The timer ticks through this thread's message loop, so it can reach the dialog while
        ' PerformClick is still inside the button's handler.
        Using Poll As New Timer With {.Interval = 50}
            AddHandler Poll.Tick, Sub()
                                      Dim Dlg As Config = Application.OpenForms.OfType(Of Config)().FirstOrDefault()
                                      If Dlg IsNot Nothing AndAlso Dlg.Visible Then
                                          ' Stopped before Answer, so a later tick cannot answer
                                          ' again while the dialog stays open after an OK that was
                                          ' refused.
                                          Poll.Stop()
                                          Answer(Dlg)
                                      End If
                                  End Sub
            Poll.Start()
            Form.ButtonConfig.PerformClick()
        End Using
    End Sub

    ''' <summary>
    ''' Scans columns FromX to ToX inclusive for an exact ARGB match; with no image drawn yet the
    ''' answer is False.
    ''' </summary>
    Private Function HasPixel(ByVal Wanted As Color, ByVal FromX As Integer, ByVal ToX As Integer) As Boolean
        Dim Bmp As Bitmap = CType(Form.Graph.Image, Bitmap)
        If Bmp Is Nothing Then Return False
        For X As Integer = FromX To ToX
            For Y As Integer = 0 To Bmp.Height - 1
                If Bmp.GetPixel(X, Y).ToArgb() = Wanted.ToArgb() Then Return True
            Next
        Next
        Return False
    End Function

    <Fact>
    Public Sub StartsWithItsDefaults()
        Dim Shown As String = ""
        Configure(Sub(Dlg)
                      ' Booleans join as True or False, so the expected text reads 50 10 -10 True
                      ' 0 True.
                      Shown = String.Join(" ", Dlg.TrackBarTrigger.Value, Dlg.TextUpperLimit.Text, Dlg.TextLowerLimit.Text,
                                          Dlg.CheckEnableAlarm.Checked, Dlg.TextDoBit.Text, Dlg.RadioRising.Checked)
                      Dlg.ButtonCancel.PerformClick()
                  End Sub)

        Assert.Equal("DC電圧の異常検出(高速版)", Form.Text)
        Assert.Equal("AIO000", Form.TextDevice.Text)
        Assert.Equal("50 10 -10 True 0 True", Shown)
        Assert.Equal("リミット・アラーム設定をキャンセルしました。" & vbCrLf, Form.TextInf.Text)
    End Sub

    <Fact>
    Public Sub InitOpensTheBoardAndShowsErrorsWithoutIt()
        ' No ButtonInit yet, so the stub holds no board for the form's ID and the form's AioStopAi
        ' fails with the bad-ID code, leaving Timer1 off.
        WriteInput("0")
        Form.ButtonFreeRun.PerformClick()
        Assert.StartsWith("関数AioStopAiでエラーが発生しました。" & vbCrLf & "エラーコード：", Form.TextInf.Text)
        Assert.False(Form.Timer1.Enabled)

        ' No AIO001.txt exists in the test folder, so the stub's AioInit returns its missing-input
        ' code.
        Form.TextDevice.Text = "AIO001"
        Form.ButtonInit.PerformClick()
        Assert.Contains("関数AioInitでエラーが発生しました。" & vbCrLf & "エラーコード：", Form.TextInf.Text)
        ' The error text comes from AioGetErrorString and must be non-empty.
        Assert.Matches("エラー内容：\S+", Form.TextInf.Text)

        Form.TextDevice.Text = "AIO000"
        Form.ButtonInit.PerformClick()
        Assert.Equal("デバイスAIO000の初期化処理が正常終了しました。" & vbCrLf, Form.TextInf.Text)
    End Sub

    <Fact>
    Public Sub ConfigSetsTheLimitsAndAFailedBitWriteKeepsTheOldBit()
        WriteInput("0")
        Form.ButtonInit.PerformClick()
        Configure(Sub(Dlg)
                      Dlg.TextUpperLimit.Text = "8"
                      Dlg.TextLowerLimit.Text = "-7.5"
                      Dlg.ButtonOK.PerformClick()
                  End Sub)
        ' Limits are shown with three decimals and a V, so 8 gives 8.000V.
        Assert.Equal("8.000V", Form.LabelHigh.Text)
        Assert.Equal("-7.500V", Form.LabelLow.Text)
        Assert.Equal("リミット・アラーム設定が正常終了しました。" & vbCrLf, Form.TextInf.Text)

        ' An empty bit or a non-numeric limit keeps the dialog open instead of throwing.
        Dim StaysOpen As Boolean
        Configure(Sub(Dlg)
                      Try
                          Dlg.TextDoBit.Text = ""
                          Dlg.ButtonOK.PerformClick()
                          Dlg.TextDoBit.Text = "0"
                          Dlg.TextUpperLimit.Text = "x"
                          Dlg.ButtonOK.PerformClick()
                          StaysOpen = Dlg.DialogResult = DialogResult.None
                      Finally
                          Dlg.ButtonCancel.PerformClick()
                      End Try
                  End Sub)
        Assert.True(StaysOpen)

        Configure(Sub(Dlg)
                      ' Bit 9 is at or above the stub's 4 output bits, so AioOutputDoBit fails
                      ' with its bit-range code.
                      Dlg.TextDoBit.Text = "9"
                      Dlg.ButtonOK.PerformClick()
                  End Sub)
        Assert.StartsWith("関数AioOutputDoBitでエラーが発生しました。", Form.TextInf.Text)
        Assert.DoesNotContain("正常終了", Form.TextInf.Text)

        Dim Bit As String = ""
        Configure(Sub(Dlg)
                      Bit = Dlg.TextDoBit.Text
                      Dlg.ButtonCancel.PerformClick()
                  End Sub)
        ' After the failed write the dialog offers bit 0 again.
        Assert.Equal("0", Bit)
    End Sub

    <Fact>
    Public Sub FreeRunDrawsAndTellsWhichLimitIsPassed()
        ' 12 V lies above the default upper limit of 10 V.
        WriteInput("12")
        Form.ButtonInit.PerformClick()
        Form.ButtonFreeRun.PerformClick()
        Assert.Equal("フリーランを開始します" & vbCrLf, Form.TextInf.Text)
        WaitFor(Function() Form.LabelStatus.Text = "フリーランモード(上限値オーバー)", 3)
        Assert.Equal("フリーランモード(上限値オーバー)", Form.LabelStatus.Text)
        Assert.True(HasPixel(Color.Red, 0, Form.Graph.Width - 1))
        ' Each tick releases the image that the new one replaces.
        Dim Drawn As Image = Form.Graph.Image
        WaitFor(Function() Form.Graph.Image IsNot Drawn, 1)
        ' A disposed GDI+ image throws ArgumentException on Width, which is how the release is
        ' seen.
        Assert.Throws(Of ArgumentException)(Function() Drawn.Width)

        ' The stub reads the input file only in AioInit, so Init is pressed again to pick up -12.
        WriteInput("-12")
        Form.ButtonInit.PerformClick()
        Form.ButtonFreeRun.PerformClick()
        WaitFor(Function() Form.LabelStatus.Text = "フリーランモード(下限値オーバー)", 3)
        Assert.Equal("フリーランモード(下限値オーバー)", Form.LabelStatus.Text)
    End Sub

    <Fact>
    Public Sub InspectionSavesTheSamplesAroundTheLimitOver()
        ' At 100 Hz the first 12 V sample arrives 5 s in, and with 1000 lines the input wraps back
        ' to zeros only after sample 1000.
        WriteInput(Enumerable.Repeat("0", 500).Concat(Enumerable.Repeat("12", 500)).ToArray())
        Form.ButtonInit.PerformClick()
        Form.ButtonStart.PerformClick()
        Assert.Equal("リミット範囲内", Form.LabelStatus.Text)
        ' 20 s covers the 5 s before the crossing, the post-trigger samples and slack.
        WaitFor(Function() File.Exists(CsvName), 20)
        WaitFor(Function() HasPixel(Color.Blue, Form.Graph.Width \ 2, Form.Graph.Width \ 2), 2)

        Assert.Equal("リミットオーバー", Form.LabelStatus.Text)
        Assert.Equal("リミットオーバーが発生しました" & vbCrLf, Form.TextInf.Text)
        Dim Lines() As String = File.ReadAllLines(CsvName)
        Assert.Equal("ポストトリガ開始位置：500", Lines(0))
        ' 1001 is the header plus 1000 samples.
        Assert.Equal(1001, Lines.Length)
        Assert.All(Lines.Skip(1).Take(500), Sub(Line) Assert.Equal("0.000", Line))
        Assert.Equal("12.000", Lines(501))
        Assert.True(HasPixel(Color.Blue, Form.Graph.Width \ 2, Form.Graph.Width \ 2))
    End Sub

    <Fact>
    Public Sub StoppedInspectionSavesNoCsv()
        WriteInput("12")
        Form.ButtonInit.PerformClick()
        Form.ButtonStart.PerformClick()
        ' A Done that never holds makes this a plain half-second pump.
        WaitFor(Function() False, 0.5)
        Form.ButtonStop.PerformClick()
        Assert.Equal("動作を停止します" & vbCrLf, Form.TextInf.Text)
        Assert.False(Form.Timer1.Enabled)

        ' Unstopped, the board would stop 500 samples (5 s) after the first one and the CSV follow.
        WaitFor(Function() File.Exists(CsvName), 6)
        ' The 6 s wait is longer than the stop delay, so a CSV would have appeared by now.
        Assert.False(File.Exists(CsvName))
    End Sub

End Class
