' Provides a channel settings panel that keeps an API_CHAN_CONFIG_STRUCT_T in step with radio
' buttons, text boxes and sliders for current, pulse width and delay. Each numeric setting has a
' slider whose top end comes from a descending scale table chosen in a DomainUpDown, and SetRange
' rebuilds the slider limits whenever that choice changes. Typing in a value box updates Settings
' on TextChanged; KeyUp also moves to larger scales until the value fits and then syncs the
' slider. Callers push values in with SetSettings or UpdateControls and read them back with
' GetSettings. Listeners learn of edits through evSettingsChanged, which fires on radio changes,
' scale changes, slider mouse-up and lost focus.
Imports PulsarAPI

Public Class ChannelConfig

    ''' <summary>
    ''' Holds the selected list positions of the three scale selectors, not the scale values
    ''' themselves.
    ''' </summary>
    Public Structure SCALE_VALUES
        Dim current As Integer
        Dim pw As Integer
        Dim delay As Integer
    End Structure

    ''' <summary>
    ''' Each scale table is in descending order, so index 0 is the largest range; that entry is the
    ''' clamp ceiling for typed values, and SelectScale relies on the order.
    ''' </summary>
    Private CurrentScales() As Int16 = {50, 25, 10, 5, 2, 1}
    Private PWScales() As Integer = {100000, 50000, 25000, 10000, 5000, 2500, 1000, 500, 250, 100, 50}
    Private DelayScales() As Int16 = {1000, 500, 250, 100, 50}
    ''' <summary>
    ''' The single settings record this panel edits; every handler writes into it and GetSettings
    ''' hands out the whole record.
    ''' </summary>
    Private Settings As API_CHAN_CONFIG_STRUCT_T

    Public Event evSettingsChanged(ByVal channel As ChannelConfig)
    ''' <summary>
    ''' Raised only by the test-trigger button, carrying trigger number 1 or 2.
    ''' </summary>
    Public Event evTrigger(ByRef p_channel As ChannelConfig, ByVal trigger As Byte)


    ''' <summary>
    ''' Maps the checked trigger button to 1, 2 or 0; if none is checked the stored trigger stays
    ''' unchanged, but listeners are still notified.
    ''' </summary>
    Private Sub Trigger_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Trigger1.CheckedChanged, Trigger2.CheckedChanged, TriggerNone.CheckedChanged
        If Trigger1.Checked = True Then
            Settings.trigger = 1
        ElseIf Trigger2.Checked = True Then
            Settings.trigger = 2
        ElseIf TriggerNone.Checked = True Then
            Settings.trigger = 0
        End If

        RaiseEvent evSettingsChanged(Me)
    End Sub

    Private Sub TriggerEdge_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles EdgeRising.CheckedChanged, EdgeFalling.CheckedChanged
        If EdgeRising.Checked = True Then
            Settings.rising = 1
        Else
            Settings.rising = 0
        End If

        RaiseEvent evSettingsChanged(Me)
    End Sub

    ''' <summary>
    ''' Sets the mode, then enables the repeat count and off-time boxes only in repeat mode,
    ''' refilling them from Settings so they show the stored values.
    ''' </summary>
    Private Sub Mode_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModeRepeat.CheckedChanged, ModePulsed.CheckedChanged, ModeTimingBypass.CheckedChanged, ModeTest.CheckedChanged, ModeSetup.CheckedChanged
        If ModePulsed.Checked = True Then
            Settings.mode = enmPULSAR_MODE.MODE_PULSED
        ElseIf ModeTimingBypass.Checked = True Then
            Settings.mode = enmPULSAR_MODE.MODE_TIMING_BYPASS
        ElseIf ModeTest.Checked = True Then
            Settings.mode = enmPULSAR_MODE.MODE_TEST
        ElseIf ModeRepeat.Checked = True Then
            Settings.mode = enmPULSAR_MODE.MODE_REPEAT
        ElseIf ModeSetup.Checked = True Then
            Settings.mode = PULSAR_MODE_STRUCT_T.SETUP_MODE
        End If

        If ModeRepeat.Checked = True Then
            ' 65535 is the highest that a 16 bit number can get.  Subtract 65536 from it to end up on the negative side.
            ' This is done because TI thinks negative numbers are easier to read.
            If Settings.repeat_cnt < 0 Then
                ' For example a stored repeat_cnt of -1 is shown as 65535.
                RepeatCount.Text = Settings.repeat_cnt + 65536
            Else
                RepeatCount.Text = Settings.repeat_cnt
            End If
            RepeatOff.Text = Settings.offtime
            RepeatCount.Enabled = True
            RepeatOff.Enabled = True
        Else
            RepeatCount.Enabled = False
            RepeatOff.Enabled = False
        End If

        RaiseEvent evSettingsChanged(Me)
    End Sub

    ''' <summary>
    ''' Sets the label and slider limits for one scale entry; the slider keeps its current Value, so
    ''' only the range and step sizes change.
    ''' </summary>
    Private Sub SetRange(ByVal highText As Label, ByVal slider As TrackBar, ByVal scale As Array, ByVal index As Integer)
        If index > scale.Length Then
            index = scale.Length - 1
        End If

        highText.Text = scale(index).ToString

        ' Only the current table starts with 50, so this test tells the current slider apart from
        ' the pulse-width and delay sliders. Current is held in hundredths: scale 25 gives Maximum
        ' 2500.
        If scale(0) = CurrentScales(0) Then
            ' This is a special case that allows us to use integer arithmetic.
            slider.Maximum = scale(index) * 100
        Else
            slider.Maximum = scale(index)
        End If
        ' Steps are a fifth and a twenty-fifth of the range, e.g. pulse-width scale 100000 gives
        ' LargeChange 20000 and SmallChange 4000, and delay scale 1000 gives 200 and 40.
        slider.LargeChange = slider.Maximum / 5
        slider.SmallChange = slider.Maximum / 25
        slider.TickFrequency = slider.SmallChange
    End Sub

    ''' <summary>
    ''' Picks the control by its Name string, so renaming a scale selector or slider in the designer
    ''' silently stops its range from updating here and in Slider_Scroll.
    ''' </summary>
    Private Sub DomainUpDown_SelectedItemChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PWScale.SelectedItemChanged, DelayScale.SelectedItemChanged, CurrentScale.SelectedItemChanged
        If CType(sender, DomainUpDown).SelectedIndex >= 0 Then
            With CType(sender, DomainUpDown)
                Select Case .Name
                    Case "CurrentScale"
                        SetRange(CurrentHigh, CurrentSlider, CurrentScales, CurrentScale.SelectedIndex)
                        ' Refreshes the value box from the slider, since the new range may have
                        ' changed how the slider's position is shown.
                        CurrentValue.Text = CurrentSlider.Value / 100
                    Case "PWScale"
                        SetRange(PWHigh, PWSlider, PWScales, PWScale.SelectedIndex)
                        PWValue.Text = PWSlider.Value
                    Case "DelayScale"
                        SetRange(DelayHigh, DelaySlider, DelayScales, DelayScale.SelectedIndex)
                        DelayValue.Text = DelaySlider.Value
                End Select
            End With
        End If

        RaiseEvent evSettingsChanged(Me)
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Items are added in table order so a selector's SelectedIndex is also the index into its
        ' scale table.
        CurrentScale.Items.Clear()
        For i As Integer = 0 To CurrentScales.Length - 1
            CurrentScale.Items.Add("Scale " & CurrentScales(i))
        Next

        PWScale.Items.Clear()
        For i As Integer = 0 To PWScales.Length - 1
            PWScale.Items.Add("Scale " & PWScales(i))
        Next

        DelayScale.Items.Clear()
        For i As Integer = 0 To DelayScales.Length - 1
            DelayScale.Items.Add("Scale " & DelayScales(i))
        Next

        ' Add any initialization after the InitializeComponent() call.
        CurrentScale.SelectedIndex = 0
        PWScale.SelectedIndex = 0
        DelayScale.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Writes Settings on every scroll step but leaves notification to the MouseUp handler, so
    ''' listeners see one change per drag.
    ''' </summary>
    Private Sub Slider_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles PWSlider.Scroll, DelaySlider.Scroll, CurrentSlider.Scroll
        Dim slider As Integer = CType(sender, TrackBar).Value

        Select Case CType(sender, TrackBar).Name
            Case "CurrentSlider"
                ' The current slider counts hundredths, so a position of 1234 shows and stores
                ' 12.34.
                CurrentValue.Text = slider / 100
                Settings.current = slider / 100
            Case "PWSlider"
                PWValue.Text = slider
                Settings.width = slider
            Case "DelaySlider"
                DelayValue.Text = slider
                Settings.Delay = slider
        End Select
    End Sub

    Private Sub Slider_ScrollDone(ByVal sender As Object, ByVal e As System.EventArgs) Handles PWSlider.MouseUp, DelaySlider.MouseUp, CurrentSlider.MouseUp
        RaiseEvent evSettingsChanged(Me)
    End Sub

    ''' <summary>
    ''' Reapplies the three ranges and runs the radio handlers once so Settings picks up the
    ''' designer's initial button states; each of those calls raises evSettingsChanged.
    ''' </summary>
    Private Sub ChannelConfig_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetRange(CurrentHigh, CurrentSlider, CurrentScales, CurrentScale.SelectedIndex)
        SetRange(PWHigh, PWSlider, PWScales, PWScale.SelectedIndex)
        SetRange(DelayHigh, DelaySlider, DelayScales, DelayScale.SelectedIndex)

        Trigger_CheckedChanged(Me, System.EventArgs.Empty)
        TriggerEdge_CheckedChanged(Me, System.EventArgs.Empty)
        Mode_CheckedChanged(Me, System.EventArgs.Empty)
    End Sub

    Public Sub GetSettings(ByRef p_Settings As API_CHAN_CONFIG_STRUCT_T)
        p_Settings = Settings
    End Sub

    ''' <summary>
    ''' Replaces the whole record first, then redraws the controls from it, which can also move the
    ''' scale selectors to fit the new values.
    ''' </summary>
    Public Sub SetSettings(ByRef p_Settings As API_CHAN_CONFIG_STRUCT_T)
        Settings = p_Settings
        UpdateControls(Settings)
    End Sub

    ''' <summary>
    ''' Reports list positions, which SetScales expects back; they index the scale tables filled in
    ''' New.
    ''' </summary>
    Public Sub GetScales(ByRef p_Scales As SCALE_VALUES)
        p_Scales.current = CurrentScale.SelectedIndex
        p_Scales.pw = PWScale.SelectedIndex
        p_Scales.delay = DelayScale.SelectedIndex
    End Sub

    Public Sub SetScales(ByRef p_Scales As SCALE_VALUES)
        CurrentScale.SelectedIndex = p_Scales.current
        PWScale.SelectedIndex = p_Scales.pw
        DelayScale.SelectedIndex = p_Scales.delay
    End Sub

    ''' <summary>
    ''' Writes each value as text, then calls the TextChanged and KeyUp handlers directly so
    ''' Settings, scale choice and slider position all follow the new text.
    ''' </summary>
    Public Sub UpdateControls(ByVal p_Settings As API_CHAN_CONFIG_STRUCT_T)

        CurrentValue.Text = p_Settings.current
        PWValue.Text = p_Settings.width
        DelayValue.Text = p_Settings.Delay

        CurrentValue_TextChanged(CurrentValue, System.EventArgs.Empty)
        IntTextBox_TextChanged(PWValue, System.EventArgs.Empty)
        IntTextBox_TextChanged(DelayValue, System.EventArgs.Empty)

        CurrentValue_KeyUp(CurrentValue, System.EventArgs.Empty)
        IntTextBox_KeyUp(PWValue, System.EventArgs.Empty)
        IntTextBox_KeyUp(DelayValue, System.EventArgs.Empty)

        If p_Settings.trigger = 1 Then
            Trigger1.Checked = True
        ElseIf p_Settings.trigger = 2 Then
            Trigger2.Checked = True
        ElseIf p_Settings.trigger = 0 Then
            TriggerNone.Checked = True
        End If

        ' A rising value other than 0 or 1 leaves both edge buttons unchecked.
        If p_Settings.rising = 1 Then
            EdgeRising.Checked = True
            EdgeFalling.Checked = False
        ElseIf p_Settings.rising = 0 Then
            EdgeFalling.Checked = True
            EdgeRising.Checked = False
        Else
            EdgeFalling.Checked = False
            EdgeRising.Checked = False
        End If

        ' A mode matching none of these four leaves the mode buttons as they were.
        If p_Settings.mode = enmPULSAR_MODE.MODE_PULSED Then
            ModePulsed.Checked = True
        ElseIf p_Settings.mode = enmPULSAR_MODE.MODE_TIMING_BYPASS Then
            ModeTimingBypass.Checked = True
        ElseIf p_Settings.mode = enmPULSAR_MODE.MODE_TEST Then
            ModeTest.Checked = True
        ElseIf p_Settings.mode = enmPULSAR_MODE.MODE_REPEAT Then
            ModeRepeat.Checked = True
        End If

        If ModeRepeat.Checked = True Then
            ' 65535 is the highest that a 16 bit number can get.  Subtract 65536 from it to end up on the negative side.
            ' This is done because TI thinks negative numbers are easier to read.
            If p_Settings.repeat_cnt < 0 Then
                RepeatCount.Text = p_Settings.repeat_cnt + 65536
            Else
                RepeatCount.Text = p_Settings.repeat_cnt
            End If
            RepeatOff.Text = p_Settings.offtime
            RepeatCount.Enabled = True
            RepeatOff.Enabled = True
        Else
            RepeatCount.Enabled = False
            RepeatOff.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Digits and control keys pass; a typed "." moves the caret to just after the first existing
    ''' point, or to position 0 when the text has none (IndexOf returns -1), and any other key is
    ''' discarded.
    ''' </summary>
    Private Sub CurrentValue_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CurrentValue.KeyPress
        Select Case Char.GetUnicodeCategory(e.KeyChar)
            Case Globalization.UnicodeCategory.DecimalDigitNumber, Globalization.UnicodeCategory.Control
                ' This is all good - all other values get checked below
            Case Else
                ' Only numbers and control characters are handled above.  Need to check for decimal point here.
                If e.KeyChar = "." Then
                    Me.CurrentValue.Select(Me.CurrentValue.Text.IndexOf(".") + 1, 0)
                Else
                    e.Handled = True
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Allows only digits and control keys such as Backspace; every other character is discarded
    ''' before it reaches the text box.
    ''' </summary>
    Private Sub IntValue_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RepeatCount.KeyPress, PWValue.KeyPress, DelayValue.KeyPress, RepeatOff.KeyPress, CurrentValue.KeyPress
        Select Case Char.GetUnicodeCategory(e.KeyChar)
            Case Globalization.UnicodeCategory.DecimalDigitNumber, Globalization.UnicodeCategory.Control
            Case Else
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    ''' Matching is on lowercase substrings; any name containing neither word yields the pulse-width
    ''' slider.
    ''' </summary>
    Private Function GetSliderControl(ByVal name As String) As TrackBar

        If name.Contains("current") = True Then
            Return CurrentSlider
        ElseIf name.Contains("delay") = True Then
            Return DelaySlider
        Else
            Return PWSlider
        End If
    End Function

    ''' <summary>
    ''' Text that cannot convert to a number falls back to the slider's value, and anything above 50
    ''' is capped at 50 before it is stored.
    ''' </summary>
    Private Sub CurrentValue_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CurrentValue.TextChanged
        Dim curr As Single

        Try
            curr = CurrentValue.Text
        Catch ex As InvalidCastException
            curr = CurrentSlider.Value / 100
        End Try

        If curr > CurrentScales(0) Then
            curr = CurrentScales(0)
        End If

        Settings.current = curr

    End Sub

    ''' <summary>
    ''' Same parsing as TextChanged, then widens the scale until the value fits: typing 30 on scale
    ''' 10 (maximum 1000) steps to 25 (2500) and then 50 (5000), where 3000 fits.
    ''' </summary>
    Private Sub CurrentValue_KeyUp(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CurrentValue.KeyUp
        Dim curr As Single

        Try
            curr = CurrentValue.Text
        Catch ex As InvalidCastException
            curr = CurrentSlider.Value / 100
        End Try

        ' Remember the Selection Point for later use
        Dim selpoint As Int32 = CurrentValue.SelectionStart

        If curr > CurrentScales(0) Then
            curr = CurrentScales(0)
        End If
        While curr * 100 > CurrentSlider.Maximum And CurrentScale.SelectedIndex > 0
            CurrentScale.SelectedIndex -= 1
            SetRange(CurrentHigh, CurrentSlider, CurrentScales, CurrentScale.SelectedIndex)
        End While
        CurrentSlider.Value = curr * 100

        Settings.current = curr

        ' The format pads to two decimals, so 30 becomes "30.00"; the caret is put back afterward
        ' because rewriting Text resets it.
        CurrentValue.Text = Format(curr, "##.00")
        CurrentValue.SelectionStart = selpoint
    End Sub

    ''' <summary>
    ''' Text that is empty or non-numeric becomes 0 and too large a number becomes Integer.MaxValue;
    ''' writing the cleaned number back fires this handler again, and that second pass changes
    ''' nothing.
    ''' </summary>
    Private Sub IntTextBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RepeatCount.TextChanged, PWValue.TextChanged, DelayValue.TextChanged, RepeatOff.TextChanged
        Dim val As Integer

        Try
            val = CType(sender, TextBox).Text
        Catch ex As InvalidCastException
            val = 0
        Catch ex As OverflowException
            val = Integer.MaxValue
        End Try
        CType(sender, TextBox).Text = val

        Select Case CType(sender, TextBox).Name
            Case "PWValue"
                If val > PWScales(0) Then
                    val = PWScales(0)
                End If
                Settings.width = val
            Case "DelayValue"
                If val > DelayScales(0) Then
                    val = DelayScales(0)
                End If
                Settings.Delay = val
            Case "RepeatCount"
                ' Repeat count is capped at 65535, the top of a 16-bit unsigned count.
                If val > 65535 Then val = 65535
                Settings.repeat_cnt = val
            Case "RepeatOff"
                Settings.offtime = val
        End Select
    End Sub

    ''' <summary>
    ''' Like TextChanged, but for pulse width and delay also widens the scale until the slider can
    ''' hold the value, then shows the slider's value in the box.
    ''' </summary>
    Private Sub IntTextBox_KeyUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles RepeatCount.KeyUp, PWValue.KeyUp, DelayValue.KeyUp, RepeatOff.KeyUp
        Dim val As Integer
        Try
            val = CType(sender, TextBox).Text
        Catch ex As InvalidCastException
            val = 0
        Catch ex As OverflowException
            val = Integer.MaxValue
        End Try

        CType(sender, TextBox).Text = val

        Select Case CType(sender, TextBox).Name
            Case "PWValue"
                Dim selpoint As Int32 = PWValue.SelectionStart

                If val > PWScales(0) Then
                    val = PWScales(0)
                End If
                While val > PWSlider.Maximum And PWScale.SelectedIndex > 0
                    PWScale.SelectedIndex -= 1
                    SetRange(PWHigh, PWSlider, PWScales, PWScale.SelectedIndex)
                End While
                PWSlider.Value = val

                ' Stores the box text before the box is rewritten from the slider on the next
                ' lines.
                Settings.width = PWValue.Text

                PWValue.Text = PWSlider.Value
                PWValue.SelectionStart = selpoint
            Case "DelayValue"
                If val > DelayScales(0) Then
                    val = DelayScales(0)
                End If

                While val > DelaySlider.Maximum And DelayScale.SelectedIndex > 0
                    DelayScale.SelectedIndex -= 1
                    SetRange(DelayHigh, DelaySlider, DelayScales, DelayScale.SelectedIndex)
                End While
                DelaySlider.Value = val

                Settings.Delay = val

                DelayValue.Text = DelaySlider.Value
                ' The caret goes to the end of the delay text instead of its old position.
                DelayValue.SelectionStart = DelayValue.Text.Length
            Case "RepeatCount"
                If val > 65535 Then
                    val = 65535
                    RepeatCount.Text = val
                    ' Only this path tells the user about the cap; the TextChanged path clamps
                    ' silently.
                    MsgBox("Maximum value is 65535.", MsgBoxStyle.Exclamation, "Maximum exceeded")
                End If
                Settings.repeat_cnt = val
            Case "RepeatOff"
                Settings.offtime = val
        End Select
    End Sub

    Private Sub IntTextBox_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DelayValue.LostFocus, PWValue.LostFocus, CurrentValue.LostFocus, RepeatCount.LostFocus, RepeatOff.LostFocus
        RaiseEvent evSettingsChanged(Me)
    End Sub

    ''' <summary>
    ''' Returns the index of the smallest scale still at least value: for current 3.0 the scan
    ''' passes 50, 25, 10 and 5, finds 2 &lt; 3 at index 4, and returns 3 (scale 5); a value below
    ''' every entry returns the last index.
    ''' </summary>
    Private Function SelectScale(ByVal scales As Array, ByVal value As Double) As Integer
        Dim i As Integer

        For i = 0 To scales.Length - 1
            If scales(i) < value Then
                Return i - 1
            End If
        Next
        Return i - 1
    End Function

    ''' <summary>
    ''' Chooses the tightest scale for each slider's present value; changing the selectors runs
    ''' SetRange through SelectedItemChanged.
    ''' </summary>
    Public Sub AdjustScales()
        Me.CurrentScale.SelectedIndex = SelectScale(CurrentScales, CurrentSlider.Value / 100)
        Me.PWScale.SelectedIndex = SelectScale(PWScales, PWSlider.Value)
        Me.DelayScale.SelectedIndex = SelectScale(DelayScales, DelaySlider.Value)
    End Sub

    Public Sub SetMaxCurrent(ByVal p_Current As Single)
        Me.MaxCurrent.Text = p_Current
    End Sub

    ''' <summary>
    ''' Any trigger choice other than 1, including none, sends trigger 2.
    ''' </summary>
    Private Sub TestTrigger_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TestTrigger.Click
        Dim trig As Byte

        If Trigger1.Checked = True Then
            trig = 1
        Else
            trig = 2
        End If

        RaiseEvent evTrigger(Me, trig)
    End Sub

    ''' <summary>
    ''' Shares the LostFocus events with IntTextBox_LostFocus, so leaving a value box runs both
    ''' handlers.
    ''' </summary>
    Private Sub SettingsChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CurrentValue.LostFocus, PWValue.LostFocus, DelayValue.LostFocus, RepeatCount.LostFocus, RepeatOff.LostFocus
        RaiseEvent evSettingsChanged(Me)

    End Sub
End Class
