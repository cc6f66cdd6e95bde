''' <summary>
''' Dialog for editing trigger and alarm settings, with the values kept in the Friend fields. The
''' caller sets those fields before showing the form, and Load copies them into the controls. Moving
''' the slider writes m_Duty at once. OK writes the alarm fields only after all three text boxes
''' hold numeric text.
''' </summary>
Friend Class Config

    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

    Friend m_Duty As Short
    Friend m_AlarmEnable As Boolean
    Friend m_AlarmEdge As Short
    Friend m_AlarmBit As Short

    Private Sub Config_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' トリガ設定
        TrackBarTrigger.Value = m_Duty

        ' A duty of 30 shows 30% pre-trigger and 70% post-trigger.
        LabelPreTrigger.Text = CStr(m_Duty) & "%"
        LabelPostTrigger.Text = CStr(100 - m_Duty) & "%"

        ' アラーム設定
        If m_AlarmEnable Then
            CheckEnableAlarm.Checked = True
        Else
            CheckEnableAlarm.Checked = False
        End If

        TextDoBit.Text = CStr(m_AlarmBit)

        ' Any nonzero edge selects Falling, while OK only ever stores 0 or 1.
        If m_AlarmEdge = 0 Then
            RadioRising.Checked = True
        Else
            RadioFalling.Checked = True
        End If

    End Sub

    Private Sub TrackBarTrigger_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackBarTrigger.Scroll
        ' Scrolling updates m_Duty immediately, so the slider value stays in the field even after
        ' Cancel.
        m_Duty = CShort(TrackBarTrigger.Value)
        LabelPreTrigger.Text = CStr(m_Duty) & "%"
        LabelPostTrigger.Text = CStr(100 - m_Duty) & "%"
    End Sub

    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        ' An empty or non-numeric bit or limit keeps the dialog open, as the caller converts the limits on OK.
        If Not IsNumeric(TextDoBit.Text) Or Not IsNumeric(TextUpperLimit.Text) Or Not IsNumeric(TextLowerLimit.Text) Then
            Exit Sub
        End If

        ' アラーム設定
        If CheckEnableAlarm.Checked Then
            m_AlarmEnable = True
        Else
            m_AlarmEnable = False
        End If

        If RadioRising.Checked Then
            m_AlarmEdge = 0
        Else
            m_AlarmEdge = 1
        End If

        ' IsNumeric passes text like 2.6, which CShort rounds to 3. Text outside the Short range
        ' raises OverflowException.
        m_AlarmBit = CShort(TextDoBit.Text)

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
