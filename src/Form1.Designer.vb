Partial Friend Class Form1
    Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip

    Public WithEvents CommandCancel As System.Windows.Forms.Button
	Public WithEvents CommandOK As System.Windows.Forms.Button
    Public WithEvents CommandCSV As System.Windows.Forms.Button
    Public WithEvents TextCSV As System.Windows.Forms.TextBox
    Public WithEvents CommandDOC4 As System.Windows.Forms.Button
    Public WithEvents CommandDOC3 As System.Windows.Forms.Button
    Public WithEvents CommandDOC2 As System.Windows.Forms.Button
    Public WithEvents TextDOC4 As System.Windows.Forms.TextBox
    Public WithEvents TextDOC3 As System.Windows.Forms.TextBox
    Public WithEvents TextDOC2 As System.Windows.Forms.TextBox
    Public WithEvents TextFAX4 As System.Windows.Forms.TextBox
    Public WithEvents TextFAX3 As System.Windows.Forms.TextBox
    Public WithEvents TextFAX2 As System.Windows.Forms.TextBox
	Public WithEvents CommandDOC1 As System.Windows.Forms.Button
	Public WithEvents TextDOC1 As System.Windows.Forms.TextBox
	Public WithEvents TextFAX1 As System.Windows.Forms.TextBox
	Public WithEvents OptionCSV As System.Windows.Forms.RadioButton
	Public WithEvents OptionINPUT As System.Windows.Forms.RadioButton
	Public WithEvents Line4 As System.Windows.Forms.Label
	Public WithEvents Line3 As System.Windows.Forms.Label
	Public WithEvents Line2 As System.Windows.Forms.Label
	Public WithEvents LabelDOC4 As System.Windows.Forms.Label
	Public WithEvents LabelDOC3 As System.Windows.Forms.Label
	Public WithEvents LabelDOC2 As System.Windows.Forms.Label
	Public WithEvents LabelFAX4 As System.Windows.Forms.Label
	Public WithEvents LabelFAX3 As System.Windows.Forms.Label
	Public WithEvents LabelFAX2 As System.Windows.Forms.Label
	Public WithEvents Line1 As System.Windows.Forms.Label
	Public WithEvents LabelDOC1 As System.Windows.Forms.Label
	Public WithEvents LabelFAX1 As System.Windows.Forms.Label
	Public WithEvents SFCSSendFax1 As AxSFCSLib.AxSFCSSendFax
	Public WithEvents SFCSEnv1 As AxSFCSLib.AxSFCSEnv
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。
	'コード エディタを使用して変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form1))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.CommandCancel = New System.Windows.Forms.Button()
        Me.CommandOK = New System.Windows.Forms.Button()
        Me.CommandCSV = New System.Windows.Forms.Button()
        Me.TextCSV = New System.Windows.Forms.TextBox()
        Me.CommandDOC4 = New System.Windows.Forms.Button()
        Me.CommandDOC3 = New System.Windows.Forms.Button()
        Me.CommandDOC2 = New System.Windows.Forms.Button()
        Me.TextDOC4 = New System.Windows.Forms.TextBox()
        Me.TextDOC3 = New System.Windows.Forms.TextBox()
        Me.TextDOC2 = New System.Windows.Forms.TextBox()
        Me.TextFAX4 = New System.Windows.Forms.TextBox()
        Me.TextFAX3 = New System.Windows.Forms.TextBox()
        Me.TextFAX2 = New System.Windows.Forms.TextBox()
        Me.CommandDOC1 = New System.Windows.Forms.Button()
        Me.TextDOC1 = New System.Windows.Forms.TextBox()
        Me.TextFAX1 = New System.Windows.Forms.TextBox()
        Me.OptionCSV = New System.Windows.Forms.RadioButton()
        Me.OptionINPUT = New System.Windows.Forms.RadioButton()
        Me.Line4 = New System.Windows.Forms.Label()
        Me.Line3 = New System.Windows.Forms.Label()
        Me.Line2 = New System.Windows.Forms.Label()
        Me.LabelDOC4 = New System.Windows.Forms.Label()
        Me.LabelDOC3 = New System.Windows.Forms.Label()
        Me.LabelDOC2 = New System.Windows.Forms.Label()
        Me.LabelFAX4 = New System.Windows.Forms.Label()
        Me.LabelFAX3 = New System.Windows.Forms.Label()
        Me.LabelFAX2 = New System.Windows.Forms.Label()
        Me.Line1 = New System.Windows.Forms.Label()
        Me.LabelDOC1 = New System.Windows.Forms.Label()
        Me.LabelFAX1 = New System.Windows.Forms.Label()
        Me.SFCSSendFax1 = New AxSFCSLib.AxSFCSSendFax()
        Me.SFCSEnv1 = New AxSFCSLib.AxSFCSEnv()
        CType(Me.SFCSSendFax1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SFCSEnv1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CommandCancel
        '
        Me.CommandCancel.BackColor = System.Drawing.SystemColors.Control
        Me.CommandCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandCancel.Location = New System.Drawing.Point(512, 296)
        Me.CommandCancel.Name = "CommandCancel"
        Me.CommandCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandCancel.Size = New System.Drawing.Size(89, 25)
        Me.CommandCancel.TabIndex = 25
        Me.CommandCancel.Text = "キャンセル"
        '
        'CommandOK
        '
        Me.CommandOK.BackColor = System.Drawing.SystemColors.Control
        Me.CommandOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandOK.Location = New System.Drawing.Point(16, 280)
        Me.CommandOK.Name = "CommandOK"
        Me.CommandOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandOK.Size = New System.Drawing.Size(113, 41)
        Me.CommandOK.TabIndex = 24
        Me.CommandOK.Text = "ＦＡＸ送信(&G)"
        '
        'CommandCSV
        '
        Me.CommandCSV.BackColor = System.Drawing.SystemColors.Control
        Me.CommandCSV.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandCSV.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandCSV.Location = New System.Drawing.Point(368, 232)
        Me.CommandCSV.Name = "CommandCSV"
        Me.CommandCSV.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandCSV.Size = New System.Drawing.Size(25, 17)
        Me.CommandCSV.TabIndex = 23
        Me.CommandCSV.Text = "..."
        '
        'TextCSV
        '
        Me.TextCSV.AcceptsReturn = True
        Me.TextCSV.AutoSize = False
        Me.TextCSV.BackColor = System.Drawing.SystemColors.Window
        Me.TextCSV.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextCSV.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextCSV.Location = New System.Drawing.Point(32, 232)
        Me.TextCSV.MaxLength = 0
        Me.TextCSV.Name = "TextCSV"
        Me.TextCSV.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextCSV.Size = New System.Drawing.Size(329, 18)
        Me.TextCSV.TabIndex = 22
        Me.TextCSV.Text = ""
        '
        'CommandDOC4
        '
        Me.CommandDOC4.BackColor = System.Drawing.SystemColors.Control
        Me.CommandDOC4.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandDOC4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandDOC4.Location = New System.Drawing.Point(560, 144)
        Me.CommandDOC4.Name = "CommandDOC4"
        Me.CommandDOC4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandDOC4.Size = New System.Drawing.Size(25, 17)
        Me.CommandDOC4.TabIndex = 20
        Me.CommandDOC4.Text = "..."
        '
        'CommandDOC3
        '
        Me.CommandDOC3.BackColor = System.Drawing.SystemColors.Control
        Me.CommandDOC3.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandDOC3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandDOC3.Location = New System.Drawing.Point(560, 112)
        Me.CommandDOC3.Name = "CommandDOC3"
        Me.CommandDOC3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandDOC3.Size = New System.Drawing.Size(25, 17)
        Me.CommandDOC3.TabIndex = 15
        Me.CommandDOC3.Text = "..."
        '
        'CommandDOC2
        '
        Me.CommandDOC2.BackColor = System.Drawing.SystemColors.Control
        Me.CommandDOC2.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandDOC2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandDOC2.Location = New System.Drawing.Point(560, 80)
        Me.CommandDOC2.Name = "CommandDOC2"
        Me.CommandDOC2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandDOC2.Size = New System.Drawing.Size(25, 17)
        Me.CommandDOC2.TabIndex = 10
        Me.CommandDOC2.Text = "..."
        '
        'TextDOC4
        '
        Me.TextDOC4.AcceptsReturn = True
        Me.TextDOC4.AutoSize = False
        Me.TextDOC4.BackColor = System.Drawing.SystemColors.Window
        Me.TextDOC4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextDOC4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextDOC4.Location = New System.Drawing.Point(336, 144)
        Me.TextDOC4.MaxLength = 0
        Me.TextDOC4.Name = "TextDOC4"
        Me.TextDOC4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextDOC4.Size = New System.Drawing.Size(217, 18)
        Me.TextDOC4.TabIndex = 19
        Me.TextDOC4.Text = ""
        '
        'TextDOC3
        '
        Me.TextDOC3.AcceptsReturn = True
        Me.TextDOC3.AutoSize = False
        Me.TextDOC3.BackColor = System.Drawing.SystemColors.Window
        Me.TextDOC3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextDOC3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextDOC3.Location = New System.Drawing.Point(336, 112)
        Me.TextDOC3.MaxLength = 0
        Me.TextDOC3.Name = "TextDOC3"
        Me.TextDOC3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextDOC3.Size = New System.Drawing.Size(217, 18)
        Me.TextDOC3.TabIndex = 14
        Me.TextDOC3.Text = ""
        '
        'TextDOC2
        '
        Me.TextDOC2.AcceptsReturn = True
        Me.TextDOC2.AutoSize = False
        Me.TextDOC2.BackColor = System.Drawing.SystemColors.Window
        Me.TextDOC2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextDOC2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextDOC2.Location = New System.Drawing.Point(336, 80)
        Me.TextDOC2.MaxLength = 0
        Me.TextDOC2.Name = "TextDOC2"
        Me.TextDOC2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextDOC2.Size = New System.Drawing.Size(217, 18)
        Me.TextDOC2.TabIndex = 9
        Me.TextDOC2.Text = ""
        '
        'TextFAX4
        '
        Me.TextFAX4.AcceptsReturn = True
        Me.TextFAX4.AutoSize = False
        Me.TextFAX4.BackColor = System.Drawing.SystemColors.Window
        Me.TextFAX4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextFAX4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextFAX4.Location = New System.Drawing.Point(120, 144)
        Me.TextFAX4.MaxLength = 0
        Me.TextFAX4.Name = "TextFAX4"
        Me.TextFAX4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextFAX4.Size = New System.Drawing.Size(129, 18)
        Me.TextFAX4.TabIndex = 17
        Me.TextFAX4.Text = ""
        '
        'TextFAX3
        '
        Me.TextFAX3.AcceptsReturn = True
        Me.TextFAX3.AutoSize = False
        Me.TextFAX3.BackColor = System.Drawing.SystemColors.Window
        Me.TextFAX3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextFAX3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextFAX3.Location = New System.Drawing.Point(120, 112)
        Me.TextFAX3.MaxLength = 0
        Me.TextFAX3.Name = "TextFAX3"
        Me.TextFAX3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextFAX3.Size = New System.Drawing.Size(129, 18)
        Me.TextFAX3.TabIndex = 12
        Me.TextFAX3.Text = ""
        '
        'TextFAX2
        '
        Me.TextFAX2.AcceptsReturn = True
        Me.TextFAX2.AutoSize = False
        Me.TextFAX2.BackColor = System.Drawing.SystemColors.Window
        Me.TextFAX2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextFAX2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextFAX2.Location = New System.Drawing.Point(120, 80)
        Me.TextFAX2.MaxLength = 0
        Me.TextFAX2.Name = "TextFAX2"
        Me.TextFAX2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextFAX2.Size = New System.Drawing.Size(129, 18)
        Me.TextFAX2.TabIndex = 7
        Me.TextFAX2.Text = ""
        '
        'CommandDOC1
        '
        Me.CommandDOC1.BackColor = System.Drawing.SystemColors.Control
        Me.CommandDOC1.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandDOC1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandDOC1.Location = New System.Drawing.Point(560, 48)
        Me.CommandDOC1.Name = "CommandDOC1"
        Me.CommandDOC1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandDOC1.Size = New System.Drawing.Size(25, 17)
        Me.CommandDOC1.TabIndex = 5
        Me.CommandDOC1.Text = "..."
        '
        'TextDOC1
        '
        Me.TextDOC1.AcceptsReturn = True
        Me.TextDOC1.AutoSize = False
        Me.TextDOC1.BackColor = System.Drawing.SystemColors.Window
        Me.TextDOC1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextDOC1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextDOC1.Location = New System.Drawing.Point(336, 48)
        Me.TextDOC1.MaxLength = 0
        Me.TextDOC1.Name = "TextDOC1"
        Me.TextDOC1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextDOC1.Size = New System.Drawing.Size(217, 18)
        Me.TextDOC1.TabIndex = 4
        Me.TextDOC1.Text = ""
        '
        'TextFAX1
        '
        Me.TextFAX1.AcceptsReturn = True
        Me.TextFAX1.AutoSize = False
        Me.TextFAX1.BackColor = System.Drawing.SystemColors.Window
        Me.TextFAX1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextFAX1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextFAX1.Location = New System.Drawing.Point(120, 48)
        Me.TextFAX1.MaxLength = 0
        Me.TextFAX1.Name = "TextFAX1"
        Me.TextFAX1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextFAX1.Size = New System.Drawing.Size(129, 18)
        Me.TextFAX1.TabIndex = 2
        Me.TextFAX1.Text = ""
        '
        'OptionCSV
        '
        Me.OptionCSV.BackColor = System.Drawing.SystemColors.Control
        Me.OptionCSV.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptionCSV.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OptionCSV.Location = New System.Drawing.Point(8, 192)
        Me.OptionCSV.Name = "OptionCSV"
        Me.OptionCSV.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptionCSV.Size = New System.Drawing.Size(145, 15)
        Me.OptionCSV.TabIndex = 21
        Me.OptionCSV.TabStop = True
        Me.OptionCSV.Text = "CSVファイル指定(&S)"
        '
        'OptionINPUT
        '
        Me.OptionINPUT.BackColor = System.Drawing.SystemColors.Control
        Me.OptionINPUT.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptionINPUT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OptionINPUT.Location = New System.Drawing.Point(8, 8)
        Me.OptionINPUT.Name = "OptionINPUT"
        Me.OptionINPUT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptionINPUT.Size = New System.Drawing.Size(105, 15)
        Me.OptionINPUT.TabIndex = 0
        Me.OptionINPUT.TabStop = True
        Me.OptionINPUT.Text = "入力指定(&I)"
        '
        'Line4
        '
        Me.Line4.BackColor = System.Drawing.SystemColors.WindowText
        Me.Line4.Location = New System.Drawing.Point(8, 264)
        Me.Line4.Name = "Line4"
        Me.Line4.Size = New System.Drawing.Size(600, 1)
        Me.Line4.TabIndex = 26
        '
        'Line3
        '
        Me.Line3.BackColor = System.Drawing.SystemColors.WindowText
        Me.Line3.Location = New System.Drawing.Point(8, 216)
        Me.Line3.Name = "Line3"
        Me.Line3.Size = New System.Drawing.Size(600, 1)
        Me.Line3.TabIndex = 27
        '
        'Line2
        '
        Me.Line2.BackColor = System.Drawing.SystemColors.WindowText
        Me.Line2.Location = New System.Drawing.Point(8, 176)
        Me.Line2.Name = "Line2"
        Me.Line2.Size = New System.Drawing.Size(600, 1)
        Me.Line2.TabIndex = 28
        '
        'LabelDOC4
        '
        Me.LabelDOC4.BackColor = System.Drawing.SystemColors.Control
        Me.LabelDOC4.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelDOC4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelDOC4.Location = New System.Drawing.Point(264, 144)
        Me.LabelDOC4.Name = "LabelDOC4"
        Me.LabelDOC4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelDOC4.Size = New System.Drawing.Size(65, 18)
        Me.LabelDOC4.TabIndex = 18
        Me.LabelDOC4.Text = "ファイル(&D)："
        '
        'LabelDOC3
        '
        Me.LabelDOC3.BackColor = System.Drawing.SystemColors.Control
        Me.LabelDOC3.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelDOC3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelDOC3.Location = New System.Drawing.Point(264, 112)
        Me.LabelDOC3.Name = "LabelDOC3"
        Me.LabelDOC3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelDOC3.Size = New System.Drawing.Size(65, 18)
        Me.LabelDOC3.TabIndex = 13
        Me.LabelDOC3.Text = "ファイル(&C)："
        '
        'LabelDOC2
        '
        Me.LabelDOC2.BackColor = System.Drawing.SystemColors.Control
        Me.LabelDOC2.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelDOC2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelDOC2.Location = New System.Drawing.Point(264, 80)
        Me.LabelDOC2.Name = "LabelDOC2"
        Me.LabelDOC2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelDOC2.Size = New System.Drawing.Size(65, 18)
        Me.LabelDOC2.TabIndex = 8
        Me.LabelDOC2.Text = "ファイル(&B)："
        '
        'LabelFAX4
        '
        Me.LabelFAX4.BackColor = System.Drawing.SystemColors.Control
        Me.LabelFAX4.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelFAX4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelFAX4.Location = New System.Drawing.Point(32, 144)
        Me.LabelFAX4.Name = "LabelFAX4"
        Me.LabelFAX4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelFAX4.Size = New System.Drawing.Size(89, 18)
        Me.LabelFAX4.TabIndex = 16
        Me.LabelFAX4.Text = "４．FAX番号(&4)："
        '
        'LabelFAX3
        '
        Me.LabelFAX3.BackColor = System.Drawing.SystemColors.Control
        Me.LabelFAX3.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelFAX3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelFAX3.Location = New System.Drawing.Point(32, 112)
        Me.LabelFAX3.Name = "LabelFAX3"
        Me.LabelFAX3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelFAX3.Size = New System.Drawing.Size(89, 18)
        Me.LabelFAX3.TabIndex = 11
        Me.LabelFAX3.Text = "３．FAX番号(&3)："
        '
        'LabelFAX2
        '
        Me.LabelFAX2.BackColor = System.Drawing.SystemColors.Control
        Me.LabelFAX2.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelFAX2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelFAX2.Location = New System.Drawing.Point(32, 80)
        Me.LabelFAX2.Name = "LabelFAX2"
        Me.LabelFAX2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelFAX2.Size = New System.Drawing.Size(89, 18)
        Me.LabelFAX2.TabIndex = 6
        Me.LabelFAX2.Text = "２．FAX番号(&2)："
        '
        'Line1
        '
        Me.Line1.BackColor = System.Drawing.SystemColors.WindowText
        Me.Line1.Location = New System.Drawing.Point(8, 32)
        Me.Line1.Name = "Line1"
        Me.Line1.Size = New System.Drawing.Size(600, 1)
        Me.Line1.TabIndex = 29
        '
        'LabelDOC1
        '
        Me.LabelDOC1.BackColor = System.Drawing.SystemColors.Control
        Me.LabelDOC1.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelDOC1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelDOC1.Location = New System.Drawing.Point(264, 48)
        Me.LabelDOC1.Name = "LabelDOC1"
        Me.LabelDOC1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelDOC1.Size = New System.Drawing.Size(65, 18)
        Me.LabelDOC1.TabIndex = 3
        Me.LabelDOC1.Text = "ファイル(&A)："
        '
        'LabelFAX1
        '
        Me.LabelFAX1.BackColor = System.Drawing.SystemColors.Control
        Me.LabelFAX1.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelFAX1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelFAX1.Location = New System.Drawing.Point(32, 48)
        Me.LabelFAX1.Name = "LabelFAX1"
        Me.LabelFAX1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelFAX1.Size = New System.Drawing.Size(89, 18)
        Me.LabelFAX1.TabIndex = 1
        Me.LabelFAX1.Text = "１．FAX番号(&1)："
        '
        'SFCSSendFax1
        '
        Me.SFCSSendFax1.Enabled = True
        Me.SFCSSendFax1.Location = New System.Drawing.Point(184, 288)
        Me.SFCSSendFax1.Name = "SFCSSendFax1"
        Me.SFCSSendFax1.OcxState = CType(resources.GetObject("SFCSSendFax1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.SFCSSendFax1.Size = New System.Drawing.Size(33, 33)
        Me.SFCSSendFax1.TabIndex = 30
        '
        'SFCSEnv1
        '
        Me.SFCSEnv1.Enabled = True
        Me.SFCSEnv1.Location = New System.Drawing.Point(144, 288)
        Me.SFCSEnv1.Name = "SFCSEnv1"
        Me.SFCSEnv1.OcxState = CType(resources.GetObject("SFCSEnv1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.SFCSEnv1.Size = New System.Drawing.Size(33, 33)
        Me.SFCSEnv1.TabIndex = 31
        '
        'Form1
        '
        Me.AcceptButton = Me.CommandOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(617, 336)
        Me.Controls.Add(Me.CommandCancel)
        Me.Controls.Add(Me.CommandOK)
        Me.Controls.Add(Me.CommandCSV)
        Me.Controls.Add(Me.TextCSV)
        Me.Controls.Add(Me.CommandDOC4)
        Me.Controls.Add(Me.CommandDOC3)
        Me.Controls.Add(Me.CommandDOC2)
        Me.Controls.Add(Me.TextDOC4)
        Me.Controls.Add(Me.TextDOC3)
        Me.Controls.Add(Me.TextDOC2)
        Me.Controls.Add(Me.TextFAX4)
        Me.Controls.Add(Me.TextFAX3)
        Me.Controls.Add(Me.TextFAX2)
        Me.Controls.Add(Me.CommandDOC1)
        Me.Controls.Add(Me.TextDOC1)
        Me.Controls.Add(Me.TextFAX1)
        Me.Controls.Add(Me.OptionCSV)
        Me.Controls.Add(Me.OptionINPUT)
        Me.Controls.Add(Me.Line4)
        Me.Controls.Add(Me.Line3)
        Me.Controls.Add(Me.Line2)
        Me.Controls.Add(Me.LabelDOC4)
        Me.Controls.Add(Me.LabelDOC3)
        Me.Controls.Add(Me.LabelDOC2)
        Me.Controls.Add(Me.LabelFAX4)
        Me.Controls.Add(Me.LabelFAX3)
        Me.Controls.Add(Me.LabelFAX2)
        Me.Controls.Add(Me.Line1)
        Me.Controls.Add(Me.LabelDOC1)
        Me.Controls.Add(Me.LabelFAX1)
        Me.Controls.Add(Me.SFCSSendFax1)
        Me.Controls.Add(Me.SFCSEnv1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Location = New System.Drawing.Point(4, 30)
        Me.Name = "Form1"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "異文書同報"
        CType(Me.SFCSSendFax1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SFCSEnv1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
