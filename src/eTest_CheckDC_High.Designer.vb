<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class eTest_CheckDC_High
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextDevice = New System.Windows.Forms.TextBox()
        Me.ButtonInit = New System.Windows.Forms.Button()
        Me.ButtonConfig = New System.Windows.Forms.Button()
        Me.ButtonFreeRun = New System.Windows.Forms.Button()
        Me.ButtonStart = New System.Windows.Forms.Button()
        Me.ButtonStop = New System.Windows.Forms.Button()
        Me.ButtonExit = New System.Windows.Forms.Button()
        Me.Graph = New System.Windows.Forms.PictureBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.LabelStatus = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.LabelHigh = New System.Windows.Forms.Label()
        Me.LabelLow = New System.Windows.Forms.Label()
        Me.TextInf = New System.Windows.Forms.TextBox()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        CType(Me.Graph, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(20, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(55, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "デバイス名"
        '
        'TextDevice
        '
        Me.TextDevice.Location = New System.Drawing.Point(22, 40)
        Me.TextDevice.Name = "TextDevice"
        Me.TextDevice.Size = New System.Drawing.Size(115, 19)
        Me.TextDevice.TabIndex = 1
        Me.TextDevice.Text = "AIO000"
        '
        'ButtonInit
        '
        Me.ButtonInit.Location = New System.Drawing.Point(22, 80)
        Me.ButtonInit.Name = "ButtonInit"
        Me.ButtonInit.Size = New System.Drawing.Size(115, 27)
        Me.ButtonInit.TabIndex = 2
        Me.ButtonInit.Text = "初期化"
        Me.ButtonInit.UseVisualStyleBackColor = True
        '
        'ButtonConfig
        '
        Me.ButtonConfig.Location = New System.Drawing.Point(22, 115)
        Me.ButtonConfig.Name = "ButtonConfig"
        Me.ButtonConfig.Size = New System.Drawing.Size(115, 27)
        Me.ButtonConfig.TabIndex = 3
        Me.ButtonConfig.Text = "リミット・アラーム設定"
        Me.ButtonConfig.UseVisualStyleBackColor = True
        '
        'ButtonFreeRun
        '
        Me.ButtonFreeRun.Location = New System.Drawing.Point(22, 150)
        Me.ButtonFreeRun.Name = "ButtonFreeRun"
        Me.ButtonFreeRun.Size = New System.Drawing.Size(115, 27)
        Me.ButtonFreeRun.TabIndex = 4
        Me.ButtonFreeRun.Text = "フリーラン"
        Me.ButtonFreeRun.UseVisualStyleBackColor = True
        '
        'ButtonStart
        '
        Me.ButtonStart.Location = New System.Drawing.Point(22, 185)
        Me.ButtonStart.Name = "ButtonStart"
        Me.ButtonStart.Size = New System.Drawing.Size(115, 27)
        Me.ButtonStart.TabIndex = 5
        Me.ButtonStart.Text = "検査開始"
        Me.ButtonStart.UseVisualStyleBackColor = True
        '
        'ButtonStop
        '
        Me.ButtonStop.Location = New System.Drawing.Point(22, 220)
        Me.ButtonStop.Name = "ButtonStop"
        Me.ButtonStop.Size = New System.Drawing.Size(115, 27)
        Me.ButtonStop.TabIndex = 6
        Me.ButtonStop.Text = "動作停止"
        Me.ButtonStop.UseVisualStyleBackColor = True
        '
        'ButtonExit
        '
        Me.ButtonExit.Location = New System.Drawing.Point(22, 255)
        Me.ButtonExit.Name = "ButtonExit"
        Me.ButtonExit.Size = New System.Drawing.Size(115, 27)
        Me.ButtonExit.TabIndex = 7
        Me.ButtonExit.Text = "終了"
        Me.ButtonExit.UseVisualStyleBackColor = True
        '
        'Graph
        '
        Me.Graph.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Graph.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Graph.Location = New System.Drawing.Point(170, 47)
        Me.Graph.Name = "Graph"
        Me.Graph.Size = New System.Drawing.Size(220, 220)
        Me.Graph.TabIndex = 8
        Me.Graph.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(168, 275)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 12)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "ステータス："
        '
        'LabelStatus
        '
        Me.LabelStatus.AutoSize = True
        Me.LabelStatus.Location = New System.Drawing.Point(240, 275)
        Me.LabelStatus.Name = "LabelStatus"
        Me.LabelStatus.Size = New System.Drawing.Size(70, 12)
        Me.LabelStatus.TabIndex = 10
        Me.LabelStatus.Text = "リミット範囲内"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(400, 40)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(41, 12)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "上限値"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(400, 235)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(41, 12)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "下限値"
        '
        'LabelHigh
        '
        Me.LabelHigh.AutoSize = True
        Me.LabelHigh.Location = New System.Drawing.Point(400, 58)
        Me.LabelHigh.Name = "LabelHigh"
        Me.LabelHigh.Size = New System.Drawing.Size(33, 12)
        Me.LabelHigh.TabIndex = 13
        Me.LabelHigh.Text = "10.0V"
        '
        'LabelLow
        '
        Me.LabelLow.AutoSize = True
        Me.LabelLow.Location = New System.Drawing.Point(400, 255)
        Me.LabelLow.Name = "LabelLow"
        Me.LabelLow.Size = New System.Drawing.Size(39, 12)
        Me.LabelLow.TabIndex = 14
        Me.LabelLow.Text = "-10.0V"
        '
        'TextInf
        '
        Me.TextInf.Location = New System.Drawing.Point(22, 303)
        Me.TextInf.Multiline = True
        Me.TextInf.Name = "TextInf"
        Me.TextInf.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextInf.Size = New System.Drawing.Size(470, 120)
        Me.TextInf.TabIndex = 15
        '
        'eTest_CheckDC_High
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(512, 436)
        Me.Controls.Add(Me.TextInf)
        Me.Controls.Add(Me.LabelLow)
        Me.Controls.Add(Me.LabelHigh)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.LabelStatus)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Graph)
        Me.Controls.Add(Me.ButtonExit)
        Me.Controls.Add(Me.ButtonStop)
        Me.Controls.Add(Me.ButtonStart)
        Me.Controls.Add(Me.ButtonFreeRun)
        Me.Controls.Add(Me.ButtonConfig)
        Me.Controls.Add(Me.ButtonInit)
        Me.Controls.Add(Me.TextDevice)
        Me.Controls.Add(Me.Label1)
        Me.MaximizeBox = False
        Me.Name = "eTest_CheckDC_High"
        Me.Text = "DC電圧の異常検出(高速版)"
        CType(Me.Graph, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextDevice As System.Windows.Forms.TextBox
    Friend WithEvents ButtonInit As System.Windows.Forms.Button
    Friend WithEvents ButtonConfig As System.Windows.Forms.Button
    Friend WithEvents ButtonFreeRun As System.Windows.Forms.Button
    Friend WithEvents ButtonStart As System.Windows.Forms.Button
    Friend WithEvents ButtonStop As System.Windows.Forms.Button
    Friend WithEvents ButtonExit As System.Windows.Forms.Button
    Friend WithEvents Graph As System.Windows.Forms.PictureBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents LabelStatus As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents LabelHigh As System.Windows.Forms.Label
    Friend WithEvents LabelLow As System.Windows.Forms.Label
    Friend WithEvents TextInf As System.Windows.Forms.TextBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer

End Class
