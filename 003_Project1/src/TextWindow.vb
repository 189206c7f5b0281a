Option Strict Off
Option Explicit On
Partial Friend Class TextWindow
	Inherits System.Windows.Forms.Form
#Region "Upgrade Support "
	Private Shared m_vb6FormDefInstance As TextWindow
	Private Shared m_InitializingDefInstance As Boolean
	Public Shared Property DefInstance() As TextWindow
		Get
			' A closed window is disposed, so the next read builds a fresh one.
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New TextWindow()
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set(ByVal Value As TextWindow)
			m_vb6FormDefInstance = Value
		End Set
	End Property
#End Region

	'*******************************************************************
	'Form:		TextWindow
	'
	'Purpose:	Show the text of a file, e.g. the notes that the Help
	'			buttons open. allowEditing = 0 makes the text read-only.
	'*******************************************************************
	Public Sub OpenTextWindow(ByVal fileName As String, ByVal title As String, ByVal allowEditing As Short)
		Dim fileText As String
		Try
			fileText = System.IO.File.ReadAllText(fileName)
		Catch ex As Exception
			MsgBox("We cannot open the file '" & fileName & "' (" & ex.Message & ")")
			Exit Sub
		End Try
		TheText.Text = fileText
		TheText.ReadOnly = (allowEditing = 0)
		Me.Text = title
		Me.Show()
		Me.Activate()
		TheText.Select(0, 0)
	End Sub
End Class
