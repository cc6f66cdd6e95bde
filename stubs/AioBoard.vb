' Stand-in for the analog input board and its Windows driver DLL, neither of which can be had
' here. It gives the Aio… calls that eTest_CheckDC_High makes, written from those callers alone.
' - The board's analog input is the text file <device name>.txt in the working folder, one
'   voltage a line, which the board samples line by line, in a loop, at the sampling clock (Hz).
' - Its ring memory holds the newest 65536 samples; its digital output has 4 bits (0 to 3).
' - Each call returns 0 on success, else one of the codes below, whose text AioGetErrorString gives.
Imports System.Text
Imports System.Threading
Imports System.Windows.Forms

Module AioBoard

    Const ERR_NO_INPUT As Integer = 1       '入力ファイルがない、または電圧でない行がある
    Const ERR_BAD_ID As Integer = 2         'AioInitで取得していないデバイスID
    Const ERR_BAD_CLOCK As Integer = 3      'サンプリングクロックが0以下
    Const ERR_BAD_BIT As Integer = 4        'デジタル出力ビットが範囲外
    Const ERR_BAD_VALUE As Integer = 5      'デジタル出力値が0、1以外
    Const ERR_BAD_CODE As Integer = 6       '不明なエラーコード
    ReadOnly ErrorTexts() As String = {"正常終了", "入力ファイル(デバイス名.txt)がないか、電圧でない行があります",
        "AioInitで取得していないデバイスIDです", "サンプリングクロックが0以下です",
        "デジタル出力ビットが範囲(0～3)外です", "デジタル出力値が0、1以外です", "不明なエラーコードです"}

    Const RING_SIZE As Integer = 65536      'リングメモリのサンプル数
    Const DO_BITS As Integer = 4            'デジタル出力ビット数
    Const STOP_OUT_RANGE As Short = 5       '停止条件：入力が範囲外
    Const EVENT_STOP As Integer = 32        'イベント：停止条件による停止
    Const MSG_STOP As Integer = 4098        'そのイベントでウィンドウに送るメッセージ

    Private Class Board
        Public Input() As Single            '入力ファイルの電圧
        Public Range, Channels, Sequence, MemoryType, StopTrigger As Short
        Public Clock As Single              'サンプリングクロック(Hz)
        Public Level1, Level2 As Single     '停止条件の範囲
        Public Times, DelayTimes As Integer
        Public Window As Control            'イベントを送るウィンドウ
        Public EventMask As Integer
        Public Output As Integer            'デジタル出力
        Public Samples As New Queue(Of Single)
        Public Sampler As Thread            'サンプリング中のスレッド(停止中はNothing)
    End Class

    Private ReadOnly Boards As New Dictionary(Of Short, Board)
    Private LastId As Short

    Private Function Find(ByVal Id As Short) As Board
        If Boards.ContainsKey(Id) Then Return Boards(Id)
        Return Nothing
    End Function

    ' Applies one setting to the board behind Id, while its sampler waits.
    Private Function Change(ByVal Id As Short, ByVal Apply As Action(Of Board)) As Integer
        Dim b As Board = Find(Id)
        If b Is Nothing Then Return ERR_BAD_ID
        SyncLock b
            Apply(b)
        End SyncLock
        Return 0
    End Function

    Function AioInit(ByVal DeviceName As String, ByRef Id As Short) As Integer
        Dim Path As String = DeviceName & ".txt"
        Dim Input As New List(Of Single)
        Dim Volt As Single

        If Not IO.File.Exists(Path) Then Return ERR_NO_INPUT
        For Each Line As String In IO.File.ReadAllLines(Path)
            If Not Single.TryParse(Line, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, Volt) Then Return ERR_NO_INPUT
            Input.Add(Volt)
        Next
        If Input.Count = 0 Then Return ERR_NO_INPUT

        LastId += 1S
        Boards.Add(LastId, New Board With {.Input = Input.ToArray()})
        Id = LastId
        Return 0
    End Function

    Function AioExit(ByVal Id As Short) As Integer
        Dim ret As Integer = AioStopAi(Id)
        Boards.Remove(Id)
        Return ret
    End Function

    ' Stops sampling and drops the settings and samples.
    Function AioResetProcess(ByVal Id As Short) As Integer
        Dim ret As Integer = AioStopAi(Id)
        If ret = 0 Then Boards(Id) = New Board With {.Input = Boards(Id).Input}
        Return ret
    End Function

    Function AioResetDevice(ByVal Id As Short) As Integer
        Return AioResetProcess(Id)
    End Function

    Function AioSetAiRange(ByVal Id As Short, ByVal Channel As Short, ByVal Range As Short) As Integer
        Return Change(Id, Sub(b) b.Range = Range)
    End Function

    Function AioSetAiChannels(ByVal Id As Short, ByVal Channels As Short) As Integer
        Return Change(Id, Sub(b) b.Channels = Channels)
    End Function

    Function AioSetAiChannelSequence(ByVal Id As Short, ByVal Sequence As Short, ByVal Channel As Short) As Integer
        Return Change(Id, Sub(b) b.Sequence = Channel)
    End Function

    Function AioSetAiMemoryType(ByVal Id As Short, ByVal MemoryType As Short) As Integer
        Return Change(Id, Sub(b) b.MemoryType = MemoryType)
    End Function

    Function AioSetAiSamplingClock(ByVal Id As Short, ByVal Clock As Single) As Integer
        If Clock <= 0 Then Return ERR_BAD_CLOCK
        Return Change(Id, Sub(b) b.Clock = Clock)
    End Function

    ' 4: sampling runs until AioStopAi. 5: it stops once the input has left the range of
    ' AioSetAiStopOutRangeEx and AioSetAiStopDelayTimes samples have been taken from then on.
    Function AioSetAiStopTrigger(ByVal Id As Short, ByVal StopTrigger As Short) As Integer
        Return Change(Id, Sub(b) b.StopTrigger = StopTrigger)
    End Function

    Function AioSetAiStopOutRangeEx(ByVal Id As Short, ByVal Channel As Short, ByVal Level1 As Single, ByVal Level2 As Single, ByVal Times As Integer) As Integer
        Return Change(Id, Sub(b)
                              b.Level1 = Level1
                              b.Level2 = Level2
                              b.Times = Times
                          End Sub)
    End Function

    Function AioSetAiStopDelayTimes(ByVal Id As Short, ByVal DelayTimes As Integer) As Integer
        Return Change(Id, Sub(b) b.DelayTimes = DelayTimes)
    End Function

    ' With EVENT_STOP in the mask, the window behind hWnd gets MSG_STOP when a stop condition ends sampling.
    Function AioSetAiEvent(ByVal Id As Short, ByVal hWnd As Integer, ByVal EventMask As Integer) As Integer
        Return Change(Id, Sub(b)
                              b.Window = Control.FromHandle(New IntPtr(hWnd))
                              b.EventMask = EventMask
                          End Sub)
    End Function

    ' Clears the samples and samples in the background from the input's first line on.
    Function AioStartAi(ByVal Id As Short) As Integer
        Dim b As Board = Find(Id)
        If b Is Nothing Then Return ERR_BAD_ID
        If b.Clock <= 0 Then Return ERR_BAD_CLOCK
        SyncLock b
            b.Samples.Clear()
            b.Sampler = New Thread(Sub() Sample(b))
            b.Sampler.IsBackground = True
            b.Sampler.Start()
        End SyncLock
        Return 0
    End Function

    Function AioStopAi(ByVal Id As Short) As Integer
        Return Change(Id, Sub(b) b.Sampler = Nothing)
    End Function

    ' Gives the newest Count samples held (fewer if fewer are held), oldest first, in volts.
    Function AioGetAiSamplingDataEx(ByVal Id As Short, ByRef Count As Integer, ByRef Data() As Single) As Integer
        Dim b As Board = Find(Id)
        If b Is Nothing Then Return ERR_BAD_ID
        SyncLock b
            Dim Held() As Single = b.Samples.ToArray()
            Count = Math.Min(Count, Held.Length)
            Array.Copy(Held, Held.Length - Count, Data, 0, Count)
        End SyncLock
        Return 0
    End Function

    Function AioOutputDoBit(ByVal Id As Short, ByVal Bit As Short, ByVal Value As Short) As Integer
        If Bit < 0 Or Bit >= DO_BITS Then Return ERR_BAD_BIT
        If Value <> 0 And Value <> 1 Then Return ERR_BAD_VALUE
        Return Change(Id, Sub(b) b.Output = (b.Output And Not (1 << Bit)) Or (Value << Bit))
    End Function

    Function AioGetErrorString(ByVal Code As Integer, ByVal Text As StringBuilder) As Integer
        If Code < 0 Or Code >= ErrorTexts.Length Then Return ERR_BAD_CODE
        Text.Append(ErrorTexts(Code))
        Return 0
    End Function

    ' The sampler thread: takes the samples that the clock has come to since the start, until
    ' AioStopAi, a reset, a new start or the stop condition replaces it as the board's sampler.
    Private Sub Sample(ByVal b As Board)
        Dim Watch As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew()
        Dim Taken As Long = 0
        Dim Outside As Integer = 0          '範囲外が続いたサンプル数
        Dim Left As Integer = -1            '停止条件成立後、停止までのサンプル数(成立前は-1)
        Dim Running As Boolean = True

        Do While Running
            Thread.Sleep(5)
            SyncLock b
                Do While b.Sampler Is Thread.CurrentThread AndAlso Taken < Watch.Elapsed.TotalSeconds * b.Clock
                    Dim Volt As Single = b.Input(CInt(Taken Mod b.Input.Length))
                    Taken += 1
                    b.Samples.Enqueue(Volt)
                    If b.Samples.Count > RING_SIZE Then b.Samples.Dequeue()

                    If b.StopTrigger = STOP_OUT_RANGE And Left < 0 Then
                        If Volt > Math.Max(b.Level1, b.Level2) Or Volt < Math.Min(b.Level1, b.Level2) Then Outside += 1 Else Outside = 0
                        If Outside >= b.Times Then Left = b.DelayTimes
                    End If
                    ' The sample that meets the condition is the first of the delay's samples.
                    If Left >= 0 Then
                        Left -= 1
                        If Left <= 0 Then
                            b.Sampler = Nothing
                            Dim Window As Control = b.Window
                            ' Under Mono there is no Win32 PostMessage: the message goes to the
                            ' window's own WndProc on its UI thread.
                            If (b.EventMask And EVENT_STOP) <> 0 Then Window.BeginInvoke(New MethodInvoker(
                                Sub() Window.WindowTarget.OnMessage(Message.Create(Window.Handle, MSG_STOP, IntPtr.Zero, IntPtr.Zero))))
                        End If
                    End If
                Loop
                Running = b.Sampler Is Thread.CurrentThread
            End SyncLock
        Loop
    End Sub

End Module
