<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSoundSettings
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblSep = New System.Windows.Forms.Label()
        Me.rdbSpeex = New System.Windows.Forms.RadioButton()
        Me.rdbOpus = New System.Windows.Forms.RadioButton()
        Me.rdbSpeexVBR = New System.Windows.Forms.RadioButton()
        Me.btnReset = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.gboxGain = New System.Windows.Forms.GroupBox()
        Me.label11 = New System.Windows.Forms.Label()
        Me.gainlevelTrackBar = New System.Windows.Forms.TrackBar()
        Me.label10 = New System.Windows.Forms.Label()
        Me.agcCheckBox = New System.Windows.Forms.CheckBox()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.pnlcenter = New System.Windows.Forms.Panel()
        Me.gboxAudioCodec = New System.Windows.Forms.GroupBox()
        Me.pnlspeex = New System.Windows.Forms.Panel()
        Me.speexstereoCheckBox = New System.Windows.Forms.CheckBox()
        Me.lblTransmit = New System.Windows.Forms.Label()
        Me.speexTxInterval = New System.Windows.Forms.NumericUpDown()
        Me.lblquality = New System.Windows.Forms.Label()
        Me.speexqualityTrackBar = New System.Windows.Forms.TrackBar()
        Me.speex32RadioButton = New System.Windows.Forms.RadioButton()
        Me.speex16RadioButton = New System.Windows.Forms.RadioButton()
        Me.speex8RadioButton = New System.Windows.Forms.RadioButton()
        Me.pnlOpus = New System.Windows.Forms.Panel()
        Me.opusvbrconstraintCheckBox = New System.Windows.Forms.CheckBox()
        Me.opusvbrCheckBox = New System.Windows.Forms.CheckBox()
        Me.opusdtxCheckBox = New System.Windows.Forms.CheckBox()
        Me.opusfecCheckBox = New System.Windows.Forms.CheckBox()
        Me.opuscomplexityNumericUpDown = New System.Windows.Forms.NumericUpDown()
        Me.label15 = New System.Windows.Forms.Label()
        Me.opusaudioRadioButton = New System.Windows.Forms.RadioButton()
        Me.opusvoipRadioButton = New System.Windows.Forms.RadioButton()
        Me.opussamplerateComboBox = New System.Windows.Forms.ComboBox()
        Me.label12 = New System.Windows.Forms.Label()
        Me.label20 = New System.Windows.Forms.Label()
        Me.opusbitrateNumericUpDown = New System.Windows.Forms.NumericUpDown()
        Me.label21 = New System.Windows.Forms.Label()
        Me.opuschannelsComboBox = New System.Windows.Forms.ComboBox()
        Me.label22 = New System.Windows.Forms.Label()
        Me.opusTxIntervalNumericUpDown = New System.Windows.Forms.NumericUpDown()
        Me.pnlspeexVBR = New System.Windows.Forms.Panel()
        Me.speexvbrbitrateNumericUpDown = New System.Windows.Forms.NumericUpDown()
        Me.label13 = New System.Windows.Forms.Label()
        Me.speexvbrstereoCheckBox = New System.Windows.Forms.CheckBox()
        Me.speexvbrdtxCheckBox = New System.Windows.Forms.CheckBox()
        Me.speexvbrmaxbrNumericUpDown = New System.Windows.Forms.NumericUpDown()
        Me.label18 = New System.Windows.Forms.Label()
        Me.label16 = New System.Windows.Forms.Label()
        Me.speexvbrTxInterval = New System.Windows.Forms.NumericUpDown()
        Me.label17 = New System.Windows.Forms.Label()
        Me.speexvbrqualityTrackBar = New System.Windows.Forms.TrackBar()
        Me.speexvbruwbRadioButton = New System.Windows.Forms.RadioButton()
        Me.speexvbrwbRadioButton = New System.Windows.Forms.RadioButton()
        Me.speexvbrnbRadioButton = New System.Windows.Forms.RadioButton()
        Me.gboxSoundSystem = New System.Windows.Forms.GroupBox()
        Me.rdbWASAPI = New System.Windows.Forms.RadioButton()
        Me.rdbWindowsMM = New System.Windows.Forms.RadioButton()
        Me.rdbDirectSound = New System.Windows.Forms.RadioButton()
        Dim pnloption As System.Windows.Forms.Panel
        Dim pnlbottom As System.Windows.Forms.Panel
        pnloption = New System.Windows.Forms.Panel()
        pnlbottom = New System.Windows.Forms.Panel()
        pnloption.SuspendLayout()
        pnlbottom.SuspendLayout()
        Me.gboxGain.SuspendLayout()
        CType(Me.gainlevelTrackBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlcenter.SuspendLayout()
        Me.gboxAudioCodec.SuspendLayout()
        Me.pnlspeex.SuspendLayout()
        CType(Me.speexTxInterval, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.speexqualityTrackBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlOpus.SuspendLayout()
        CType(Me.opuscomplexityNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opusbitrateNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opusTxIntervalNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlspeexVBR.SuspendLayout()
        CType(Me.speexvbrbitrateNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.speexvbrmaxbrNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.speexvbrTxInterval, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.speexvbrqualityTrackBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gboxSoundSystem.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnloption
        '
        pnloption.BackColor = System.Drawing.Color.White
        pnloption.Controls.Add(Me.lblSep)
        pnloption.Controls.Add(Me.rdbSpeex)
        pnloption.Controls.Add(Me.rdbOpus)
        pnloption.Controls.Add(Me.rdbSpeexVBR)
        pnloption.Dock = System.Windows.Forms.DockStyle.Top
        pnloption.Location = New System.Drawing.Point(3, 16)
        pnloption.Margin = New System.Windows.Forms.Padding(2)
        pnloption.Name = "pnloption"
        pnloption.Size = New System.Drawing.Size(428, 57)
        pnloption.TabIndex = 3
        '
        'lblSep
        '
        Me.lblSep.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblSep.Location = New System.Drawing.Point(21, 50)
        Me.lblSep.Name = "lblSep"
        Me.lblSep.Size = New System.Drawing.Size(387, 2)
        Me.lblSep.TabIndex = 36
        '
        'rdbSpeex
        '
        Me.rdbSpeex.AutoSize = True
        Me.rdbSpeex.Location = New System.Drawing.Point(125, 23)
        Me.rdbSpeex.Margin = New System.Windows.Forms.Padding(2)
        Me.rdbSpeex.Name = "rdbSpeex"
        Me.rdbSpeex.Size = New System.Drawing.Size(55, 17)
        Me.rdbSpeex.TabIndex = 4
        Me.rdbSpeex.TabStop = True
        Me.rdbSpeex.Text = "Speex"
        Me.rdbSpeex.UseVisualStyleBackColor = True
        '
        'rdbOpus
        '
        Me.rdbOpus.AutoSize = True
        Me.rdbOpus.Location = New System.Drawing.Point(29, 23)
        Me.rdbOpus.Margin = New System.Windows.Forms.Padding(2)
        Me.rdbOpus.Name = "rdbOpus"
        Me.rdbOpus.Size = New System.Drawing.Size(50, 17)
        Me.rdbOpus.TabIndex = 3
        Me.rdbOpus.TabStop = True
        Me.rdbOpus.Text = "Opus"
        Me.rdbOpus.UseVisualStyleBackColor = True
        '
        'rdbSpeexVBR
        '
        Me.rdbSpeexVBR.AutoSize = True
        Me.rdbSpeexVBR.Location = New System.Drawing.Point(249, 23)
        Me.rdbSpeexVBR.Margin = New System.Windows.Forms.Padding(2)
        Me.rdbSpeexVBR.Name = "rdbSpeexVBR"
        Me.rdbSpeexVBR.Size = New System.Drawing.Size(80, 17)
        Me.rdbSpeexVBR.TabIndex = 5
        Me.rdbSpeexVBR.TabStop = True
        Me.rdbSpeexVBR.Text = "Speex VBR"
        Me.rdbSpeexVBR.UseVisualStyleBackColor = True
        '
        'pnlbottom
        '
        pnlbottom.BackColor = System.Drawing.Color.White
        pnlbottom.Controls.Add(Me.btnReset)
        pnlbottom.Controls.Add(Me.btnCancel)
        pnlbottom.Controls.Add(Me.gboxGain)
        pnlbottom.Controls.Add(Me.btnSave)
        pnlbottom.Dock = System.Windows.Forms.DockStyle.Bottom
        pnlbottom.Location = New System.Drawing.Point(0, 384)
        pnlbottom.Margin = New System.Windows.Forms.Padding(2)
        pnlbottom.Name = "pnlbottom"
        pnlbottom.Padding = New System.Windows.Forms.Padding(3)
        pnlbottom.Size = New System.Drawing.Size(440, 145)
        pnlbottom.TabIndex = 35
        '
        'btnReset
        '
        Me.btnReset.Location = New System.Drawing.Point(10, 110)
        Me.btnReset.Name = "btnReset"
        Me.btnReset.Size = New System.Drawing.Size(61, 26)
        Me.btnReset.TabIndex = 36
        Me.btnReset.Text = "Reset"
        Me.btnReset.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(368, 110)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(62, 26)
        Me.btnCancel.TabIndex = 35
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'gboxGain
        '
        Me.gboxGain.Controls.Add(Me.label11)
        Me.gboxGain.Controls.Add(Me.gainlevelTrackBar)
        Me.gboxGain.Controls.Add(Me.label10)
        Me.gboxGain.Controls.Add(Me.agcCheckBox)
        Me.gboxGain.Dock = System.Windows.Forms.DockStyle.Top
        Me.gboxGain.Location = New System.Drawing.Point(3, 3)
        Me.gboxGain.Name = "gboxGain"
        Me.gboxGain.Size = New System.Drawing.Size(434, 101)
        Me.gboxGain.TabIndex = 5
        Me.gboxGain.TabStop = False
        Me.gboxGain.Text = "Audio Gain"
        '
        'label11
        '
        Me.label11.AutoSize = True
        Me.label11.Location = New System.Drawing.Point(259, 64)
        Me.label11.Name = "label11"
        Me.label11.Size = New System.Drawing.Size(31, 13)
        Me.label11.TabIndex = 4
        Me.label11.Text = "8000"
        '
        'gainlevelTrackBar
        '
        Me.gainlevelTrackBar.LargeChange = 2000
        Me.gainlevelTrackBar.Location = New System.Drawing.Point(97, 53)
        Me.gainlevelTrackBar.Maximum = 32000
        Me.gainlevelTrackBar.Name = "gainlevelTrackBar"
        Me.gainlevelTrackBar.Size = New System.Drawing.Size(145, 45)
        Me.gainlevelTrackBar.SmallChange = 1000
        Me.gainlevelTrackBar.TabIndex = 33
        Me.gainlevelTrackBar.TickFrequency = 1000
        Me.gainlevelTrackBar.Value = 8000
        '
        'label10
        '
        Me.label10.AutoSize = True
        Me.label10.Location = New System.Drawing.Point(29, 65)
        Me.label10.Name = "label10"
        Me.label10.Size = New System.Drawing.Size(58, 13)
        Me.label10.TabIndex = 1
        Me.label10.Text = "Gain Level"
        '
        'agcCheckBox
        '
        Me.agcCheckBox.AutoSize = True
        Me.agcCheckBox.Location = New System.Drawing.Point(32, 30)
        Me.agcCheckBox.Name = "agcCheckBox"
        Me.agcCheckBox.Size = New System.Drawing.Size(168, 17)
        Me.agcCheckBox.TabIndex = 32
        Me.agcCheckBox.Text = "Automatic  Gain Control (AGC)"
        Me.agcCheckBox.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(301, 110)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(61, 26)
        Me.btnSave.TabIndex = 34
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'pnlcenter
        '
        Me.pnlcenter.BackColor = System.Drawing.Color.White
        Me.pnlcenter.Controls.Add(Me.gboxAudioCodec)
        Me.pnlcenter.Controls.Add(Me.gboxSoundSystem)
        Me.pnlcenter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlcenter.Location = New System.Drawing.Point(0, 0)
        Me.pnlcenter.Margin = New System.Windows.Forms.Padding(2)
        Me.pnlcenter.Name = "pnlcenter"
        Me.pnlcenter.Padding = New System.Windows.Forms.Padding(3)
        Me.pnlcenter.Size = New System.Drawing.Size(440, 384)
        Me.pnlcenter.TabIndex = 0
        '
        'gboxAudioCodec
        '
        Me.gboxAudioCodec.Controls.Add(Me.pnlspeex)
        Me.gboxAudioCodec.Controls.Add(pnloption)
        Me.gboxAudioCodec.Controls.Add(Me.pnlOpus)
        Me.gboxAudioCodec.Controls.Add(Me.pnlspeexVBR)
        Me.gboxAudioCodec.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gboxAudioCodec.Location = New System.Drawing.Point(3, 64)
        Me.gboxAudioCodec.Name = "gboxAudioCodec"
        Me.gboxAudioCodec.Size = New System.Drawing.Size(434, 317)
        Me.gboxAudioCodec.TabIndex = 5
        Me.gboxAudioCodec.TabStop = False
        Me.gboxAudioCodec.Text = "Audio Codec"
        '
        'pnlspeex
        '
        Me.pnlspeex.Controls.Add(Me.speexstereoCheckBox)
        Me.pnlspeex.Controls.Add(Me.lblTransmit)
        Me.pnlspeex.Controls.Add(Me.speexTxInterval)
        Me.pnlspeex.Controls.Add(Me.lblquality)
        Me.pnlspeex.Controls.Add(Me.speexqualityTrackBar)
        Me.pnlspeex.Controls.Add(Me.speex32RadioButton)
        Me.pnlspeex.Controls.Add(Me.speex16RadioButton)
        Me.pnlspeex.Controls.Add(Me.speex8RadioButton)
        Me.pnlspeex.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlspeex.Location = New System.Drawing.Point(3, 73)
        Me.pnlspeex.Margin = New System.Windows.Forms.Padding(2)
        Me.pnlspeex.Name = "pnlspeex"
        Me.pnlspeex.Size = New System.Drawing.Size(428, 241)
        Me.pnlspeex.TabIndex = 4
        '
        'speexstereoCheckBox
        '
        Me.speexstereoCheckBox.AutoSize = True
        Me.speexstereoCheckBox.Location = New System.Drawing.Point(46, 129)
        Me.speexstereoCheckBox.Name = "speexstereoCheckBox"
        Me.speexstereoCheckBox.Size = New System.Drawing.Size(104, 17)
        Me.speexstereoCheckBox.TabIndex = 22
        Me.speexstereoCheckBox.Text = "Stereo Playback"
        Me.speexstereoCheckBox.UseVisualStyleBackColor = True
        '
        'lblTransmit
        '
        Me.lblTransmit.AutoSize = True
        Me.lblTransmit.Location = New System.Drawing.Point(42, 93)
        Me.lblTransmit.Name = "lblTransmit"
        Me.lblTransmit.Size = New System.Drawing.Size(84, 13)
        Me.lblTransmit.TabIndex = 20
        Me.lblTransmit.Text = "Transmit interval"
        '
        'speexTxInterval
        '
        Me.speexTxInterval.Increment = New Decimal(New Integer() {20, 0, 0, 0})
        Me.speexTxInterval.Location = New System.Drawing.Point(142, 91)
        Me.speexTxInterval.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.speexTxInterval.Minimum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.speexTxInterval.Name = "speexTxInterval"
        Me.speexTxInterval.Size = New System.Drawing.Size(120, 20)
        Me.speexTxInterval.TabIndex = 21
        Me.speexTxInterval.Value = New Decimal(New Integer() {40, 0, 0, 0})
        '
        'lblquality
        '
        Me.lblquality.AutoSize = True
        Me.lblquality.Location = New System.Drawing.Point(44, 51)
        Me.lblquality.Name = "lblquality"
        Me.lblquality.Size = New System.Drawing.Size(39, 13)
        Me.lblquality.TabIndex = 17
        Me.lblquality.Text = "Quality"
        '
        'speexqualityTrackBar
        '
        Me.speexqualityTrackBar.Location = New System.Drawing.Point(134, 44)
        Me.speexqualityTrackBar.Minimum = 1
        Me.speexqualityTrackBar.Name = "speexqualityTrackBar"
        Me.speexqualityTrackBar.Size = New System.Drawing.Size(104, 45)
        Me.speexqualityTrackBar.TabIndex = 20
        Me.speexqualityTrackBar.Value = 1
        '
        'speex32RadioButton
        '
        Me.speex32RadioButton.AutoSize = True
        Me.speex32RadioButton.Location = New System.Drawing.Point(200, 17)
        Me.speex32RadioButton.Name = "speex32RadioButton"
        Me.speex32RadioButton.Size = New System.Drawing.Size(60, 17)
        Me.speex32RadioButton.TabIndex = 19
        Me.speex32RadioButton.Text = "32 KHz"
        Me.speex32RadioButton.UseVisualStyleBackColor = True
        '
        'speex16RadioButton
        '
        Me.speex16RadioButton.AutoSize = True
        Me.speex16RadioButton.Checked = True
        Me.speex16RadioButton.Location = New System.Drawing.Point(119, 17)
        Me.speex16RadioButton.Name = "speex16RadioButton"
        Me.speex16RadioButton.Size = New System.Drawing.Size(60, 17)
        Me.speex16RadioButton.TabIndex = 18
        Me.speex16RadioButton.TabStop = True
        Me.speex16RadioButton.Text = "16 KHz"
        Me.speex16RadioButton.UseVisualStyleBackColor = True
        '
        'speex8RadioButton
        '
        Me.speex8RadioButton.AutoSize = True
        Me.speex8RadioButton.Location = New System.Drawing.Point(46, 17)
        Me.speex8RadioButton.Name = "speex8RadioButton"
        Me.speex8RadioButton.Size = New System.Drawing.Size(54, 17)
        Me.speex8RadioButton.TabIndex = 17
        Me.speex8RadioButton.Text = "8 KHz"
        Me.speex8RadioButton.UseVisualStyleBackColor = True
        '
        'pnlOpus
        '
        Me.pnlOpus.Controls.Add(Me.opusvbrconstraintCheckBox)
        Me.pnlOpus.Controls.Add(Me.opusvbrCheckBox)
        Me.pnlOpus.Controls.Add(Me.opusdtxCheckBox)
        Me.pnlOpus.Controls.Add(Me.opusfecCheckBox)
        Me.pnlOpus.Controls.Add(Me.opuscomplexityNumericUpDown)
        Me.pnlOpus.Controls.Add(Me.label15)
        Me.pnlOpus.Controls.Add(Me.opusaudioRadioButton)
        Me.pnlOpus.Controls.Add(Me.opusvoipRadioButton)
        Me.pnlOpus.Controls.Add(Me.opussamplerateComboBox)
        Me.pnlOpus.Controls.Add(Me.label12)
        Me.pnlOpus.Controls.Add(Me.label20)
        Me.pnlOpus.Controls.Add(Me.opusbitrateNumericUpDown)
        Me.pnlOpus.Controls.Add(Me.label21)
        Me.pnlOpus.Controls.Add(Me.opuschannelsComboBox)
        Me.pnlOpus.Controls.Add(Me.label22)
        Me.pnlOpus.Controls.Add(Me.opusTxIntervalNumericUpDown)
        Me.pnlOpus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlOpus.Location = New System.Drawing.Point(3, 16)
        Me.pnlOpus.Margin = New System.Windows.Forms.Padding(2)
        Me.pnlOpus.Name = "pnlOpus"
        Me.pnlOpus.Size = New System.Drawing.Size(428, 298)
        Me.pnlOpus.TabIndex = 4
        '
        'opusvbrconstraintCheckBox
        '
        Me.opusvbrconstraintCheckBox.AutoSize = True
        Me.opusvbrconstraintCheckBox.Location = New System.Drawing.Point(205, 131)
        Me.opusvbrconstraintCheckBox.Name = "opusvbrconstraintCheckBox"
        Me.opusvbrconstraintCheckBox.Size = New System.Drawing.Size(98, 17)
        Me.opusvbrconstraintCheckBox.TabIndex = 14
        Me.opusvbrconstraintCheckBox.Text = "VBR Constraint"
        Me.opusvbrconstraintCheckBox.UseVisualStyleBackColor = True
        '
        'opusvbrCheckBox
        '
        Me.opusvbrCheckBox.AutoSize = True
        Me.opusvbrCheckBox.Checked = True
        Me.opusvbrCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.opusvbrCheckBox.Location = New System.Drawing.Point(151, 131)
        Me.opusvbrCheckBox.Name = "opusvbrCheckBox"
        Me.opusvbrCheckBox.Size = New System.Drawing.Size(48, 17)
        Me.opusvbrCheckBox.TabIndex = 13
        Me.opusvbrCheckBox.Text = "VBR"
        Me.opusvbrCheckBox.UseVisualStyleBackColor = True
        '
        'opusdtxCheckBox
        '
        Me.opusdtxCheckBox.AutoSize = True
        Me.opusdtxCheckBox.Checked = True
        Me.opusdtxCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.opusdtxCheckBox.Location = New System.Drawing.Point(100, 131)
        Me.opusdtxCheckBox.Name = "opusdtxCheckBox"
        Me.opusdtxCheckBox.Size = New System.Drawing.Size(48, 17)
        Me.opusdtxCheckBox.TabIndex = 12
        Me.opusdtxCheckBox.Text = "DTX"
        Me.opusdtxCheckBox.UseVisualStyleBackColor = True
        '
        'opusfecCheckBox
        '
        Me.opusfecCheckBox.AutoSize = True
        Me.opusfecCheckBox.Checked = True
        Me.opusfecCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.opusfecCheckBox.Location = New System.Drawing.Point(48, 132)
        Me.opusfecCheckBox.Name = "opusfecCheckBox"
        Me.opusfecCheckBox.Size = New System.Drawing.Size(46, 17)
        Me.opusfecCheckBox.TabIndex = 11
        Me.opusfecCheckBox.Text = "FEC"
        Me.opusfecCheckBox.UseVisualStyleBackColor = True
        '
        'opuscomplexityNumericUpDown
        '
        Me.opuscomplexityNumericUpDown.Location = New System.Drawing.Point(141, 101)
        Me.opuscomplexityNumericUpDown.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.opuscomplexityNumericUpDown.Name = "opuscomplexityNumericUpDown"
        Me.opuscomplexityNumericUpDown.Size = New System.Drawing.Size(86, 20)
        Me.opuscomplexityNumericUpDown.TabIndex = 10
        Me.opuscomplexityNumericUpDown.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'label15
        '
        Me.label15.AutoSize = True
        Me.label15.Location = New System.Drawing.Point(44, 102)
        Me.label15.Name = "label15"
        Me.label15.Size = New System.Drawing.Size(57, 13)
        Me.label15.TabIndex = 29
        Me.label15.Text = "Complexity"
        '
        'opusaudioRadioButton
        '
        Me.opusaudioRadioButton.AutoSize = True
        Me.opusaudioRadioButton.Location = New System.Drawing.Point(141, 75)
        Me.opusaudioRadioButton.Name = "opusaudioRadioButton"
        Me.opusaudioRadioButton.Size = New System.Drawing.Size(52, 17)
        Me.opusaudioRadioButton.TabIndex = 9
        Me.opusaudioRadioButton.TabStop = True
        Me.opusaudioRadioButton.Text = "Audio"
        Me.opusaudioRadioButton.UseVisualStyleBackColor = True
        '
        'opusvoipRadioButton
        '
        Me.opusvoipRadioButton.AutoSize = True
        Me.opusvoipRadioButton.Checked = True
        Me.opusvoipRadioButton.Location = New System.Drawing.Point(48, 75)
        Me.opusvoipRadioButton.Name = "opusvoipRadioButton"
        Me.opusvoipRadioButton.Size = New System.Drawing.Size(48, 17)
        Me.opusvoipRadioButton.TabIndex = 8
        Me.opusvoipRadioButton.TabStop = True
        Me.opusvoipRadioButton.Text = "VoIP"
        Me.opusvoipRadioButton.UseVisualStyleBackColor = True
        '
        'opussamplerateComboBox
        '
        Me.opussamplerateComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.opussamplerateComboBox.FormattingEnabled = True
        Me.opussamplerateComboBox.Items.AddRange(New Object() {"8000", "12000", "16000", "24000", "48000"})
        Me.opussamplerateComboBox.Location = New System.Drawing.Point(141, 13)
        Me.opussamplerateComboBox.Name = "opussamplerateComboBox"
        Me.opussamplerateComboBox.Size = New System.Drawing.Size(86, 21)
        Me.opussamplerateComboBox.TabIndex = 6
        '
        'label12
        '
        Me.label12.AutoSize = True
        Me.label12.Location = New System.Drawing.Point(44, 17)
        Me.label12.Name = "label12"
        Me.label12.Size = New System.Drawing.Size(68, 13)
        Me.label12.TabIndex = 25
        Me.label12.Text = "Sample Rate"
        '
        'label20
        '
        Me.label20.AutoSize = True
        Me.label20.Location = New System.Drawing.Point(44, 162)
        Me.label20.Name = "label20"
        Me.label20.Size = New System.Drawing.Size(69, 13)
        Me.label20.TabIndex = 21
        Me.label20.Text = "Bitrate (kbps)"
        '
        'opusbitrateNumericUpDown
        '
        Me.opusbitrateNumericUpDown.Location = New System.Drawing.Point(146, 158)
        Me.opusbitrateNumericUpDown.Maximum = New Decimal(New Integer() {300, 0, 0, 0})
        Me.opusbitrateNumericUpDown.Minimum = New Decimal(New Integer() {32, 0, 0, 0})
        Me.opusbitrateNumericUpDown.Name = "opusbitrateNumericUpDown"
        Me.opusbitrateNumericUpDown.Size = New System.Drawing.Size(81, 20)
        Me.opusbitrateNumericUpDown.TabIndex = 15
        Me.opusbitrateNumericUpDown.Value = New Decimal(New Integer() {64, 0, 0, 0})
        '
        'label21
        '
        Me.label21.AutoSize = True
        Me.label21.Location = New System.Drawing.Point(44, 44)
        Me.label21.Name = "label21"
        Me.label21.Size = New System.Drawing.Size(81, 13)
        Me.label21.TabIndex = 19
        Me.label21.Text = "Audio Channels"
        '
        'opuschannelsComboBox
        '
        Me.opuschannelsComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.opuschannelsComboBox.FormattingEnabled = True
        Me.opuschannelsComboBox.Items.AddRange(New Object() {"Mono", "Stereo"})
        Me.opuschannelsComboBox.Location = New System.Drawing.Point(141, 41)
        Me.opuschannelsComboBox.Name = "opuschannelsComboBox"
        Me.opuschannelsComboBox.Size = New System.Drawing.Size(86, 21)
        Me.opuschannelsComboBox.TabIndex = 7
        '
        'label22
        '
        Me.label22.AutoSize = True
        Me.label22.Location = New System.Drawing.Point(44, 186)
        Me.label22.Name = "label22"
        Me.label22.Size = New System.Drawing.Size(84, 13)
        Me.label22.TabIndex = 23
        Me.label22.Text = "Transmit interval"
        '
        'opusTxIntervalNumericUpDown
        '
        Me.opusTxIntervalNumericUpDown.Increment = New Decimal(New Integer() {20, 0, 0, 0})
        Me.opusTxIntervalNumericUpDown.Location = New System.Drawing.Point(146, 184)
        Me.opusTxIntervalNumericUpDown.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.opusTxIntervalNumericUpDown.Minimum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.opusTxIntervalNumericUpDown.Name = "opusTxIntervalNumericUpDown"
        Me.opusTxIntervalNumericUpDown.Size = New System.Drawing.Size(120, 20)
        Me.opusTxIntervalNumericUpDown.TabIndex = 16
        Me.opusTxIntervalNumericUpDown.Value = New Decimal(New Integer() {40, 0, 0, 0})
        '
        'pnlspeexVBR
        '
        Me.pnlspeexVBR.Controls.Add(Me.speexvbrbitrateNumericUpDown)
        Me.pnlspeexVBR.Controls.Add(Me.label13)
        Me.pnlspeexVBR.Controls.Add(Me.speexvbrstereoCheckBox)
        Me.pnlspeexVBR.Controls.Add(Me.speexvbrdtxCheckBox)
        Me.pnlspeexVBR.Controls.Add(Me.speexvbrmaxbrNumericUpDown)
        Me.pnlspeexVBR.Controls.Add(Me.label18)
        Me.pnlspeexVBR.Controls.Add(Me.label16)
        Me.pnlspeexVBR.Controls.Add(Me.speexvbrTxInterval)
        Me.pnlspeexVBR.Controls.Add(Me.label17)
        Me.pnlspeexVBR.Controls.Add(Me.speexvbrqualityTrackBar)
        Me.pnlspeexVBR.Controls.Add(Me.speexvbruwbRadioButton)
        Me.pnlspeexVBR.Controls.Add(Me.speexvbrwbRadioButton)
        Me.pnlspeexVBR.Controls.Add(Me.speexvbrnbRadioButton)
        Me.pnlspeexVBR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlspeexVBR.Location = New System.Drawing.Point(3, 16)
        Me.pnlspeexVBR.Margin = New System.Windows.Forms.Padding(2)
        Me.pnlspeexVBR.Name = "pnlspeexVBR"
        Me.pnlspeexVBR.Size = New System.Drawing.Size(428, 298)
        Me.pnlspeexVBR.TabIndex = 4
        '
        'speexvbrbitrateNumericUpDown
        '
        Me.speexvbrbitrateNumericUpDown.Increment = New Decimal(New Integer() {4150, 0, 0, 0})
        Me.speexvbrbitrateNumericUpDown.Location = New System.Drawing.Point(143, 92)
        Me.speexvbrbitrateNumericUpDown.Maximum = New Decimal(New Integer() {44000, 0, 0, 0})
        Me.speexvbrbitrateNumericUpDown.Name = "speexvbrbitrateNumericUpDown"
        Me.speexvbrbitrateNumericUpDown.Size = New System.Drawing.Size(120, 20)
        Me.speexvbrbitrateNumericUpDown.TabIndex = 27
        '
        'label13
        '
        Me.label13.AutoSize = True
        Me.label13.Location = New System.Drawing.Point(44, 95)
        Me.label13.Name = "label13"
        Me.label13.Size = New System.Drawing.Size(37, 13)
        Me.label13.TabIndex = 28
        Me.label13.Text = "Bitrate"
        '
        'speexvbrstereoCheckBox
        '
        Me.speexvbrstereoCheckBox.AutoSize = True
        Me.speexvbrstereoCheckBox.Location = New System.Drawing.Point(47, 199)
        Me.speexvbrstereoCheckBox.Name = "speexvbrstereoCheckBox"
        Me.speexvbrstereoCheckBox.Size = New System.Drawing.Size(104, 17)
        Me.speexvbrstereoCheckBox.TabIndex = 31
        Me.speexvbrstereoCheckBox.Text = "Stereo Playback"
        Me.speexvbrstereoCheckBox.UseVisualStyleBackColor = True
        '
        'speexvbrdtxCheckBox
        '
        Me.speexvbrdtxCheckBox.AutoSize = True
        Me.speexvbrdtxCheckBox.Location = New System.Drawing.Point(47, 148)
        Me.speexvbrdtxCheckBox.Name = "speexvbrdtxCheckBox"
        Me.speexvbrdtxCheckBox.Size = New System.Drawing.Size(123, 17)
        Me.speexvbrdtxCheckBox.TabIndex = 29
        Me.speexvbrdtxCheckBox.Text = "Ignore silence (DTX)"
        Me.speexvbrdtxCheckBox.UseVisualStyleBackColor = True
        '
        'speexvbrmaxbrNumericUpDown
        '
        Me.speexvbrmaxbrNumericUpDown.Increment = New Decimal(New Integer() {4150, 0, 0, 0})
        Me.speexvbrmaxbrNumericUpDown.Location = New System.Drawing.Point(143, 119)
        Me.speexvbrmaxbrNumericUpDown.Maximum = New Decimal(New Integer() {44000, 0, 0, 0})
        Me.speexvbrmaxbrNumericUpDown.Name = "speexvbrmaxbrNumericUpDown"
        Me.speexvbrmaxbrNumericUpDown.Size = New System.Drawing.Size(120, 20)
        Me.speexvbrmaxbrNumericUpDown.TabIndex = 28
        '
        'label18
        '
        Me.label18.AutoSize = True
        Me.label18.Location = New System.Drawing.Point(44, 122)
        Me.label18.Name = "label18"
        Me.label18.Size = New System.Drawing.Size(59, 13)
        Me.label18.TabIndex = 22
        Me.label18.Text = "Max bitrate"
        '
        'label16
        '
        Me.label16.AutoSize = True
        Me.label16.Location = New System.Drawing.Point(44, 176)
        Me.label16.Name = "label16"
        Me.label16.Size = New System.Drawing.Size(84, 13)
        Me.label16.TabIndex = 25
        Me.label16.Text = "Transmit interval"
        '
        'speexvbrTxInterval
        '
        Me.speexvbrTxInterval.Increment = New Decimal(New Integer() {20, 0, 0, 0})
        Me.speexvbrTxInterval.Location = New System.Drawing.Point(143, 173)
        Me.speexvbrTxInterval.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.speexvbrTxInterval.Minimum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.speexvbrTxInterval.Name = "speexvbrTxInterval"
        Me.speexvbrTxInterval.Size = New System.Drawing.Size(120, 20)
        Me.speexvbrTxInterval.TabIndex = 30
        Me.speexvbrTxInterval.Value = New Decimal(New Integer() {40, 0, 0, 0})
        '
        'label17
        '
        Me.label17.AutoSize = True
        Me.label17.Location = New System.Drawing.Point(44, 52)
        Me.label17.Name = "label17"
        Me.label17.Size = New System.Drawing.Size(39, 13)
        Me.label17.TabIndex = 20
        Me.label17.Text = "Quality"
        '
        'speexvbrqualityTrackBar
        '
        Me.speexvbrqualityTrackBar.Location = New System.Drawing.Point(143, 45)
        Me.speexvbrqualityTrackBar.Minimum = 1
        Me.speexvbrqualityTrackBar.Name = "speexvbrqualityTrackBar"
        Me.speexvbrqualityTrackBar.Size = New System.Drawing.Size(104, 45)
        Me.speexvbrqualityTrackBar.TabIndex = 26
        Me.speexvbrqualityTrackBar.Value = 4
        '
        'speexvbruwbRadioButton
        '
        Me.speexvbruwbRadioButton.AutoSize = True
        Me.speexvbruwbRadioButton.Location = New System.Drawing.Point(191, 18)
        Me.speexvbruwbRadioButton.Name = "speexvbruwbRadioButton"
        Me.speexvbruwbRadioButton.Size = New System.Drawing.Size(60, 17)
        Me.speexvbruwbRadioButton.TabIndex = 25
        Me.speexvbruwbRadioButton.Text = "32 KHz"
        Me.speexvbruwbRadioButton.UseVisualStyleBackColor = True
        '
        'speexvbrwbRadioButton
        '
        Me.speexvbrwbRadioButton.AutoSize = True
        Me.speexvbrwbRadioButton.Checked = True
        Me.speexvbrwbRadioButton.Location = New System.Drawing.Point(122, 18)
        Me.speexvbrwbRadioButton.Name = "speexvbrwbRadioButton"
        Me.speexvbrwbRadioButton.Size = New System.Drawing.Size(60, 17)
        Me.speexvbrwbRadioButton.TabIndex = 24
        Me.speexvbrwbRadioButton.TabStop = True
        Me.speexvbrwbRadioButton.Text = "16 KHz"
        Me.speexvbrwbRadioButton.UseVisualStyleBackColor = True
        '
        'speexvbrnbRadioButton
        '
        Me.speexvbrnbRadioButton.AutoSize = True
        Me.speexvbrnbRadioButton.Location = New System.Drawing.Point(47, 18)
        Me.speexvbrnbRadioButton.Name = "speexvbrnbRadioButton"
        Me.speexvbrnbRadioButton.Size = New System.Drawing.Size(54, 17)
        Me.speexvbrnbRadioButton.TabIndex = 23
        Me.speexvbrnbRadioButton.Text = "8 KHz"
        Me.speexvbrnbRadioButton.UseVisualStyleBackColor = True
        '
        'gboxSoundSystem
        '
        Me.gboxSoundSystem.Controls.Add(Me.rdbWASAPI)
        Me.gboxSoundSystem.Controls.Add(Me.rdbWindowsMM)
        Me.gboxSoundSystem.Controls.Add(Me.rdbDirectSound)
        Me.gboxSoundSystem.Dock = System.Windows.Forms.DockStyle.Top
        Me.gboxSoundSystem.Location = New System.Drawing.Point(3, 3)
        Me.gboxSoundSystem.Name = "gboxSoundSystem"
        Me.gboxSoundSystem.Size = New System.Drawing.Size(434, 61)
        Me.gboxSoundSystem.TabIndex = 0
        Me.gboxSoundSystem.TabStop = False
        Me.gboxSoundSystem.Text = "Sound System"
        '
        'rdbWASAPI
        '
        Me.rdbWASAPI.AutoSize = True
        Me.rdbWASAPI.Checked = True
        Me.rdbWASAPI.Location = New System.Drawing.Point(32, 29)
        Me.rdbWASAPI.Name = "rdbWASAPI"
        Me.rdbWASAPI.Size = New System.Drawing.Size(67, 17)
        Me.rdbWASAPI.TabIndex = 0
        Me.rdbWASAPI.TabStop = True
        Me.rdbWASAPI.Text = "WASAPI"
        Me.rdbWASAPI.UseVisualStyleBackColor = True
        '
        'rdbWindowsMM
        '
        Me.rdbWindowsMM.AutoSize = True
        Me.rdbWindowsMM.Location = New System.Drawing.Point(252, 29)
        Me.rdbWindowsMM.Name = "rdbWindowsMM"
        Me.rdbWindowsMM.Size = New System.Drawing.Size(90, 17)
        Me.rdbWindowsMM.TabIndex = 2
        Me.rdbWindowsMM.Text = "Windows MM"
        Me.rdbWindowsMM.UseVisualStyleBackColor = True
        '
        'rdbDirectSound
        '
        Me.rdbDirectSound.AutoSize = True
        Me.rdbDirectSound.Location = New System.Drawing.Point(128, 29)
        Me.rdbDirectSound.Name = "rdbDirectSound"
        Me.rdbDirectSound.Size = New System.Drawing.Size(84, 17)
        Me.rdbDirectSound.TabIndex = 1
        Me.rdbDirectSound.Text = "DirectSound"
        Me.rdbDirectSound.UseVisualStyleBackColor = True
        '
        'frmSoundSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(440, 529)
        Me.Controls.Add(Me.pnlcenter)
        Me.Controls.Add(pnlbottom)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "frmSoundSettings"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Voice Chat Advanced Settings"
        pnloption.ResumeLayout(False)
        pnloption.PerformLayout()
        pnlbottom.ResumeLayout(False)
        Me.gboxGain.ResumeLayout(False)
        Me.gboxGain.PerformLayout()
        CType(Me.gainlevelTrackBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlcenter.ResumeLayout(False)
        Me.gboxAudioCodec.ResumeLayout(False)
        Me.pnlspeex.ResumeLayout(False)
        Me.pnlspeex.PerformLayout()
        CType(Me.speexTxInterval, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.speexqualityTrackBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlOpus.ResumeLayout(False)
        Me.pnlOpus.PerformLayout()
        CType(Me.opuscomplexityNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opusbitrateNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opusTxIntervalNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlspeexVBR.ResumeLayout(False)
        Me.pnlspeexVBR.PerformLayout()
        CType(Me.speexvbrbitrateNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.speexvbrmaxbrNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.speexvbrTxInterval, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.speexvbrqualityTrackBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gboxSoundSystem.ResumeLayout(False)
        Me.gboxSoundSystem.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlcenter As System.Windows.Forms.Panel
    Friend WithEvents pnlspeex As System.Windows.Forms.Panel
    Friend WithEvents pnlspeexVBR As System.Windows.Forms.Panel
    Friend WithEvents pnlOpus As System.Windows.Forms.Panel
    Private WithEvents speexstereoCheckBox As System.Windows.Forms.CheckBox
    Private WithEvents lblTransmit As System.Windows.Forms.Label
    Private WithEvents speexTxInterval As System.Windows.Forms.NumericUpDown
    Private WithEvents lblquality As System.Windows.Forms.Label
    Private WithEvents speexqualityTrackBar As System.Windows.Forms.TrackBar
    Private WithEvents speex32RadioButton As System.Windows.Forms.RadioButton
    Private WithEvents speex16RadioButton As System.Windows.Forms.RadioButton
    Private WithEvents speex8RadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents rdbSpeex As System.Windows.Forms.RadioButton
    Friend WithEvents rdbOpus As System.Windows.Forms.RadioButton
    Friend WithEvents rdbSpeexVBR As System.Windows.Forms.RadioButton
    Private WithEvents speexvbrbitrateNumericUpDown As System.Windows.Forms.NumericUpDown
    Private WithEvents label13 As System.Windows.Forms.Label
    Private WithEvents speexvbrstereoCheckBox As System.Windows.Forms.CheckBox
    Private WithEvents speexvbrdtxCheckBox As System.Windows.Forms.CheckBox
    Private WithEvents speexvbrmaxbrNumericUpDown As System.Windows.Forms.NumericUpDown
    Private WithEvents label18 As System.Windows.Forms.Label
    Private WithEvents label16 As System.Windows.Forms.Label
    Private WithEvents speexvbrTxInterval As System.Windows.Forms.NumericUpDown
    Private WithEvents label17 As System.Windows.Forms.Label
    Private WithEvents speexvbrqualityTrackBar As System.Windows.Forms.TrackBar
    Private WithEvents speexvbruwbRadioButton As System.Windows.Forms.RadioButton
    Private WithEvents speexvbrwbRadioButton As System.Windows.Forms.RadioButton
    Private WithEvents speexvbrnbRadioButton As System.Windows.Forms.RadioButton
    Private WithEvents opusvbrconstraintCheckBox As System.Windows.Forms.CheckBox
    Private WithEvents opusvbrCheckBox As System.Windows.Forms.CheckBox
    Private WithEvents opusdtxCheckBox As System.Windows.Forms.CheckBox
    Private WithEvents opusfecCheckBox As System.Windows.Forms.CheckBox
    Private WithEvents opuscomplexityNumericUpDown As System.Windows.Forms.NumericUpDown
    Private WithEvents label15 As System.Windows.Forms.Label
    Private WithEvents opusaudioRadioButton As System.Windows.Forms.RadioButton
    Private WithEvents opusvoipRadioButton As System.Windows.Forms.RadioButton
    Private WithEvents opussamplerateComboBox As System.Windows.Forms.ComboBox
    Private WithEvents label12 As System.Windows.Forms.Label
    Private WithEvents label20 As System.Windows.Forms.Label
    Private WithEvents opusbitrateNumericUpDown As System.Windows.Forms.NumericUpDown
    Private WithEvents label21 As System.Windows.Forms.Label
    Private WithEvents opuschannelsComboBox As System.Windows.Forms.ComboBox
    Private WithEvents label22 As System.Windows.Forms.Label
    Private WithEvents opusTxIntervalNumericUpDown As System.Windows.Forms.NumericUpDown
    Private WithEvents gboxGain As System.Windows.Forms.GroupBox
    Private WithEvents label11 As System.Windows.Forms.Label
    Private WithEvents gainlevelTrackBar As System.Windows.Forms.TrackBar
    Private WithEvents label10 As System.Windows.Forms.Label
    Private WithEvents agcCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnReset As System.Windows.Forms.Button
    Friend WithEvents gboxAudioCodec As System.Windows.Forms.GroupBox
    Friend WithEvents lblSep As System.Windows.Forms.Label
    Friend WithEvents gboxSoundSystem As System.Windows.Forms.GroupBox
    Private WithEvents rdbWASAPI As System.Windows.Forms.RadioButton
    Private WithEvents rdbWindowsMM As System.Windows.Forms.RadioButton
    Private WithEvents rdbDirectSound As System.Windows.Forms.RadioButton
End Class
