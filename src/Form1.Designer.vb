<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.gb_io = New System.Windows.Forms.GroupBox()
        Me.cb_counter_polling = New System.Windows.Forms.CheckBox()
        Me.bt_counter_clearall = New System.Windows.Forms.Button()
        Me.bt_counter_clear1 = New System.Windows.Forms.Button()
        Me.bt_counter_clear0 = New System.Windows.Forms.Button()
        Me.bt_counter_readall = New System.Windows.Forms.Button()
        Me.bt_counter_read1 = New System.Windows.Forms.Button()
        Me.bt_counter_read0 = New System.Windows.Forms.Button()
        Me.tb_interval = New System.Windows.Forms.TextBox()
        Me.tb_counter1 = New System.Windows.Forms.TextBox()
        Me.tb_counter0 = New System.Windows.Forms.TextBox()
        Me.lb_interval = New System.Windows.Forms.Label()
        Me.lb_counterall = New System.Windows.Forms.Label()
        Me.lb_counter1 = New System.Windows.Forms.Label()
        Me.lb_counter0 = New System.Windows.Forms.Label()
        Me.cb_input_polling = New System.Windows.Forms.CheckBox()
        Me.bt_inputs_read = New System.Windows.Forms.Button()
        Me.cb_input1 = New System.Windows.Forms.CheckBox()
        Me.cb_input0 = New System.Windows.Forms.CheckBox()
        Me.cb_output_polling = New System.Windows.Forms.CheckBox()
        Me.bt_outputs_read = New System.Windows.Forms.Button()
        Me.cb_Output1 = New System.Windows.Forms.CheckBox()
        Me.cb_output0 = New System.Windows.Forms.CheckBox()
        Me.gb_ccontrol = New System.Windows.Forms.GroupBox()
        Me.bt_disconnect = New System.Windows.Forms.Button()
        Me.bt_connect = New System.Windows.Forms.Button()
        Me.tb_password = New System.Windows.Forms.TextBox()
        Me.tb_port = New System.Windows.Forms.TextBox()
        Me.tb_ip = New System.Windows.Forms.TextBox()
        Me.lb_password = New System.Windows.Forms.Label()
        Me.lb_port = New System.Windows.Forms.Label()
        Me.lb_ip = New System.Windows.Forms.Label()
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Timer_polling = New System.Windows.Forms.Timer(Me.components)
        Me.gb_io.SuspendLayout()
        Me.gb_ccontrol.SuspendLayout()
        Me.StatusBar1.SuspendLayout()
        Me.SuspendLayout()
        '
        'gb_io
        '
        Me.gb_io.Controls.Add(Me.cb_counter_polling)
        Me.gb_io.Controls.Add(Me.bt_counter_clearall)
        Me.gb_io.Controls.Add(Me.bt_counter_clear1)
        Me.gb_io.Controls.Add(Me.bt_counter_clear0)
        Me.gb_io.Controls.Add(Me.bt_counter_readall)
        Me.gb_io.Controls.Add(Me.bt_counter_read1)
        Me.gb_io.Controls.Add(Me.bt_counter_read0)
        Me.gb_io.Controls.Add(Me.tb_interval)
        Me.gb_io.Controls.Add(Me.tb_counter1)
        Me.gb_io.Controls.Add(Me.tb_counter0)
        Me.gb_io.Controls.Add(Me.lb_interval)
        Me.gb_io.Controls.Add(Me.lb_counterall)
        Me.gb_io.Controls.Add(Me.lb_counter1)
        Me.gb_io.Controls.Add(Me.lb_counter0)
        Me.gb_io.Controls.Add(Me.cb_input_polling)
        Me.gb_io.Controls.Add(Me.bt_inputs_read)
        Me.gb_io.Controls.Add(Me.cb_input1)
        Me.gb_io.Controls.Add(Me.cb_input0)
        Me.gb_io.Controls.Add(Me.cb_output_polling)
        Me.gb_io.Controls.Add(Me.bt_outputs_read)
        Me.gb_io.Controls.Add(Me.cb_Output1)
        Me.gb_io.Controls.Add(Me.cb_output0)
        Me.gb_io.Enabled = False
        Me.gb_io.Location = New System.Drawing.Point(12, 12)
        Me.gb_io.Name = "gb_io"
        Me.gb_io.Size = New System.Drawing.Size(454, 131)
        Me.gb_io.TabIndex = 0
        Me.gb_io.TabStop = False
        Me.gb_io.Text = "Input / Output Control"
        '
        'cb_counter_polling
        '
        Me.cb_counter_polling.AutoSize = True
        Me.cb_counter_polling.Location = New System.Drawing.Point(327, 103)
        Me.cb_counter_polling.Name = "cb_counter_polling"
        Me.cb_counter_polling.Size = New System.Drawing.Size(57, 17)
        Me.cb_counter_polling.TabIndex = 21
        Me.cb_counter_polling.Text = "Polling"
        Me.cb_counter_polling.UseVisualStyleBackColor = True
        '
        'bt_counter_clearall
        '
        Me.bt_counter_clearall.Location = New System.Drawing.Point(385, 69)
        Me.bt_counter_clearall.Name = "bt_counter_clearall"
        Me.bt_counter_clearall.Size = New System.Drawing.Size(58, 24)
        Me.bt_counter_clearall.TabIndex = 20
        Me.bt_counter_clearall.Text = "Clear"
        Me.bt_counter_clearall.UseVisualStyleBackColor = True
        '
        'bt_counter_clear1
        '
        Me.bt_counter_clear1.Location = New System.Drawing.Point(385, 44)
        Me.bt_counter_clear1.Name = "bt_counter_clear1"
        Me.bt_counter_clear1.Size = New System.Drawing.Size(58, 24)
        Me.bt_counter_clear1.TabIndex = 19
        Me.bt_counter_clear1.Text = "Clear"
        Me.bt_counter_clear1.UseVisualStyleBackColor = True
        '
        'bt_counter_clear0
        '
        Me.bt_counter_clear0.Location = New System.Drawing.Point(386, 18)
        Me.bt_counter_clear0.Name = "bt_counter_clear0"
        Me.bt_counter_clear0.Size = New System.Drawing.Size(58, 24)
        Me.bt_counter_clear0.TabIndex = 18
        Me.bt_counter_clear0.Text = "Clear"
        Me.bt_counter_clear0.UseVisualStyleBackColor = True
        '
        'bt_counter_readall
        '
        Me.bt_counter_readall.Location = New System.Drawing.Point(321, 69)
        Me.bt_counter_readall.Name = "bt_counter_readall"
        Me.bt_counter_readall.Size = New System.Drawing.Size(58, 24)
        Me.bt_counter_readall.TabIndex = 17
        Me.bt_counter_readall.Text = "Read"
        Me.bt_counter_readall.UseVisualStyleBackColor = True
        '
        'bt_counter_read1
        '
        Me.bt_counter_read1.Location = New System.Drawing.Point(321, 44)
        Me.bt_counter_read1.Name = "bt_counter_read1"
        Me.bt_counter_read1.Size = New System.Drawing.Size(58, 24)
        Me.bt_counter_read1.TabIndex = 16
        Me.bt_counter_read1.Text = "Read"
        Me.bt_counter_read1.UseVisualStyleBackColor = True
        '
        'bt_counter_read0
        '
        Me.bt_counter_read0.Location = New System.Drawing.Point(322, 18)
        Me.bt_counter_read0.Name = "bt_counter_read0"
        Me.bt_counter_read0.Size = New System.Drawing.Size(58, 24)
        Me.bt_counter_read0.TabIndex = 15
        Me.bt_counter_read0.Text = "Read"
        Me.bt_counter_read0.UseVisualStyleBackColor = True
        '
        'tb_interval
        '
        Me.tb_interval.Location = New System.Drawing.Point(247, 99)
        Me.tb_interval.Name = "tb_interval"
        Me.tb_interval.Size = New System.Drawing.Size(68, 20)
        Me.tb_interval.TabIndex = 14
        Me.tb_interval.Text = "250"
        '
        'tb_counter1
        '
        Me.tb_counter1.Location = New System.Drawing.Point(247, 44)
        Me.tb_counter1.Name = "tb_counter1"
        Me.tb_counter1.Size = New System.Drawing.Size(68, 20)
        Me.tb_counter1.TabIndex = 13
        '
        'tb_counter0
        '
        Me.tb_counter0.Location = New System.Drawing.Point(247, 18)
        Me.tb_counter0.Name = "tb_counter0"
        Me.tb_counter0.Size = New System.Drawing.Size(68, 20)
        Me.tb_counter0.TabIndex = 12
        '
        'lb_interval
        '
        Me.lb_interval.AutoSize = True
        Me.lb_interval.Location = New System.Drawing.Point(179, 103)
        Me.lb_interval.Name = "lb_interval"
        Me.lb_interval.Size = New System.Drawing.Size(42, 13)
        Me.lb_interval.TabIndex = 11
        Me.lb_interval.Text = "Interval"
        '
        'lb_counterall
        '
        Me.lb_counterall.AutoSize = True
        Me.lb_counterall.Location = New System.Drawing.Point(179, 74)
        Me.lb_counterall.Name = "lb_counterall"
        Me.lb_counterall.Size = New System.Drawing.Size(57, 13)
        Me.lb_counterall.TabIndex = 10
        Me.lb_counterall.Text = "Counter all"
        '
        'lb_counter1
        '
        Me.lb_counter1.AutoSize = True
        Me.lb_counter1.Location = New System.Drawing.Point(179, 42)
        Me.lb_counter1.Name = "lb_counter1"
        Me.lb_counter1.Size = New System.Drawing.Size(53, 13)
        Me.lb_counter1.TabIndex = 9
        Me.lb_counter1.Text = "Counter 1"
        '
        'lb_counter0
        '
        Me.lb_counter0.AutoSize = True
        Me.lb_counter0.Location = New System.Drawing.Point(179, 20)
        Me.lb_counter0.Name = "lb_counter0"
        Me.lb_counter0.Size = New System.Drawing.Size(53, 13)
        Me.lb_counter0.TabIndex = 8
        Me.lb_counter0.Text = "Counter 0"
        '
        'cb_input_polling
        '
        Me.cb_input_polling.AutoSize = True
        Me.cb_input_polling.Location = New System.Drawing.Point(99, 102)
        Me.cb_input_polling.Name = "cb_input_polling"
        Me.cb_input_polling.Size = New System.Drawing.Size(57, 17)
        Me.cb_input_polling.TabIndex = 7
        Me.cb_input_polling.Text = "Polling"
        Me.cb_input_polling.UseVisualStyleBackColor = True
        '
        'bt_inputs_read
        '
        Me.bt_inputs_read.Location = New System.Drawing.Point(99, 65)
        Me.bt_inputs_read.Name = "bt_inputs_read"
        Me.bt_inputs_read.Size = New System.Drawing.Size(74, 31)
        Me.bt_inputs_read.TabIndex = 6
        Me.bt_inputs_read.Text = "Read Inputs"
        Me.bt_inputs_read.UseVisualStyleBackColor = True
        '
        'cb_input1
        '
        Me.cb_input1.AutoSize = True
        Me.cb_input1.Location = New System.Drawing.Point(99, 42)
        Me.cb_input1.Name = "cb_input1"
        Me.cb_input1.Size = New System.Drawing.Size(59, 17)
        Me.cb_input1.TabIndex = 5
        Me.cb_input1.Text = "Input 1"
        Me.cb_input1.UseVisualStyleBackColor = True
        '
        'cb_input0
        '
        Me.cb_input0.AutoSize = True
        Me.cb_input0.Location = New System.Drawing.Point(99, 19)
        Me.cb_input0.Name = "cb_input0"
        Me.cb_input0.Size = New System.Drawing.Size(59, 17)
        Me.cb_input0.TabIndex = 4
        Me.cb_input0.Text = "Input 0"
        Me.cb_input0.UseVisualStyleBackColor = True
        '
        'cb_output_polling
        '
        Me.cb_output_polling.AutoSize = True
        Me.cb_output_polling.Location = New System.Drawing.Point(17, 102)
        Me.cb_output_polling.Name = "cb_output_polling"
        Me.cb_output_polling.Size = New System.Drawing.Size(57, 17)
        Me.cb_output_polling.TabIndex = 3
        Me.cb_output_polling.Text = "Polling"
        Me.cb_output_polling.UseVisualStyleBackColor = True
        '
        'bt_outputs_read
        '
        Me.bt_outputs_read.Location = New System.Drawing.Point(17, 65)
        Me.bt_outputs_read.Name = "bt_outputs_read"
        Me.bt_outputs_read.Size = New System.Drawing.Size(76, 31)
        Me.bt_outputs_read.TabIndex = 2
        Me.bt_outputs_read.Text = "Read all"
        Me.bt_outputs_read.UseVisualStyleBackColor = True
        '
        'cb_Output1
        '
        Me.cb_Output1.AutoSize = True
        Me.cb_Output1.Location = New System.Drawing.Point(17, 42)
        Me.cb_Output1.Name = "cb_Output1"
        Me.cb_Output1.Size = New System.Drawing.Size(67, 17)
        Me.cb_Output1.TabIndex = 1
        Me.cb_Output1.Text = "Output 1"
        Me.cb_Output1.UseVisualStyleBackColor = True
        '
        'cb_output0
        '
        Me.cb_output0.AutoSize = True
        Me.cb_output0.Location = New System.Drawing.Point(17, 19)
        Me.cb_output0.Name = "cb_output0"
        Me.cb_output0.Size = New System.Drawing.Size(67, 17)
        Me.cb_output0.TabIndex = 0
        Me.cb_output0.Text = "Output 0"
        Me.cb_output0.UseVisualStyleBackColor = True
        '
        'gb_ccontrol
        '
        Me.gb_ccontrol.Controls.Add(Me.bt_disconnect)
        Me.gb_ccontrol.Controls.Add(Me.bt_connect)
        Me.gb_ccontrol.Controls.Add(Me.tb_password)
        Me.gb_ccontrol.Controls.Add(Me.tb_port)
        Me.gb_ccontrol.Controls.Add(Me.tb_ip)
        Me.gb_ccontrol.Controls.Add(Me.lb_password)
        Me.gb_ccontrol.Controls.Add(Me.lb_port)
        Me.gb_ccontrol.Controls.Add(Me.lb_ip)
        Me.gb_ccontrol.Location = New System.Drawing.Point(12, 149)
        Me.gb_ccontrol.Name = "gb_ccontrol"
        Me.gb_ccontrol.Size = New System.Drawing.Size(454, 84)
        Me.gb_ccontrol.TabIndex = 1
        Me.gb_ccontrol.TabStop = False
        Me.gb_ccontrol.Text = "Connection Control"
        '
        'bt_disconnect
        '
        Me.bt_disconnect.Enabled = False
        Me.bt_disconnect.Location = New System.Drawing.Point(348, 50)
        Me.bt_disconnect.Name = "bt_disconnect"
        Me.bt_disconnect.Size = New System.Drawing.Size(92, 23)
        Me.bt_disconnect.TabIndex = 7
        Me.bt_disconnect.Text = "Disonnect"
        Me.bt_disconnect.UseVisualStyleBackColor = True
        '
        'bt_connect
        '
        Me.bt_connect.Location = New System.Drawing.Point(350, 21)
        Me.bt_connect.Name = "bt_connect"
        Me.bt_connect.Size = New System.Drawing.Size(92, 23)
        Me.bt_connect.TabIndex = 6
        Me.bt_connect.Text = "Connect"
        Me.bt_connect.UseVisualStyleBackColor = True
        '
        'tb_password
        '
        Me.tb_password.Location = New System.Drawing.Point(200, 52)
        Me.tb_password.Name = "tb_password"
        Me.tb_password.Size = New System.Drawing.Size(142, 20)
        Me.tb_password.TabIndex = 5
        '
        'tb_port
        '
        Me.tb_port.Location = New System.Drawing.Point(131, 52)
        Me.tb_port.Name = "tb_port"
        Me.tb_port.Size = New System.Drawing.Size(55, 20)
        Me.tb_port.TabIndex = 4
        Me.tb_port.Text = "49153"
        '
        'tb_ip
        '
        Me.tb_ip.Location = New System.Drawing.Point(17, 52)
        Me.tb_ip.Name = "tb_ip"
        Me.tb_ip.Size = New System.Drawing.Size(103, 20)
        Me.tb_ip.TabIndex = 3
        '
        'lb_password
        '
        Me.lb_password.AutoSize = True
        Me.lb_password.Location = New System.Drawing.Point(202, 36)
        Me.lb_password.Name = "lb_password"
        Me.lb_password.Size = New System.Drawing.Size(53, 13)
        Me.lb_password.TabIndex = 2
        Me.lb_password.Text = "Password"
        '
        'lb_port
        '
        Me.lb_port.AutoSize = True
        Me.lb_port.Location = New System.Drawing.Point(128, 36)
        Me.lb_port.Name = "lb_port"
        Me.lb_port.Size = New System.Drawing.Size(26, 13)
        Me.lb_port.TabIndex = 1
        Me.lb_port.Text = "Port"
        '
        'lb_ip
        '
        Me.lb_ip.AutoSize = True
        Me.lb_ip.Location = New System.Drawing.Point(14, 36)
        Me.lb_ip.Name = "lb_ip"
        Me.lb_ip.Size = New System.Drawing.Size(58, 13)
        Me.lb_ip.TabIndex = 0
        Me.lb_ip.Text = "IP Address"
        '
        'StatusBar1
        '
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 242)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(479, 22)
        Me.StatusBar1.TabIndex = 2
        Me.StatusBar1.Text = "No Connection"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(88, 17)
        Me.ToolStripStatusLabel1.Text = "No Connection"
        '
        'Timer_polling
        '
        Me.Timer_polling.Interval = 250
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(479, 264)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.gb_ccontrol)
        Me.Controls.Add(Me.gb_io)
        Me.Name = "Form1"
        Me.Text = "Form1"
        Me.gb_io.ResumeLayout(False)
        Me.gb_io.PerformLayout()
        Me.gb_ccontrol.ResumeLayout(False)
        Me.gb_ccontrol.PerformLayout()
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents gb_io As System.Windows.Forms.GroupBox
    Friend WithEvents cb_Output1 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_output0 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_output_polling As System.Windows.Forms.CheckBox
    Friend WithEvents bt_outputs_read As System.Windows.Forms.Button
    Friend WithEvents lb_counter0 As System.Windows.Forms.Label
    Friend WithEvents cb_input_polling As System.Windows.Forms.CheckBox
    Friend WithEvents bt_inputs_read As System.Windows.Forms.Button
    Friend WithEvents cb_input1 As System.Windows.Forms.CheckBox
    Friend WithEvents cb_input0 As System.Windows.Forms.CheckBox
    Friend WithEvents lb_counterall As System.Windows.Forms.Label
    Friend WithEvents lb_counter1 As System.Windows.Forms.Label
    Friend WithEvents bt_counter_clearall As System.Windows.Forms.Button
    Friend WithEvents bt_counter_clear1 As System.Windows.Forms.Button
    Friend WithEvents bt_counter_clear0 As System.Windows.Forms.Button
    Friend WithEvents bt_counter_readall As System.Windows.Forms.Button
    Friend WithEvents bt_counter_read1 As System.Windows.Forms.Button
    Friend WithEvents bt_counter_read0 As System.Windows.Forms.Button
    Friend WithEvents tb_interval As System.Windows.Forms.TextBox
    Friend WithEvents tb_counter1 As System.Windows.Forms.TextBox
    Friend WithEvents tb_counter0 As System.Windows.Forms.TextBox
    Friend WithEvents lb_interval As System.Windows.Forms.Label
    Friend WithEvents cb_counter_polling As System.Windows.Forms.CheckBox
    Friend WithEvents gb_ccontrol As System.Windows.Forms.GroupBox
    Friend WithEvents lb_password As System.Windows.Forms.Label
    Friend WithEvents lb_port As System.Windows.Forms.Label
    Friend WithEvents lb_ip As System.Windows.Forms.Label
    Friend WithEvents bt_disconnect As System.Windows.Forms.Button
    Friend WithEvents bt_connect As System.Windows.Forms.Button
    Friend WithEvents tb_password As System.Windows.Forms.TextBox
    Friend WithEvents tb_port As System.Windows.Forms.TextBox
    Friend WithEvents tb_ip As System.Windows.Forms.TextBox
    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Timer_polling As System.Windows.Forms.Timer

End Class
