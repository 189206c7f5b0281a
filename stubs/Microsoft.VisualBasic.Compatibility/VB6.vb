' Stand-in for the VB6 compatibility library (Microsoft.VisualBasic.Compatibility), which is not to be
' had here. It holds only what the 003 and 004 forms call: the control arrays of their designers and
' VB6.Format for the two styles that 004 prints.
Option Strict Off
Option Explicit On

Namespace Microsoft.VisualBasic.Compatibility.VB6

    ' One control array of T: members are stored by index; their events are raised with the member as sender.
    Public MustInherit Class BaseControlArray(Of T As Control)
        Inherits System.ComponentModel.Component
        Implements System.ComponentModel.ISupportInitialize

        Private members As New System.Collections.Generic.SortedDictionary(Of Short, T)

        Public Event Click As EventHandler
        Public Event KeyDown As KeyEventHandler

        Public Sub New(ByVal Container As System.ComponentModel.IContainer)
            Container.Add(Me)
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        Public Sub SetIndex(ByVal o As T, ByVal Index As Short)
            members(Index) = o
            AddHandler o.Click, AddressOf OnMemberClick
            AddHandler o.KeyDown, AddressOf OnMemberKeyDown
            HookMember(o)
        End Sub

        Public Function GetIndex(ByVal o As Control) As Short
            For Each pair As System.Collections.Generic.KeyValuePair(Of Short, T) In members
                If pair.Value Is o Then Return pair.Key
            Next
            Return -1
        End Function

        Default Public ReadOnly Property Item(ByVal Index As Short) As T
            Get
                Return members(Index)
            End Get
        End Property

        Protected Overridable Sub HookMember(ByVal o As T)
        End Sub

        Private Sub OnMemberClick(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent Click(sender, e)
        End Sub

        Private Sub OnMemberKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
            RaiseEvent KeyDown(sender, e)
        End Sub
    End Class

    Public Class ButtonArray
        Inherits BaseControlArray(Of Button)
        Public Sub New(ByVal Container As System.ComponentModel.IContainer)
            MyBase.New(Container)
        End Sub
    End Class

    Public Class PictureBoxArray
        Inherits BaseControlArray(Of PictureBox)
        Public Sub New(ByVal Container As System.ComponentModel.IContainer)
            MyBase.New(Container)
        End Sub
    End Class

    ' The scroll bar arrays also pass on each member's Scroll event.
    Public MustInherit Class ScrollBarArray(Of T As ScrollBar)
        Inherits BaseControlArray(Of T)
        Public Event Scroll As ScrollEventHandler
        Public Sub New(ByVal Container As System.ComponentModel.IContainer)
            MyBase.New(Container)
        End Sub
        Protected Overrides Sub HookMember(ByVal o As T)
            AddHandler o.Scroll, AddressOf OnMemberScroll
        End Sub
        Private Sub OnMemberScroll(ByVal sender As Object, ByVal e As ScrollEventArgs)
            RaiseEvent Scroll(sender, e)
        End Sub
    End Class

    Public Class HScrollBarArray
        Inherits ScrollBarArray(Of HScrollBar)
        Public Sub New(ByVal Container As System.ComponentModel.IContainer)
            MyBase.New(Container)
        End Sub
    End Class

    Public Class VScrollBarArray
        Inherits ScrollBarArray(Of VScrollBar)
        Public Sub New(ByVal Container As System.ComponentModel.IContainer)
            MyBase.New(Container)
        End Sub
    End Class

    Public Module Support
        ' The two VB6 named styles that 004 uses; any other style goes to Strings.Format.
        Public Function Format(ByVal Expression As Object, Optional ByVal Style As String = "") As String
            Dim d As Date = CDate(Expression)
            Select Case Style
                Case "Long Date"
                    Return d.ToString("D")
                Case "hh:mm:ss AMPM"
                    Return d.ToString("hh:mm:ss ") & IIf(d.Hour < 12, "AM", "PM")
            End Select
            Return Strings.Format(Expression, Style)
        End Function
    End Module

End Namespace
