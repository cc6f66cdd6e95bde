<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class Config
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.LabelPostTrigger = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.LabelPreTrigger = New System.Windows.Forms.Label
        Me.TrackBarTrigger = New System.Windows.Forms.TrackBar
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.TextLowerLimit = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.TextUpperLimit = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.RadioFalling = New System.Windows.Forms.RadioButton
        Me.RadioRising = New System.Windows.Forms.RadioButton
        Me.TextDoBit = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.CheckEnableAlarm = New System.Windows.Forms.CheckBox
        Me.ButtonOK = New System.Windows.Forms.Button
        Me.ButtonCancel = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        CType(Me.TrackBarTrigger, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.LabelPostTrigger)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.LabelPreTrigger)
        Me.GroupBox1.Controls.Add(Me.TrackBarTrigger)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(20, 25)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(400, 60)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "トリガ設定"
        '
        'LabelPostTrigger
        '
        Me.LabelPostTrigger.AutoSize = True
        Me.LabelPostTrigger.Location = New System.Drawing.Point(360, 26)
        Me.LabelPostTrigger.Name = "LabelPostTrigger"
        Me.LabelPostTrigger.Size = New System.Drawing.Size(29, 12)
        Me.LabelPostTrigger.TabIndex = 4
        Me.LabelPostTrigger.Text = "100%"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(290, 26)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(57, 12)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "ポストトリガ"
        '
        'LabelPreTrigger
        '
        Me.LabelPreTrigger.AutoSize = True
        Me.LabelPreTrigger.Location = New System.Drawing.Point(75, 26)
        Me.LabelPreTrigger.Name = "LabelPreTrigger"
        Me.LabelPreTrigger.Size = New System.Drawing.Size(29, 12)
        Me.LabelPreTrigger.TabIndex = 2
        Me.LabelPreTrigger.Text = "100%"
        '
        'TrackBarTrigger
        '
        Me.TrackBarTrigger.Location = New System.Drawing.Point(120, 11)
        Me.TrackBarTrigger.Maximum = 100
        Me.TrackBarTrigger.Name = "TrackBarTrigger"
        Me.TrackBarTrigger.Size = New System.Drawing.Size(160, 45)
        Me.TrackBarTrigger.TabIndex = 1
        Me.TrackBarTrigger.TickFrequency = 10
        Me.TrackBarTrigger.TickStyle = System.Windows.Forms.TickStyle.Both
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(20, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(46, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "プリトリガ"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.TextLowerLimit)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.TextUpperLimit)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Location = New System.Drawing.Point(20, 95)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(400, 70)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "リミット設定"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(372, 35)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(13, 12)
        Me.Label8.TabIndex = 5
        Me.Label8.Text = "V"
        '
        'TextLowerLimit
        '
        Me.TextLowerLimit.Location = New System.Drawing.Point(266, 32)
        Me.TextLowerLimit.Name = "TextLowerLimit"
        Me.TextLowerLimit.Size = New System.Drawing.Size(100, 19)
        Me.TextLowerLimit.TabIndex = 4
        Me.TextLowerLimit.Text = "-10"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(211, 35)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(41, 12)
        Me.Label7.TabIndex = 3
        Me.Label7.Text = "下限値"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(181, 35)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(13, 12)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "V"
        '
        'TextUpperLimit
        '
        Me.TextUpperLimit.Location = New System.Drawing.Point(75, 32)
        Me.TextUpperLimit.Name = "TextUpperLimit"
        Me.TextUpperLimit.Size = New System.Drawing.Size(100, 19)
        Me.TextUpperLimit.TabIndex = 1
        Me.TextUpperLimit.Text = "10"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(20, 35)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(41, 12)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "上限値"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.RadioFalling)
        Me.GroupBox3.Controls.Add(Me.RadioRising)
        Me.GroupBox3.Controls.Add(Me.TextDoBit)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.CheckEnableAlarm)
        Me.GroupBox3.Location = New System.Drawing.Point(20, 175)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(400, 145)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "アラーム設定"
        '
        'RadioFalling
        '
        Me.RadioFalling.AutoSize = True
        Me.RadioFalling.Location = New System.Drawing.Point(213, 105)
        Me.RadioFalling.Name = "RadioFalling"
        Me.RadioFalling.Size = New System.Drawing.Size(74, 16)
        Me.RadioFalling.TabIndex = 5
        Me.RadioFalling.TabStop = True
        Me.RadioFalling.Text = "立ち下がり"
        Me.RadioFalling.UseVisualStyleBackColor = True
        '
        'RadioRising
        '
        Me.RadioRising.AutoSize = True
        Me.RadioRising.Location = New System.Drawing.Point(120, 105)
        Me.RadioRising.Name = "RadioRising"
        Me.RadioRising.Size = New System.Drawing.Size(74, 16)
        Me.RadioRising.TabIndex = 4
        Me.RadioRising.TabStop = True
        Me.RadioRising.Text = "立ち上がり"
        Me.RadioRising.UseVisualStyleBackColor = True
        '
        'TextDoBit
        '
        Me.TextDoBit.Location = New System.Drawing.Point(121, 70)
        Me.TextDoBit.Name = "TextDoBit"
        Me.TextDoBit.Size = New System.Drawing.Size(54, 19)
        Me.TextDoBit.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(25, 107)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(31, 12)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "エッジ"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(25, 73)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(90, 12)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "デジタル出力ビット"
        '
        'CheckEnableAlarm
        '
        Me.CheckEnableAlarm.AutoSize = True
        Me.CheckEnableAlarm.Location = New System.Drawing.Point(27, 36)
        Me.CheckEnableAlarm.Name = "CheckEnableAlarm"
        Me.CheckEnableAlarm.Size = New System.Drawing.Size(113, 16)
        Me.CheckEnableAlarm.TabIndex = 0
        Me.CheckEnableAlarm.Text = "アラーム出力を行う"
        Me.CheckEnableAlarm.UseVisualStyleBackColor = True
        '
        'ButtonOK
        '
        Me.ButtonOK.Location = New System.Drawing.Point(254, 342)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(75, 23)
        Me.ButtonOK.TabIndex = 3
        Me.ButtonOK.Text = "OK"
        Me.ButtonOK.UseVisualStyleBackColor = True
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Location = New System.Drawing.Point(345, 342)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(75, 23)
        Me.ButtonCancel.TabIndex = 4
        Me.ButtonCancel.Text = "キャンセル"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'Config
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(442, 386)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonOK)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Config"
        Me.Text = "リミット・アラーム設定"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.TrackBarTrigger, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TrackBarTrigger As System.Windows.Forms.TrackBar
    Friend WithEvents LabelPostTrigger As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents LabelPreTrigger As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TextLowerLimit As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TextUpperLimit As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents RadioFalling As System.Windows.Forms.RadioButton
    Friend WithEvents RadioRising As System.Windows.Forms.RadioButton
    Friend WithEvents TextDoBit As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CheckEnableAlarm As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
End Class
