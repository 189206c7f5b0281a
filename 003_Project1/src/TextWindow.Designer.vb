Partial Class TextWindow
#Region "Windows Form Designer generated code "
	Public Sub New()
		MyBase.New()
		If m_vb6FormDefInstance Is Nothing Then
			If m_InitializingDefInstance Then
				m_vb6FormDefInstance = Me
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
	Public WithEvents TheText As System.Windows.Forms.TextBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.TheText = New System.Windows.Forms.TextBox
		Me.SuspendLayout()
		Me.TheText.Dock = System.Windows.Forms.DockStyle.Fill
		Me.TheText.Font = New System.Drawing.Font("Courier New", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.TheText.Multiline = True
		Me.TheText.Name = "TheText"
		Me.TheText.ScrollBars = System.Windows.Forms.ScrollBars.Both
		Me.TheText.WordWrap = False
		Me.TheText.TabIndex = 0
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.ClientSize = New System.Drawing.Size(640, 480)
		Me.Controls.Add(Me.TheText)
		Me.Name = "TextWindow"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultLocation
		Me.Text = "TextWindow"
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
#End Region
End Class
