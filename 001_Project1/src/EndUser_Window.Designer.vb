Partial Class EndUser_Window
#Region "Windows Form Designer generated code "
	Public Sub New()
		MyBase.New()
		If m_vb6FormDefInstance Is Nothing Then
			If m_InitializingDefInstance Then
				m_vb6FormDefInstance = Me
			Else
				Try
					'For the start-up form, the first instance created is the default instance.
					If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
						m_vb6FormDefInstance = Me
					End If
				Catch
				End Try
			End If
		End If
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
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
	Public WithEvents Exit_button As System.Windows.Forms.Button
	Public WithEvents Help_button As System.Windows.Forms.Button
	Public WithEvents Notes As System.Windows.Forms.ListBox
	Public WithEvents Stop_Renamed As System.Windows.Forms.Button
	Public WithEvents Start As System.Windows.Forms.Button
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.Exit_button = New System.Windows.Forms.Button
		Me.Help_button = New System.Windows.Forms.Button
		Me.Notes = New System.Windows.Forms.ListBox
		Me.Stop_Renamed = New System.Windows.Forms.Button
		Me.Start = New System.Windows.Forms.Button
		Me.SuspendLayout()
		Me.Exit_button.BackColor = System.Drawing.SystemColors.Control
		Me.Exit_button.Cursor = System.Windows.Forms.Cursors.Default
		Me.Exit_button.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Exit_button.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Exit_button.Location = New System.Drawing.Point(540, 0)
		Me.Exit_button.Name = "Exit_button"
		Me.Exit_button.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Exit_button.Size = New System.Drawing.Size(182, 37)
		Me.Exit_button.TabIndex = 4
		Me.Exit_button.Text = "Exit"
		Me.Exit_button.UseVisualStyleBackColor = False
		Me.Help_button.BackColor = System.Drawing.SystemColors.Control
		Me.Help_button.Cursor = System.Windows.Forms.Cursors.Default
		Me.Help_button.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Help_button.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Help_button.Location = New System.Drawing.Point(360, 0)
		Me.Help_button.Name = "Help_button"
		Me.Help_button.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Help_button.Size = New System.Drawing.Size(182, 37)
		Me.Help_button.TabIndex = 3
		Me.Help_button.Text = "Help"
		Me.Help_button.UseVisualStyleBackColor = False
		Me.Notes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
		Me.Notes.BackColor = System.Drawing.SystemColors.Window
		Me.Notes.Cursor = System.Windows.Forms.Cursors.Default
		Me.Notes.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Notes.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Notes.ItemHeight = 19
		Me.Notes.Location = New System.Drawing.Point(0, 35)
		Me.Notes.Name = "Notes"
		Me.Notes.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Notes.ScrollAlwaysVisible = True
		Me.Notes.Size = New System.Drawing.Size(594, 384)
		Me.Notes.TabIndex = 2
		Me.Stop_Renamed.BackColor = System.Drawing.SystemColors.Control
		Me.Stop_Renamed.Cursor = System.Windows.Forms.Cursors.Default
		Me.Stop_Renamed.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Stop_Renamed.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Stop_Renamed.Location = New System.Drawing.Point(180, 0)
		Me.Stop_Renamed.Name = "Stop_Renamed"
		Me.Stop_Renamed.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Stop_Renamed.Size = New System.Drawing.Size(182, 37)
		Me.Stop_Renamed.TabIndex = 1
		Me.Stop_Renamed.Text = "Stop Digitizing"
		Me.Stop_Renamed.UseVisualStyleBackColor = False
		Me.Start.BackColor = System.Drawing.SystemColors.Control
		Me.Start.Cursor = System.Windows.Forms.Cursors.Default
		Me.Start.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Start.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Start.Location = New System.Drawing.Point(0, 0)
		Me.Start.Name = "Start"
		Me.Start.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Start.Size = New System.Drawing.Size(182, 37)
		Me.Start.TabIndex = 0
		Me.Start.Text = "Start"
		Me.Start.UseVisualStyleBackColor = False
		Me.AutoScaleBaseSize = New System.Drawing.Size(9, 19)
		Me.BackColor = System.Drawing.SystemColors.Window
		Me.ClientSize = New System.Drawing.Size(592, 456)
		Me.Controls.Add(Me.Exit_button)
		Me.Controls.Add(Me.Help_button)
		Me.Controls.Add(Me.Notes)
		Me.Controls.Add(Me.Stop_Renamed)
		Me.Controls.Add(Me.Start)
		Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Location = New System.Drawing.Point(81, 106)
		Me.MinimumSize = New System.Drawing.Size(15, 15)
		Me.Name = "EndUser_Window"
		Me.ShowInTaskbar = False
		Me.Text = "instruNet Example #1"
		Me.ResumeLayout(False)
	End Sub
#End Region 
End Class
