Option Strict Off
Option Explicit On

Partial Class instruNet_Setup_Dialog
#Region "Windows Form Designer generated code "
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.TriggerSetup_Button = New System.Windows.Forms.Button()
        Me.ProcessSegOrScan = New System.Windows.Forms.ComboBox()
        Me.ContScans_Popup = New System.Windows.Forms.ComboBox()
        Me.NumOfScans_Field = New System.Windows.Forms.TextBox()
        Me.ptsPerScan_field = New System.Windows.Forms.TextBox()
        Me.SampleRate_field = New System.Windows.Forms.TextBox()
        Me.Cancel_button = New System.Windows.Forms.Button()
        Me.OK_button = New System.Windows.Forms.Button()
        Me.PointsPerScan_Label = New System.Windows.Forms.Label()
        Me.SampleRate_Label = New System.Windows.Forms.Label()
        Me.Processing_Label = New System.Windows.Forms.Label()
        Me.ContScans_Label = New System.Windows.Forms.Label()
        Me.NumOfScans_Label = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'TriggerSetup_Button
        '
        Me.TriggerSetup_Button.BackColor = System.Drawing.SystemColors.Control
        Me.TriggerSetup_Button.Cursor = System.Windows.Forms.Cursors.Default
        Me.TriggerSetup_Button.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TriggerSetup_Button.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TriggerSetup_Button.Location = New System.Drawing.Point(24, 184)
        Me.TriggerSetup_Button.Name = "TriggerSetup_Button"
        Me.TriggerSetup_Button.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TriggerSetup_Button.Size = New System.Drawing.Size(201, 25)
        Me.TriggerSetup_Button.TabIndex = 12
        Me.TriggerSetup_Button.Text = "Trigger Setup"
        '
        'ProcessSegOrScan
        '
        Me.ProcessSegOrScan.BackColor = System.Drawing.SystemColors.Window
        Me.ProcessSegOrScan.Cursor = System.Windows.Forms.Cursors.Default
        Me.ProcessSegOrScan.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ProcessSegOrScan.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ProcessSegOrScan.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ProcessSegOrScan.Items.AddRange(New Object() {"Complete Scans", "Little Segments"})
        Me.ProcessSegOrScan.Location = New System.Drawing.Point(128, 144)
        Me.ProcessSegOrScan.Name = "ProcessSegOrScan"
        Me.ProcessSegOrScan.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ProcessSegOrScan.Size = New System.Drawing.Size(97, 22)
        Me.ProcessSegOrScan.TabIndex = 6
        '
        'ContScans_Popup
        '
        Me.ContScans_Popup.BackColor = System.Drawing.SystemColors.Window
        Me.ContScans_Popup.Cursor = System.Windows.Forms.Cursors.Default
        Me.ContScans_Popup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ContScans_Popup.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ContScans_Popup.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ContScans_Popup.Items.AddRange(New Object() {"Yes", "No"})
        Me.ContScans_Popup.Location = New System.Drawing.Point(128, 112)
        Me.ContScans_Popup.Name = "ContScans_Popup"
        Me.ContScans_Popup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ContScans_Popup.Size = New System.Drawing.Size(97, 22)
        Me.ContScans_Popup.TabIndex = 5
        '
        'NumOfScans_Field
        '
        Me.NumOfScans_Field.AcceptsReturn = True
        Me.NumOfScans_Field.AutoSize = False
        Me.NumOfScans_Field.BackColor = System.Drawing.SystemColors.Window
        Me.NumOfScans_Field.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.NumOfScans_Field.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.NumOfScans_Field.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NumOfScans_Field.ForeColor = System.Drawing.SystemColors.WindowText
        Me.NumOfScans_Field.Location = New System.Drawing.Point(128, 80)
        Me.NumOfScans_Field.MaxLength = 0
        Me.NumOfScans_Field.Name = "NumOfScans_Field"
        Me.NumOfScans_Field.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NumOfScans_Field.Size = New System.Drawing.Size(97, 19)
        Me.NumOfScans_Field.TabIndex = 4
        Me.NumOfScans_Field.Text = "numOfScans"
        '
        'ptsPerScan_field
        '
        Me.ptsPerScan_field.AcceptsReturn = True
        Me.ptsPerScan_field.AutoSize = False
        Me.ptsPerScan_field.BackColor = System.Drawing.SystemColors.Window
        Me.ptsPerScan_field.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ptsPerScan_field.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.ptsPerScan_field.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ptsPerScan_field.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ptsPerScan_field.Location = New System.Drawing.Point(128, 48)
        Me.ptsPerScan_field.MaxLength = 0
        Me.ptsPerScan_field.Name = "ptsPerScan_field"
        Me.ptsPerScan_field.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ptsPerScan_field.Size = New System.Drawing.Size(97, 19)
        Me.ptsPerScan_field.TabIndex = 3
        Me.ptsPerScan_field.Text = "ptsPerScan"
        '
        'SampleRate_field
        '
        Me.SampleRate_field.AcceptsReturn = True
        Me.SampleRate_field.AutoSize = False
        Me.SampleRate_field.BackColor = System.Drawing.SystemColors.Window
        Me.SampleRate_field.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SampleRate_field.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.SampleRate_field.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SampleRate_field.ForeColor = System.Drawing.SystemColors.WindowText
        Me.SampleRate_field.Location = New System.Drawing.Point(128, 16)
        Me.SampleRate_field.MaxLength = 0
        Me.SampleRate_field.Name = "SampleRate_field"
        Me.SampleRate_field.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SampleRate_field.Size = New System.Drawing.Size(97, 19)
        Me.SampleRate_field.TabIndex = 2
        Me.SampleRate_field.Text = "SampleRate"
        '
        'Cancel_button
        '
        Me.Cancel_button.BackColor = System.Drawing.SystemColors.Control
        Me.Cancel_button.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cancel_button.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cancel_button.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Cancel_button.Location = New System.Drawing.Point(24, 224)
        Me.Cancel_button.Name = "Cancel_button"
        Me.Cancel_button.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cancel_button.Size = New System.Drawing.Size(89, 25)
        Me.Cancel_button.TabIndex = 1
        Me.Cancel_button.Text = "Cancel"
        '
        'OK_button
        '
        Me.OK_button.BackColor = System.Drawing.SystemColors.Control
        Me.OK_button.Cursor = System.Windows.Forms.Cursors.Default
        Me.OK_button.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OK_button.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OK_button.Location = New System.Drawing.Point(136, 224)
        Me.OK_button.Name = "OK_button"
        Me.OK_button.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OK_button.Size = New System.Drawing.Size(89, 25)
        Me.OK_button.TabIndex = 0
        Me.OK_button.Text = "OK"
        '
        'PointsPerScan_Label
        '
        Me.PointsPerScan_Label.BackColor = System.Drawing.Color.Transparent
        Me.PointsPerScan_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.PointsPerScan_Label.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PointsPerScan_Label.ForeColor = System.Drawing.SystemColors.WindowText
        Me.PointsPerScan_Label.Location = New System.Drawing.Point(24, 48)
        Me.PointsPerScan_Label.Name = "PointsPerScan_Label"
        Me.PointsPerScan_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PointsPerScan_Label.Size = New System.Drawing.Size(88, 17)
        Me.PointsPerScan_Label.TabIndex = 11
        Me.PointsPerScan_Label.Text = "Points Per Scan:"
        '
        'SampleRate_Label
        '
        Me.SampleRate_Label.BackColor = System.Drawing.Color.Transparent
        Me.SampleRate_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.SampleRate_Label.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SampleRate_Label.ForeColor = System.Drawing.SystemColors.WindowText
        Me.SampleRate_Label.Location = New System.Drawing.Point(24, 16)
        Me.SampleRate_Label.Name = "SampleRate_Label"
        Me.SampleRate_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SampleRate_Label.Size = New System.Drawing.Size(73, 17)
        Me.SampleRate_Label.TabIndex = 10
        Me.SampleRate_Label.Text = "Sample Rate:"
        '
        'Processing_Label
        '
        Me.Processing_Label.BackColor = System.Drawing.Color.Transparent
        Me.Processing_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.Processing_Label.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Processing_Label.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Processing_Label.Location = New System.Drawing.Point(24, 144)
        Me.Processing_Label.Name = "Processing_Label"
        Me.Processing_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Processing_Label.Size = New System.Drawing.Size(129, 17)
        Me.Processing_Label.TabIndex = 9
        Me.Processing_Label.Text = "Processing:"
        '
        'ContScans_Label
        '
        Me.ContScans_Label.BackColor = System.Drawing.Color.Transparent
        Me.ContScans_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.ContScans_Label.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ContScans_Label.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ContScans_Label.Location = New System.Drawing.Point(24, 112)
        Me.ContScans_Label.Name = "ContScans_Label"
        Me.ContScans_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ContScans_Label.Size = New System.Drawing.Size(97, 17)
        Me.ContScans_Label.TabIndex = 8
        Me.ContScans_Label.Text = "Continuous Scans:"
        '
        'NumOfScans_Label
        '
        Me.NumOfScans_Label.BackColor = System.Drawing.Color.Transparent
        Me.NumOfScans_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.NumOfScans_Label.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NumOfScans_Label.ForeColor = System.Drawing.SystemColors.WindowText
        Me.NumOfScans_Label.Location = New System.Drawing.Point(24, 80)
        Me.NumOfScans_Label.Name = "NumOfScans_Label"
        Me.NumOfScans_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NumOfScans_Label.Size = New System.Drawing.Size(81, 17)
        Me.NumOfScans_Label.TabIndex = 7
        Me.NumOfScans_Label.Text = "Num of Scans:"
        '
        'instruNet_Setup_Dialog
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(252, 262)
        Me.ControlBox = False
        Me.Controls.Add(Me.TriggerSetup_Button)
        Me.Controls.Add(Me.ProcessSegOrScan)
        Me.Controls.Add(Me.ContScans_Popup)
        Me.Controls.Add(Me.NumOfScans_Field)
        Me.Controls.Add(Me.ptsPerScan_field)
        Me.Controls.Add(Me.SampleRate_field)
        Me.Controls.Add(Me.Cancel_button)
        Me.Controls.Add(Me.OK_button)
        Me.Controls.Add(Me.PointsPerScan_Label)
        Me.Controls.Add(Me.SampleRate_Label)
        Me.Controls.Add(Me.Processing_Label)
        Me.Controls.Add(Me.ContScans_Label)
        Me.Controls.Add(Me.NumOfScans_Label)
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(240, 206)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "instruNet_Setup_Dialog"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "instruNet Setup Options"
        Me.ResumeLayout(False)

    End Sub
	Public WithEvents NumOfScans_Label As System.Windows.Forms.Label
	Public WithEvents ContScans_Label As System.Windows.Forms.Label
	Public WithEvents Processing_Label As System.Windows.Forms.Label
	Public WithEvents SampleRate_Label As System.Windows.Forms.Label
	Public WithEvents PointsPerScan_Label As System.Windows.Forms.Label
	Public WithEvents OK_button As System.Windows.Forms.Button
	Public WithEvents TriggerSetup_Button As System.Windows.Forms.Button
	Public WithEvents Cancel_button As System.Windows.Forms.Button
	Public WithEvents ProcessSegOrScan As System.Windows.Forms.ComboBox
	Public WithEvents ContScans_Popup As System.Windows.Forms.ComboBox
	Public WithEvents NumOfScans_Field As System.Windows.Forms.TextBox
	Public WithEvents SampleRate_field As System.Windows.Forms.TextBox
	Public WithEvents ptsPerScan_field As System.Windows.Forms.TextBox
#End Region 
End Class
