Imports Microsoft.VisualBasic.Compatibility
Partial Class EndUser_Window
	Inherits System.Windows.Forms.Form

	Public WithEvents vPos_scroll As Compatibility.VB6.VScrollBarArray
	Public WithEvents vPos_increment As Compatibility.VB6.ButtonArray
	Public WithEvents vPos_decrement As Compatibility.VB6.ButtonArray
	Public WithEvents hPos_scroll As Compatibility.VB6.HScrollBarArray
	Public WithEvents StartStopButton As System.Windows.Forms.Button
	Public WithEvents hPos_increment As Compatibility.VB6.ButtonArray
	Public WithEvents hPos_decrement As Compatibility.VB6.ButtonArray
	Public WithEvents Box As Compatibility.VB6.PictureBoxArray
	Public WithEvents _vPos_increment_0 As System.Windows.Forms.Button
	Public WithEvents Notes As System.Windows.Forms.TextBox
	Public WithEvents _vPos_increment_2 As System.Windows.Forms.Button
	Public WithEvents _vPos_decrement_2 As System.Windows.Forms.Button
	Public WithEvents _Box_2 As System.Windows.Forms.PictureBox
	Public WithEvents _vPos_scroll_2 As System.Windows.Forms.VScrollBar
	Public WithEvents _vPos_increment_1 As System.Windows.Forms.Button
	Public WithEvents _hPos_scroll_2 As System.Windows.Forms.HScrollBar
	Public WithEvents _hPos_decrement_2 As System.Windows.Forms.Button
	Public WithEvents _hPos_increment_2 As System.Windows.Forms.Button
	Public WithEvents _vPos_decrement_1 As System.Windows.Forms.Button
	Public WithEvents Help_button As System.Windows.Forms.Button
	Public WithEvents _hPos_increment_1 As System.Windows.Forms.Button
	Public WithEvents _hPos_decrement_1 As System.Windows.Forms.Button
	Public WithEvents _hPos_scroll_1 As System.Windows.Forms.HScrollBar
	Public WithEvents _Box_0 As System.Windows.Forms.PictureBox
	Public WithEvents Exit_button As System.Windows.Forms.Button
	Public WithEvents Print_button As System.Windows.Forms.Button
	Public WithEvents _hPos_scroll_0 As System.Windows.Forms.HScrollBar
	Public WithEvents Channels_Button As System.Windows.Forms.Button
	Public WithEvents Setup_Button As System.Windows.Forms.Button
	Public WithEvents _vPos_scroll_0 As System.Windows.Forms.VScrollBar
	Public WithEvents load_button As System.Windows.Forms.Button
	Public WithEvents Save_button As System.Windows.Forms.Button
	Public WithEvents _vPos_scroll_1 As System.Windows.Forms.VScrollBar
	Public WithEvents _hPos_decrement_0 As System.Windows.Forms.Button
	Public WithEvents _vPos_decrement_0 As System.Windows.Forms.Button
	Public WithEvents _Box_1 As System.Windows.Forms.PictureBox
	Public WithEvents _hPos_increment_0 As System.Windows.Forms.Button
	Private components As System.ComponentModel.IContainer

	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub

	'Windows Form Designer requires the following procedure
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me._vPos_increment_2 = New System.Windows.Forms.Button
		Me._vPos_decrement_2 = New System.Windows.Forms.Button
		Me._Box_2 = New System.Windows.Forms.PictureBox
		Me._vPos_scroll_2 = New System.Windows.Forms.VScrollBar
		Me._hPos_scroll_2 = New System.Windows.Forms.HScrollBar
		Me._hPos_decrement_2 = New System.Windows.Forms.Button
		Me._hPos_increment_2 = New System.Windows.Forms.Button
		Me.Help_button = New System.Windows.Forms.Button
		Me._hPos_increment_1 = New System.Windows.Forms.Button
		Me._hPos_decrement_1 = New System.Windows.Forms.Button
		Me._hPos_scroll_1 = New System.Windows.Forms.HScrollBar
		Me.Exit_button = New System.Windows.Forms.Button
		Me.Print_button = New System.Windows.Forms.Button
		Me.Channels_Button = New System.Windows.Forms.Button
		Me.Setup_Button = New System.Windows.Forms.Button
		Me.load_button = New System.Windows.Forms.Button
		Me.Save_button = New System.Windows.Forms.Button
		Me.StartStopButton = New System.Windows.Forms.Button
		Me._vPos_scroll_1 = New System.Windows.Forms.VScrollBar
		Me._vPos_decrement_0 = New System.Windows.Forms.Button
		Me._Box_1 = New System.Windows.Forms.PictureBox
		Me._hPos_increment_0 = New System.Windows.Forms.Button
		Me._hPos_decrement_0 = New System.Windows.Forms.Button
		Me._vPos_scroll_0 = New System.Windows.Forms.VScrollBar
		Me._hPos_scroll_0 = New System.Windows.Forms.HScrollBar
		Me._Box_0 = New System.Windows.Forms.PictureBox
		Me._vPos_decrement_1 = New System.Windows.Forms.Button
		Me._vPos_increment_1 = New System.Windows.Forms.Button
		Me.Notes = New System.Windows.Forms.TextBox
		Me._vPos_increment_0 = New System.Windows.Forms.Button
		Me.Box = New Compatibility.VB6.PictureBoxArray(components)
		Me.hPos_decrement = New Compatibility.VB6.ButtonArray(components)
		Me.hPos_increment = New Compatibility.VB6.ButtonArray(components)
		Me.hPos_scroll = New Compatibility.VB6.HScrollBarArray(components)
		Me.vPos_decrement = New Compatibility.VB6.ButtonArray(components)
		Me.vPos_increment = New Compatibility.VB6.ButtonArray(components)
		Me.vPos_scroll = New Compatibility.VB6.VScrollBarArray(components)
		CType(Me.Box, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.hPos_decrement, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.hPos_increment, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.hPos_scroll, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.vPos_decrement, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.vPos_increment, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.vPos_scroll, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'_vPos_increment_2
		'
		Me._vPos_increment_2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me._vPos_increment_2.BackColor = System.Drawing.SystemColors.Control
		Me._vPos_increment_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._vPos_increment_2.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._vPos_increment_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.vPos_increment.SetIndex(_vPos_increment_2, CType(2, Short))
		Me._vPos_increment_2.Location = New System.Drawing.Point(726, 269)
		Me._vPos_increment_2.Name = "_vPos_increment_2"
		Me._vPos_increment_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._vPos_increment_2.Size = New System.Drawing.Size(17, 17)
		Me._vPos_increment_2.TabIndex = 29
		Me._vPos_increment_2.Text = "+"
		'
		'_vPos_decrement_2
		'
		Me._vPos_decrement_2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me._vPos_decrement_2.BackColor = System.Drawing.SystemColors.Control
		Me._vPos_decrement_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._vPos_decrement_2.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._vPos_decrement_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.vPos_decrement.SetIndex(_vPos_decrement_2, CType(2, Short))
		Me._vPos_decrement_2.Location = New System.Drawing.Point(726, 285)
		Me._vPos_decrement_2.Name = "_vPos_decrement_2"
		Me._vPos_decrement_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._vPos_decrement_2.Size = New System.Drawing.Size(17, 17)
		Me._vPos_decrement_2.TabIndex = 28
		Me._vPos_decrement_2.Text = "--"
		'
		'_Box_2
		'
		Me._Box_2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me._Box_2.BackColor = System.Drawing.Color.White
		Me._Box_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._Box_2.Cursor = System.Windows.Forms.Cursors.Cross
		Me._Box_2.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Box_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Box.SetIndex(_Box_2, CType(2, Short))
		Me._Box_2.Location = New System.Drawing.Point(432, 269)
		Me._Box_2.Name = "_Box_2"
		Me._Box_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Box_2.Size = New System.Drawing.Size(294, 145)
		Me._Box_2.TabIndex = 27
		Me._Box_2.TabStop = False
		'
		'_vPos_scroll_2
		'
		Me._vPos_scroll_2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me._vPos_scroll_2.Cursor = System.Windows.Forms.Cursors.Default
		Me.vPos_scroll.SetIndex(_vPos_scroll_2, CType(2, Short))
		Me._vPos_scroll_2.LargeChange = 5000
		Me._vPos_scroll_2.Location = New System.Drawing.Point(726, 301)
		Me._vPos_scroll_2.Maximum = 37766
		Me._vPos_scroll_2.Name = "_vPos_scroll_2"
		Me._vPos_scroll_2.Size = New System.Drawing.Size(17, 113)
		Me._vPos_scroll_2.SmallChange = 1000
		Me._vPos_scroll_2.TabIndex = 26
		Me._vPos_scroll_2.TabStop = True
		'
		'_hPos_scroll_2
		'
		Me._hPos_scroll_2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me._hPos_scroll_2.Cursor = System.Windows.Forms.Cursors.Default
		Me.hPos_scroll.SetIndex(_hPos_scroll_2, CType(2, Short))
		Me._hPos_scroll_2.LargeChange = 5000
		Me._hPos_scroll_2.Location = New System.Drawing.Point(432, 413)
		Me._hPos_scroll_2.Maximum = 37766
		Me._hPos_scroll_2.Name = "_hPos_scroll_2"
		Me._hPos_scroll_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._hPos_scroll_2.Size = New System.Drawing.Size(246, 18)
		Me._hPos_scroll_2.SmallChange = 1000
		Me._hPos_scroll_2.TabIndex = 25
		Me._hPos_scroll_2.TabStop = True
		'
		'_hPos_decrement_2
		'
		Me._hPos_decrement_2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me._hPos_decrement_2.BackColor = System.Drawing.SystemColors.Control
		Me._hPos_decrement_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._hPos_decrement_2.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._hPos_decrement_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.hPos_decrement.SetIndex(_hPos_decrement_2, CType(2, Short))
		Me._hPos_decrement_2.Location = New System.Drawing.Point(677, 413)
		Me._hPos_decrement_2.Name = "_hPos_decrement_2"
		Me._hPos_decrement_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._hPos_decrement_2.Size = New System.Drawing.Size(25, 18)
		Me._hPos_decrement_2.TabIndex = 24
		Me._hPos_decrement_2.Text = "<"
		'
		'_hPos_increment_2
		'
		Me._hPos_increment_2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me._hPos_increment_2.BackColor = System.Drawing.SystemColors.Control
		Me._hPos_increment_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._hPos_increment_2.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._hPos_increment_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.hPos_increment.SetIndex(_hPos_increment_2, CType(2, Short))
		Me._hPos_increment_2.Location = New System.Drawing.Point(701, 413)
		Me._hPos_increment_2.Name = "_hPos_increment_2"
		Me._hPos_increment_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._hPos_increment_2.Size = New System.Drawing.Size(25, 18)
		Me._hPos_increment_2.TabIndex = 23
		Me._hPos_increment_2.Text = ">"
		'
		'Help_button
		'
		Me.Help_button.BackColor = System.Drawing.SystemColors.Control
		Me.Help_button.Cursor = System.Windows.Forms.Cursors.Default
		Me.Help_button.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Help_button.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Help_button.Location = New System.Drawing.Point(472, 0)
		Me.Help_button.Name = "Help_button"
		Me.Help_button.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Help_button.Size = New System.Drawing.Size(81, 25)
		Me.Help_button.TabIndex = 22
		Me.Help_button.Text = "Help"
		'
		'_hPos_increment_1
		'
		Me._hPos_increment_1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me._hPos_increment_1.BackColor = System.Drawing.SystemColors.Control
		Me._hPos_increment_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._hPos_increment_1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._hPos_increment_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.hPos_increment.SetIndex(_hPos_increment_1, CType(1, Short))
		Me._hPos_increment_1.Location = New System.Drawing.Point(701, 253)
		Me._hPos_increment_1.Name = "_hPos_increment_1"
		Me._hPos_increment_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._hPos_increment_1.Size = New System.Drawing.Size(25, 18)
		Me._hPos_increment_1.TabIndex = 21
		Me._hPos_increment_1.Text = ">"
		'
		'_hPos_decrement_1
		'
		Me._hPos_decrement_1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me._hPos_decrement_1.BackColor = System.Drawing.SystemColors.Control
		Me._hPos_decrement_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._hPos_decrement_1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._hPos_decrement_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.hPos_decrement.SetIndex(_hPos_decrement_1, CType(1, Short))
		Me._hPos_decrement_1.Location = New System.Drawing.Point(677, 253)
		Me._hPos_decrement_1.Name = "_hPos_decrement_1"
		Me._hPos_decrement_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._hPos_decrement_1.Size = New System.Drawing.Size(25, 18)
		Me._hPos_decrement_1.TabIndex = 20
		Me._hPos_decrement_1.Text = "<"
		'
		'_hPos_scroll_1
		'
		Me._hPos_scroll_1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me._hPos_scroll_1.Cursor = System.Windows.Forms.Cursors.Default
		Me.hPos_scroll.SetIndex(_hPos_scroll_1, CType(1, Short))
		Me._hPos_scroll_1.LargeChange = 5000
		Me._hPos_scroll_1.Location = New System.Drawing.Point(432, 253)
		Me._hPos_scroll_1.Maximum = 37766
		Me._hPos_scroll_1.Name = "_hPos_scroll_1"
		Me._hPos_scroll_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._hPos_scroll_1.Size = New System.Drawing.Size(246, 18)
		Me._hPos_scroll_1.SmallChange = 1000
		Me._hPos_scroll_1.TabIndex = 19
		Me._hPos_scroll_1.TabStop = True
		'
		'Exit_button
		'
		Me.Exit_button.BackColor = System.Drawing.SystemColors.Control
		Me.Exit_button.Cursor = System.Windows.Forms.Cursors.Default
		Me.Exit_button.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.Exit_button.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Exit_button.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Exit_button.Location = New System.Drawing.Point(553, 0)
		Me.Exit_button.Name = "Exit_button"
		Me.Exit_button.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Exit_button.Size = New System.Drawing.Size(78, 25)
		Me.Exit_button.TabIndex = 15
		Me.Exit_button.Text = "Exit"
		'
		'Print_button
		'
		Me.Print_button.BackColor = System.Drawing.SystemColors.Control
		Me.Print_button.Cursor = System.Windows.Forms.Cursors.Default
		Me.Print_button.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Print_button.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Print_button.Location = New System.Drawing.Point(392, 0)
		Me.Print_button.Name = "Print_button"
		Me.Print_button.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Print_button.Size = New System.Drawing.Size(81, 25)
		Me.Print_button.TabIndex = 14
		Me.Print_button.Text = "Print"
		'
		'Channels_Button
		'
		Me.Channels_Button.BackColor = System.Drawing.SystemColors.Control
		Me.Channels_Button.Cursor = System.Windows.Forms.Cursors.Default
		Me.Channels_Button.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Channels_Button.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Channels_Button.Location = New System.Drawing.Point(152, 0)
		Me.Channels_Button.Name = "Channels_Button"
		Me.Channels_Button.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Channels_Button.Size = New System.Drawing.Size(81, 25)
		Me.Channels_Button.TabIndex = 18
		Me.Channels_Button.Text = "Channels"
		'
		'Setup_Button
		'
		Me.Setup_Button.BackColor = System.Drawing.SystemColors.Control
		Me.Setup_Button.Cursor = System.Windows.Forms.Cursors.Default
		Me.Setup_Button.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Setup_Button.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Setup_Button.Location = New System.Drawing.Point(72, 0)
		Me.Setup_Button.Name = "Setup_Button"
		Me.Setup_Button.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Setup_Button.Size = New System.Drawing.Size(81, 25)
		Me.Setup_Button.TabIndex = 11
		Me.Setup_Button.Text = "Setup"
		'
		'load_button
		'
		Me.load_button.BackColor = System.Drawing.SystemColors.Control
		Me.load_button.Cursor = System.Windows.Forms.Cursors.Default
		Me.load_button.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.load_button.ForeColor = System.Drawing.SystemColors.ControlText
		Me.load_button.Location = New System.Drawing.Point(233, 0)
		Me.load_button.Name = "load_button"
		Me.load_button.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.load_button.Size = New System.Drawing.Size(79, 25)
		Me.load_button.TabIndex = 17
		Me.load_button.Text = "Load"
		'
		'Save_button
		'
		Me.Save_button.BackColor = System.Drawing.SystemColors.Control
		Me.Save_button.Cursor = System.Windows.Forms.Cursors.Default
		Me.Save_button.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Save_button.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Save_button.Location = New System.Drawing.Point(312, 0)
		Me.Save_button.Name = "Save_button"
		Me.Save_button.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Save_button.Size = New System.Drawing.Size(81, 25)
		Me.Save_button.TabIndex = 16
		Me.Save_button.Text = "Save"
		'
		'StartStopButton
		'
		Me.StartStopButton.BackColor = System.Drawing.SystemColors.Control
		Me.StartStopButton.Cursor = System.Windows.Forms.Cursors.Default
		Me.StartStopButton.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.StartStopButton.ForeColor = System.Drawing.SystemColors.ControlText
		Me.StartStopButton.Name = "StartStopButton"
		Me.StartStopButton.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartStopButton.Size = New System.Drawing.Size(73, 25)
		Me.StartStopButton.TabIndex = 13
		Me.StartStopButton.Text = "Start"
		'
		'_vPos_scroll_1
		'
		Me._vPos_scroll_1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me._vPos_scroll_1.Cursor = System.Windows.Forms.Cursors.Default
		Me.vPos_scroll.SetIndex(_vPos_scroll_1, CType(1, Short))
		Me._vPos_scroll_1.LargeChange = 5000
		Me._vPos_scroll_1.Location = New System.Drawing.Point(726, 60)
		Me._vPos_scroll_1.Maximum = 37766
		Me._vPos_scroll_1.Name = "_vPos_scroll_1"
		Me._vPos_scroll_1.Size = New System.Drawing.Size(17, 193)
		Me._vPos_scroll_1.SmallChange = 1000
		Me._vPos_scroll_1.TabIndex = 4
		Me._vPos_scroll_1.TabStop = True
		'
		'_vPos_decrement_0
		'
		Me._vPos_decrement_0.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me._vPos_decrement_0.BackColor = System.Drawing.SystemColors.Control
		Me._vPos_decrement_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._vPos_decrement_0.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._vPos_decrement_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.vPos_decrement.SetIndex(_vPos_decrement_0, CType(0, Short))
		Me._vPos_decrement_0.Location = New System.Drawing.Point(416, 40)
		Me._vPos_decrement_0.Name = "_vPos_decrement_0"
		Me._vPos_decrement_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._vPos_decrement_0.Size = New System.Drawing.Size(17, 17)
		Me._vPos_decrement_0.TabIndex = 10
		Me._vPos_decrement_0.Text = "--"
		'
		'_Box_1
		'
		Me._Box_1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me._Box_1.BackColor = System.Drawing.Color.White
		Me._Box_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._Box_1.Cursor = System.Windows.Forms.Cursors.Cross
		Me._Box_1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Box_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Box.SetIndex(_Box_1, CType(1, Short))
		Me._Box_1.Location = New System.Drawing.Point(432, 24)
		Me._Box_1.Name = "_Box_1"
		Me._Box_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Box_1.Size = New System.Drawing.Size(294, 230)
		Me._Box_1.TabIndex = 8
		Me._Box_1.TabStop = False
		'
		'_hPos_increment_0
		'
		Me._hPos_increment_0.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me._hPos_increment_0.BackColor = System.Drawing.SystemColors.Control
		Me._hPos_increment_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._hPos_increment_0.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._hPos_increment_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.hPos_increment.SetIndex(_hPos_increment_0, CType(0, Short))
		Me._hPos_increment_0.Location = New System.Drawing.Point(392, 413)
		Me._hPos_increment_0.Name = "_hPos_increment_0"
		Me._hPos_increment_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._hPos_increment_0.Size = New System.Drawing.Size(25, 18)
		Me._hPos_increment_0.TabIndex = 7
		Me._hPos_increment_0.Text = ">"
		'
		'_hPos_decrement_0
		'
		Me._hPos_decrement_0.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me._hPos_decrement_0.BackColor = System.Drawing.SystemColors.Control
		Me._hPos_decrement_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._hPos_decrement_0.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._hPos_decrement_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.hPos_decrement.SetIndex(_hPos_decrement_0, CType(0, Short))
		Me._hPos_decrement_0.Location = New System.Drawing.Point(368, 413)
		Me._hPos_decrement_0.Name = "_hPos_decrement_0"
		Me._hPos_decrement_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._hPos_decrement_0.Size = New System.Drawing.Size(25, 18)
		Me._hPos_decrement_0.TabIndex = 6
		Me._hPos_decrement_0.Text = "<"
		'
		'_vPos_scroll_0
		'
		Me._vPos_scroll_0.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me._vPos_scroll_0.Cursor = System.Windows.Forms.Cursors.Default
		Me.vPos_scroll.SetIndex(_vPos_scroll_0, CType(0, Short))
		Me._vPos_scroll_0.LargeChange = 5000
		Me._vPos_scroll_0.Location = New System.Drawing.Point(416, 56)
		Me._vPos_scroll_0.Maximum = 37766
		Me._vPos_scroll_0.Name = "_vPos_scroll_0"
		Me._vPos_scroll_0.Size = New System.Drawing.Size(17, 358)
		Me._vPos_scroll_0.SmallChange = 1000
		Me._vPos_scroll_0.TabIndex = 5
		Me._vPos_scroll_0.TabStop = True
		'
		'_hPos_scroll_0
		'
		Me._hPos_scroll_0.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me._hPos_scroll_0.Cursor = System.Windows.Forms.Cursors.Default
		Me.hPos_scroll.SetIndex(_hPos_scroll_0, CType(0, Short))
		Me._hPos_scroll_0.LargeChange = 5000
		Me._hPos_scroll_0.Location = New System.Drawing.Point(0, 413)
		Me._hPos_scroll_0.Maximum = 37766
		Me._hPos_scroll_0.Name = "_hPos_scroll_0"
		Me._hPos_scroll_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._hPos_scroll_0.Size = New System.Drawing.Size(369, 18)
		Me._hPos_scroll_0.SmallChange = 1000
		Me._hPos_scroll_0.TabIndex = 3
		Me._hPos_scroll_0.TabStop = True
		'
		'_Box_0
		'
		Me._Box_0.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me._Box_0.BackColor = System.Drawing.Color.White
		Me._Box_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me._Box_0.Cursor = System.Windows.Forms.Cursors.Cross
		Me._Box_0.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Box_0.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
		Me.Box.SetIndex(_Box_0, CType(0, Short))
		Me._Box_0.Location = New System.Drawing.Point(0, 24)
		Me._Box_0.Name = "_Box_0"
		Me._Box_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Box_0.Size = New System.Drawing.Size(417, 390)
		Me._Box_0.TabIndex = 2
		Me._Box_0.TabStop = False
		'
		'_vPos_decrement_1
		'
		Me._vPos_decrement_1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me._vPos_decrement_1.BackColor = System.Drawing.SystemColors.Control
		Me._vPos_decrement_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._vPos_decrement_1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._vPos_decrement_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.vPos_decrement.SetIndex(_vPos_decrement_1, CType(1, Short))
		Me._vPos_decrement_1.Location = New System.Drawing.Point(726, 43)
		Me._vPos_decrement_1.Name = "_vPos_decrement_1"
		Me._vPos_decrement_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._vPos_decrement_1.Size = New System.Drawing.Size(17, 17)
		Me._vPos_decrement_1.TabIndex = 1
		Me._vPos_decrement_1.Text = "--"
		'
		'_vPos_increment_1
		'
		Me._vPos_increment_1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me._vPos_increment_1.BackColor = System.Drawing.SystemColors.Control
		Me._vPos_increment_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._vPos_increment_1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._vPos_increment_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.vPos_increment.SetIndex(_vPos_increment_1, CType(1, Short))
		Me._vPos_increment_1.Location = New System.Drawing.Point(726, 26)
		Me._vPos_increment_1.Name = "_vPos_increment_1"
		Me._vPos_increment_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._vPos_increment_1.Size = New System.Drawing.Size(17, 17)
		Me._vPos_increment_1.TabIndex = 0
		Me._vPos_increment_1.Text = "+"
		'
		'Notes
		'
		Me.Notes.AcceptsReturn = True
		Me.Notes.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Notes.AutoSize = False
		Me.Notes.BackColor = System.Drawing.SystemColors.Window
		Me.Notes.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Notes.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Notes.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Notes.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Notes.Location = New System.Drawing.Point(0, 428)
		Me.Notes.MaxLength = 0
		Me.Notes.Multiline = True
		Me.Notes.Name = "Notes"
		Me.Notes.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Notes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
		Me.Notes.Size = New System.Drawing.Size(745, 142)
		Me.Notes.TabIndex = 12
		Me.Notes.Text = ""
		'
		'_vPos_increment_0
		'
		Me._vPos_increment_0.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me._vPos_increment_0.BackColor = System.Drawing.SystemColors.Control
		Me._vPos_increment_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._vPos_increment_0.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._vPos_increment_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.vPos_increment.SetIndex(_vPos_increment_0, CType(0, Short))
		Me._vPos_increment_0.Location = New System.Drawing.Point(416, 24)
		Me._vPos_increment_0.Name = "_vPos_increment_0"
		Me._vPos_increment_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._vPos_increment_0.Size = New System.Drawing.Size(17, 17)
		Me._vPos_increment_0.TabIndex = 9
		Me._vPos_increment_0.Text = "+"
		'
		'EndUser_Window
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.BackColor = System.Drawing.Color.White
		Me.CancelButton = Me.Exit_button
		Me.ClientSize = New System.Drawing.Size(742, 570)
		Me.Controls.AddRange(New System.Windows.Forms.Control() {Me._vPos_increment_2, Me._vPos_decrement_2, Me._Box_2, Me._vPos_scroll_2, Me._hPos_scroll_2, Me._hPos_decrement_2, Me._hPos_increment_2, Me.Help_button, Me._hPos_increment_1, Me._hPos_decrement_1, Me._hPos_scroll_1, Me.Exit_button, Me.Print_button, Me.Channels_Button, Me.Setup_Button, Me.load_button, Me.Save_button, Me.StartStopButton, Me._vPos_scroll_1, Me._vPos_decrement_0, Me._Box_1, Me._hPos_increment_0, Me._hPos_decrement_0, Me._vPos_scroll_0, Me._hPos_scroll_0, Me._Box_0, Me._vPos_decrement_1, Me._vPos_increment_1, Me.Notes, Me._vPos_increment_0})
		Me.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.MaximumSize = New System.Drawing.Size(10000, 10000)
		Me.MinimumSize = New System.Drawing.Size(400, 300)
		Me.Name = "EndUser_Window"
		Me.ShowInTaskbar = False
		Me.Text = "instruNet Scope"
		CType(Me.Box, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.hPos_decrement, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.hPos_increment, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.hPos_scroll, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.vPos_decrement, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.vPos_increment, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.vPos_scroll, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
End Class
