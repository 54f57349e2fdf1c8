' Stand-in for DevComponents.DotNetBar's SuperTabControl: a tab strip (a ToolStrip with one button
' per visible tab) above panels; the selected tab's AttachedControl is shown, the others are hidden.
Imports System.ComponentModel

Namespace DevComponents.DotNetBar
    Public Class BaseItem
        Inherits Component
        Private _text As String = "", _visible As Boolean = True
        Friend Owner As SuperTabControl
        Public Property Name As String = ""
        Public Property GlobalItem As Boolean
        Public ReadOnly Property SubItems As New SubItemsCollection(Nothing)
        Public Property Text As String
            Get
                Return _text
            End Get
            Set(value As String)
                _text = value
                Owner?.RefreshStrip()
            End Set
        End Property
        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                Owner?.RefreshStrip()
            End Set
        End Property
    End Class

    Public Class SubItemsCollection
        Inherits System.Collections.ObjectModel.Collection(Of BaseItem)
        Private ReadOnly _owner As SuperTabControl
        Friend Sub New(owner As SuperTabControl)
            _owner = owner
        End Sub
        Default Public Overloads ReadOnly Property Item(name As String) As BaseItem
            Get
                Return Me.FirstOrDefault(Function(i) i.Name = name)
            End Get
        End Property
        Public Sub AddRange(items As BaseItem())
            For Each i In items
                Add(i)
            Next
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As BaseItem)
            MyBase.InsertItem(index, item)
            If _owner IsNot Nothing Then
                item.Owner = _owner
                _owner.RefreshStrip()
            End If
        End Sub
    End Class

    Public Class SuperTabItem
        Inherits BaseItem
        Public Property AttachedControl As Control
    End Class

    Public Class SuperTabControlBox
        Inherits BaseItem
        Public ReadOnly Property CloseBox As New BaseItem
        Public ReadOnly Property MenuBox As New BaseItem
    End Class

    Public Class SuperTabControlPanel
        Inherits Panel
        Public Property TabItem As SuperTabItem
    End Class

    ''' <summary>
    ''' Empty in this stub, while DotNetBar's version carries the old and new tab in OldValue and
    ''' NewValue.
    ''' </summary>
    Public Class SuperTabStripSelectedTabChangedEventArgs
        Inherits EventArgs
    End Class

    Public Class SuperTabControl
        Inherits Control
        Implements ISupportInitialize
        Private ReadOnly _strip As New ToolStrip With {.Dock = DockStyle.Top, .GripStyle = ToolStripGripStyle.Hidden}
        Private _index As Integer
        Public Event SelectedTabChanged(sender As Object, e As SuperTabStripSelectedTabChangedEventArgs)
        ''' <summary>
        ''' The close and menu boxes here are plain items that are never drawn on the strip, unlike
        ''' DotNetBar, which shows them as buttons on the tab strip.
        ''' </summary>
        Public ReadOnly Property ControlBox As New SuperTabControlBox
        ''' <summary>
        ''' Stored but never read in this stub, so tabs cannot be dragged into a new order; in
        ''' DotNetBar, setting it to true lets the user reorder tabs by dragging.
        ''' </summary>
        Public Property ReorderTabsEnabled As Boolean
        Public Property TabFont As Font = Control.DefaultFont
        Public Property SelectedTabFont As Font = New Font(Control.DefaultFont, FontStyle.Bold)
        Public ReadOnly Property Tabs As SubItemsCollection

        Public Sub New()
            Tabs = New SubItemsCollection(Me)
            Controls.Add(_strip)
        End Sub

        Public Property SelectedTabIndex As Integer
            Get
                Return _index
            End Get
            Set(value As Integer)
                Dim changed = value <> _index
                _index = value
                RefreshStrip()
                If changed AndAlso SelectedTab IsNot Nothing Then RaiseEvent SelectedTabChanged(Me, New SuperTabStripSelectedTabChangedEventArgs)
            End Set
        End Property

        Public Property SelectedTab As SuperTabItem
            Get
                If _index < 0 OrElse _index >= Tabs.Count Then Return Nothing
                Return TryCast(Tabs(_index), SuperTabItem)
            End Get
            Set(value As SuperTabItem)
                SelectedTabIndex = Tabs.IndexOf(value)
            End Set
        End Property

        Friend Sub RefreshStrip()
            ' A hidden selected tab gives way to the first visible one.
            If _index >= 0 AndAlso _index < Tabs.Count AndAlso Not Tabs(_index).Visible Then
                Dim first = Tabs.FirstOrDefault(Function(t) t.Visible)
                If first IsNot Nothing Then
                    SelectedTabIndex = Tabs.IndexOf(first)
                    Return
                End If
            End If
            _strip.Items.Clear()
            For i = 0 To Tabs.Count - 1
                Dim t = TryCast(Tabs(i), SuperTabItem), n = i
                If t Is Nothing Then Continue For
                If t.AttachedControl IsNot Nothing Then t.AttachedControl.Visible = t.Visible AndAlso i = _index
                If Not t.Visible Then Continue For
                Dim b As New ToolStripButton(t.Text) With {.Checked = (i = _index), .Font = If(i = _index, SelectedTabFont, TabFont)}
                AddHandler b.Click, Sub() SelectedTabIndex = n
                _strip.Items.Add(b)
            Next
        End Sub

        Protected Overrides Sub OnControlAdded(e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            _strip.SendToBack() ' docks first, so the strip keeps the top and the panels fill the rest
            RefreshStrip()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            RefreshStrip()
        End Sub
    End Class
End Namespace
