''' <summary>
''' A dialog for picking a voice codec (Speex, Speex with bitrate settings, or Opus) plus automatic
''' gain, gain level and sound system. On load, LoadSoundSettings reads one stored string under
''' "VoiceCodecSettings", splits it on _sep and sets the controls. btnSave_Click writes the same
''' fields back in the same order. The codec fields come first, and their count depends on the
''' codec; AGC, gain and the sound system code always come last. ShowPanel keeps exactly one codec
''' panel visible, and the Reset methods supply defaults for empty settings, the Reset button and
''' codecs not in use.
''' </summary>
Public Class frmSoundSettings

    ''' <summary>
    ''' Field separator of the stored settings string. LoadSoundSettings splits on it and
    ''' btnSave_Click joins with it, so the two must agree and no field text may contain it.
    ''' </summary>
    Private _sep As String = "^"

    Private Sub frmSoundSettings_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Loads the stored values before the user can touch any control.
        LoadSoundSettings()
    End Sub

    Private Sub rdbOpus_Click(sender As System.Object, e As System.EventArgs) Handles rdbOpus.Click
        Try
            ShowPanel("OPUS")
        Catch ex As Exception
            AppendFile(ex)
        End Try

    End Sub

    Private Sub rdbSpeexVBR_Click(sender As System.Object, e As System.EventArgs) Handles rdbSpeexVBR.Click
        Try
            ShowPanel("SpeexBitRate")
        Catch ex As Exception
            AppendFile(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Unlike the other two codec buttons this runs on CheckedChanged, so it fires both when Speex
    ''' is checked and when it is unchecked, and also when code sets rdbSpeex.Checked.
    ''' </summary>
    Private Sub rdbSpeex_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rdbSpeex.CheckedChanged
        Try
            ShowPanel("Speex")
        Catch ex As Exception
            AppendFile(ex)
        End Try

    End Sub

    Private Sub ShowPanel(ByVal codecType As String)

        Try
            ' Hiding all three first means only the panel picked below is left visible, whatever
            ' was shown before.
            pnlspeex.Visible = False
            pnlspeexVBR.Visible = False
            pnlOpus.Visible = False

            Select Case codecType

                Case "SpeexBitRate"
                    pnlspeexVBR.Visible = True
                    pnlspeexVBR.BringToFront()

                Case "Speex"
                    pnlspeex.Visible = True
                    pnlspeex.BringToFront()

                ' Any name other than the two Speex names, including "OPUS" and unknown or empty
                ' text, falls through to the Opus panel.
                Case Else
                    pnlOpus.Visible = True
                    pnlOpus.BringToFront()

            End Select
        Catch ex As Exception
            AppendFile(ex)
        End Try

    End Sub

    Private Sub LoadSoundSettings()
        Try
            ' The stored record may be missing or hold an empty value; both cases are handled as
            ' "nothing saved yet" below.
            Dim settings As OM.OMLSDB.DTO.Settings = gLS.GetSettingsByBigType(COMPANY_ID, "VoiceCodecSettings")
            Dim strvalue As String = String.Empty
            If settings IsNot Nothing Then
                strvalue = settings.Value
            End If

            ' With nothing saved, Opus is shown and every control group gets its defaults,
            ' matching what the Reset button produces.
            If String.IsNullOrEmpty(strvalue) Then
                ShowPanel("OPUS")
                ResetSpeex()
                ResetSpeexBitRate()
                ResetOBUS()
                ResetGain()
                ResetSoundSystem()
                Exit Sub
            End If

            Dim arr() As String = strvalue.Split(_sep)
            '0 codec , 1 SampleRate/compression

            ShowPanel(arr(0))
            ' Position of the last codec field in arr, so AGC, gain and sound system are read at
            ' index+1 to index+3 whatever the codec is.
            Dim index As Short
            ' ShowPanel already ran with arr(0) above. Setting Checked in code raises no Click
            ' event, so the panel for Opus and SpeexBitRate cannot rely on their Click handlers
            ' here.
            Select Case arr(0)

                Case "Speex"
                    rdbSpeex.Checked = True
                    'sample rate / compression
                    Select Case Val(arr(1))
                        ' Val turns non-numeric text into 0. A value outside 0 to 2 leaves the
                        ' rate buttons as they were.
                        Case 0
                            speex8RadioButton.Checked = True
                        Case 1
                            speex16RadioButton.Checked = True
                        Case 2
                            speex32RadioButton.Checked = True
                    End Select
                    'quality
                    'txinterval
                    speexqualityTrackBar.Value = Val(arr(2))
                    speexTxInterval.Value = Val(arr(3))

                    speexstereoCheckBox.Checked = OM.OMCommon.Func.CStrToBoolean(arr(4))

                    ' A Speex string holds fields 0 to 4, e.g. "Speex^1^5^40^False^True^8000^5",
                    ' so AGC is at 5, gain at 6 and sound system at 7.
                    index = 4

                    'reset other codec settings
                    ResetSpeexBitRate()
                    ' The unused codec groups are reset so that switching codecs afterwards shows
                    ' defaults, not stale values.
                    ResetOBUS()
                Case "SpeexBitRate"
                    rdbSpeexVBR.Checked = True
                    Select Case Val(arr(1))
                        Case 0
                            speexvbrnbRadioButton.Checked = True
                        Case 1
                            speexvbrwbRadioButton.Checked = True
                        Case 2
                            speexvbruwbRadioButton.Checked = True
                    End Select
                    'quality
                    speexvbrqualityTrackBar.Value = Val(arr(2))
                    'bitrate
                    speexvbrbitrateNumericUpDown.Value = Val(arr(3))
                    'maxbitrate
                    speexvbrmaxbrNumericUpDown.Value = Val(arr(4))
                    'dtx
                    speexvbrdtxCheckBox.Checked = OM.OMCommon.Func.CStrToBoolean(arr(5))
                    'txinterval
                    speexvbrTxInterval.Value = Val(arr(6))
                    speexvbrstereoCheckBox.Checked = OM.OMCommon.Func.CStrToBoolean(arr(7))
                    ' A SpeexBitRate string holds fields 0 to 7, so AGC, gain and sound system are
                    ' at 8, 9 and 10.
                    index = 7

                    'reset others
                    ResetSpeex()
                    ResetOBUS()

                Case Else
                    rdbOpus.Checked = True
                    'sample rate
                    Dim idx As Integer = opussamplerateComboBox.FindString(arr(1))
                    If idx < 0 Then
                        idx = 0
                    End If
                    opussamplerateComboBox.SelectedIndex = idx

                    'audio channels
                    opuschannelsComboBox.SelectedIndex = Val(arr(2)) - 1

                    'encoding mode
                    Select Case arr(3)
                        Case "V"
                            opusvoipRadioButton.Checked = True
                        Case "A"
                            opusaudioRadioButton.Checked = True
                    End Select

                    'complexity
                    opuscomplexityNumericUpDown.Value = Val(arr(4))

                    'fec
                    opusfecCheckBox.Checked = OM.OMCommon.Func.CStrToBoolean(arr(5))

                    'dtx
                    opusdtxCheckBox.Checked = OM.OMCommon.Func.CStrToBoolean(arr(6))

                    'vbr yes/no
                    opusvbrCheckBox.Checked = OM.OMCommon.Func.CStrToBoolean(arr(7))

                    'vbr constraint
                    opusvbrconstraintCheckBox.Checked = OM.OMCommon.Func.CStrToBoolean(arr(8))

                    'bitrate
                    opusbitrateNumericUpDown.Value = Val(arr(9)) / 1000

                    'tx interval
                    opusTxIntervalNumericUpDown.Value = Val(arr(10))

                    ' An Opus string holds fields 0 to 10, so the trailing fields sit at 11, 12
                    ' and 13.
                    index = 10

                    ResetSpeex()
                    ResetSpeexBitRate()

            End Select

            ' A string too short for this codec, or a number outside a control's Minimum and
            ' Maximum, throws here or above. The catch logs it, and the controls already set keep
            ' their loaded values.
            agcCheckBox.Checked = OM.OMCommon.Func.CStrToBoolean(arr(index + 1))
            gainlevelTrackBar.Value = Val(arr(index + 2))


            ' WASAPI is checked first as the default. Only codes 1 and 2 replace it, so a missing
            ' last field, the 5 that save writes, or any other code leaves WASAPI.
            rdbWASAPI.Checked = True
            If arr.Length > index + 3 Then
                Select Case CShort(Val(arr(index + 3)))

                    Case 1
                        rdbWindowsMM.Checked = True
                    Case 2
                        rdbDirectSound.Checked = True
                End Select
            End If
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opus defaults, used for empty settings, by the Reset button, and whenever a Speex variant is
    ''' loaded.
    ''' </summary>
    Private Sub ResetOBUS()
        Try
            opussamplerateComboBox.SelectedIndex = 0
            opuscomplexityNumericUpDown.Value = 10
            opusfecCheckBox.Checked = True
            opusdtxCheckBox.Checked = True
            opusvbrCheckBox.Checked = True
            opuschannelsComboBox.SelectedIndex = 0
            opusvoipRadioButton.Checked = True
            opusaudioRadioButton.Checked = False
            opusvbrconstraintCheckBox.Checked = False
            opusbitrateNumericUpDown.Value = 64
            opusTxIntervalNumericUpDown.Value = 40
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Defaults for the Speex bitrate group; wideband is the preselected band.
    ''' </summary>
    Private Sub ResetSpeexBitRate()
        Try
            speexvbrnbRadioButton.Checked = False
            speexvbrwbRadioButton.Checked = True
            speexvbruwbRadioButton.Checked = False
            speexvbrqualityTrackBar.Value = 4
            speexvbrbitrateNumericUpDown.Value = 0
            speexvbrmaxbrNumericUpDown.Value = 0
            speexvbrdtxCheckBox.Checked = False
            speexvbrTxInterval.Value = 40
            speexvbrstereoCheckBox.Checked = False
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Speex defaults; the 16 rate button is preselected.
    ''' </summary>
    Private Sub ResetSpeex()
        Try

            speexqualityTrackBar.Value = 1
            speexTxInterval.Value = 40
            speex16RadioButton.Checked = True
            speex8RadioButton.Checked = False
            speex32RadioButton.Checked = False
            speexstereoCheckBox.Checked = False
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

    Private Sub ResetGain()
        Try
            agcCheckBox.Checked = True
            ' The label is set directly because ValueChanged does not fire when the track bar
            ' already holds 8000.
            gainlevelTrackBar.Value = 8000
            label11.Text = "8000"
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' WASAPI is the default sound system, the one save writes as code 5.
    ''' </summary>
    Private Sub ResetSoundSystem()
        Try
            rdbWASAPI.Checked = True
            rdbDirectSound.Checked = False
            rdbWindowsMM.Checked = False
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub


    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Try
            CloseMe()
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the string in the order LoadSoundSettings reads it: codec fields, then AGC, gain and
    ''' sound system. Every field but the last is followed by _sep.
    ''' </summary>
    Private Sub btnSave_Click(sender As System.Object, e As System.EventArgs) Handles btnSave.Click
        Try
            Dim sbValue As New System.Text.StringBuilder
            With sbValue
                If rdbSpeex.Checked Then
                    .Append("Speex").Append(_sep)
                    If speex8RadioButton.Checked Then
                        .Append(0).Append("^")
                    ElseIf speex16RadioButton.Checked Then
                        .Append(1).Append(_sep)
                    ElseIf speex32RadioButton.Checked Then
                        .Append(2).Append(_sep)
                    End If

                    .Append(speexqualityTrackBar.Value).Append(_sep)
                    .Append(speexTxInterval.Value).Append(_sep)
                    ' Checkbox states are appended as Boolean text, "True" or "False", which load
                    ' turns back with CStrToBoolean.
                    .Append(speexstereoCheckBox.Checked).Append(_sep)

                ElseIf rdbSpeexVBR.Checked Then
                    .Append("SpeexBitRate").Append(_sep)
                    If speexvbrnbRadioButton.Checked Then
                        .Append(0).Append(_sep)
                    ElseIf speexvbrwbRadioButton.Checked Then
                        .Append(1).Append(_sep)
                    ElseIf speexvbruwbRadioButton.Checked Then
                        .Append(2).Append(_sep)
                    End If

                    .Append(speexvbrqualityTrackBar.Value).Append(_sep)
                    .Append(speexvbrbitrateNumericUpDown.Value).Append(_sep)
                    .Append(speexvbrmaxbrNumericUpDown.Value).Append(_sep)
                    .Append(speexvbrdtxCheckBox.Checked).Append(_sep)
                    .Append(speexvbrTxInterval.Value).Append(_sep)
                    .Append(speexvbrstereoCheckBox.Checked).Append(_sep)
                Else
                    'OPUS
                    .Append("OPUS").Append(_sep)
                    ' The sample rate is saved as the item text, not its index, and load finds it
                    ' again with FindString.
                    .Append(opussamplerateComboBox.SelectedItem.ToString).Append(_sep)
                    ' The channel count is stored as index + 1 and load subtracts 1, e.g. index 1
                    ' is written as "2" and read back to index 1.
                    .Append(opuschannelsComboBox.SelectedIndex + 1).Append(_sep)
                    If opusvoipRadioButton.Checked Then
                        .Append("V").Append(_sep)
                    ElseIf opusaudioRadioButton.Checked Then
                        .Append("A").Append(_sep)

                    End If
                    .Append(opuscomplexityNumericUpDown.Value).Append(_sep)


                    .Append(opusfecCheckBox.Checked).Append(_sep)
                    .Append(opusdtxCheckBox.Checked).Append(_sep)
                    .Append(opusvbrCheckBox.Checked).Append(_sep)
                    .Append(opusvbrconstraintCheckBox.Checked).Append(_sep)
                    ' Saved as the control value times 1000 and divided by 1000 on load, e.g. 64
                    ' is stored as 64000 and shown again as 64.
                    .Append(opusbitrateNumericUpDown.Value * 1000).Append(_sep)
                    .Append(opusTxIntervalNumericUpDown.Value).Append(_sep)
                End If

                .Append(agcCheckBox.Checked).Append(_sep)
                .Append(gainlevelTrackBar.Value).Append(_sep)
                ' 5 is written for WASAPI; load keeps WASAPI for any code other than 1 or 2.
                Dim soundSystem As Short = 5
                If rdbDirectSound.Checked Then
                    soundSystem = 2
                ElseIf rdbWindowsMM.Checked Then
                    soundSystem = 1
                End If
                .Append(soundSystem)
            End With

            Dim sk As String = ""
            ' Saved under the same big type that LoadSoundSettings reads, so the next opening of
            ' the form shows these values.
            gLS.SaveSettings(COMPANY_ID, String.Empty, sbValue.ToString, "VoiceCodecSettings", sk)
            CloseMe()
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

    Private Sub gainlevelTrackBar_ValueChanged(sender As Object, e As EventArgs) Handles gainlevelTrackBar.ValueChanged
        ' Keeps the gain label in step with the track bar, whether the user or code moves it.
        label11.Text = gainlevelTrackBar.Value.ToString
    End Sub

    Private Sub CloseMe()
        ' Save and Cancel both end here, so the caller receives DialogResult.Cancel in either
        ' case.
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Only the controls return to defaults. Nothing is stored until Save is pressed, and the
    ''' visible panel does not change.
    ''' </summary>
    Private Sub btnReset_Click(sender As System.Object, e As System.EventArgs) Handles btnReset.Click
        Try
            ResetOBUS()

            ResetSpeex()

            ResetSpeexBitRate()

            ResetGain()

            ResetSoundSystem()
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

End Class
