' Stand-in for the PropertyGridEx control (namespace PropertyGridEx): a PropertyGrid that shows and edits its own
' Item collection when ShowCustomProperties is True, with drop-down lists for items that have a Datasource.
Imports System.ComponentModel

Namespace PropertyGridEx

    Public Class PropertyGridEx
        Inherits PropertyGrid

        Public ReadOnly Property Item As New CustomPropertyCollection
        ''' <summary>
        ''' Only stored here, so the name column keeps its default width. PropertyGridEx uses
        ''' AutoSizeProperties to size that column to the property names.
        ''' </summary>
        Public Property AutoSizeProperties As Boolean
        ''' <summary>
        ''' These labels and the ToolStrip below are new controls that are never placed in the grid,
        ''' so changing them shows nothing. PropertyGridEx hands out the grid's own description
        ''' labels and tool strip instead.
        ''' </summary>
        Public ReadOnly Property DocCommentTitle As New Label
        Public ReadOnly Property DocCommentDescription As New Label
        Public Property DocCommentImage As Image
        Public ReadOnly Property ToolStrip As New ToolStrip
        Private m_show As Boolean

        Public Property ShowCustomProperties As Boolean
            Get
                Return m_show
            End Get
            Set(value As Boolean)
                m_show = value
                If value Then SelectedObject = Item
            End Set
        End Property

        ''' <summary>Reloads the shown values (the Item collection again when ShowCustomProperties is on).</summary>
        Public Overrides Sub Refresh()
            If m_show Then
                SelectedObject = Nothing
                SelectedObject = Item
            End If
            MyBase.Refresh()
        End Sub

        ''' <summary>Hands the menu on to the inner controls, so that a right click in the rows shows it.</summary>
        Protected Overrides Sub OnContextMenuStripChanged(e As EventArgs)
            For Each c As Control In Controls
                c.ContextMenuStrip = ContextMenuStrip
            Next
            MyBase.OnContextMenuStripChanged(e)
        End Sub
    End Class

    Public Class CustomProperty
        Public Property Name As String
        Public Property Value As Object
        Public Property IsReadOnly As Boolean
        Public Property Category As String
        Public Property Description As String
        Public Property Visible As Boolean
        ''' <summary>Values offered in a drop-down list (an array).</summary>
        Public Property Datasource As Object
        Public Property IsDropdownResizable As Boolean
    End Class

    ''' <summary>The items; as a type descriptor it offers the visible ones as its properties.</summary>
    Public Class CustomPropertyCollection
        Inherits CustomTypeDescriptor
        Private ReadOnly list As New List(Of CustomProperty)

        Default Public ReadOnly Property Item(index As Integer) As CustomProperty
            Get
                Return list(index)
            End Get
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return list.Count
            End Get
        End Property
        Public Sub Clear()
            list.Clear()
        End Sub
        Public Sub Add(name As String, value As Object, [readOnly] As Boolean, category As String, description As String, visible As Boolean)
            list.Add(New CustomProperty With {.Name = name, .Value = value, .IsReadOnly = [readOnly], .Category = category, .Description = description, .Visible = visible})
        End Sub

        Public Overrides Function GetProperties(attributes() As Attribute) As PropertyDescriptorCollection
            Return New PropertyDescriptorCollection(list.Where(Function(p) p.Visible).Select(Function(p) New CustomPropertyDescriptor(p)).ToArray())
        End Function
        Public Overrides Function GetProperties() As PropertyDescriptorCollection
            Return GetProperties(Nothing)
        End Function
        Public Overrides Function GetPropertyOwner(pd As PropertyDescriptor) As Object
            Return Me
        End Function
    End Class

    Friend Class CustomPropertyDescriptor
        Inherits PropertyDescriptor
        Private ReadOnly prop As CustomProperty

        Public Sub New(p As CustomProperty)
            MyBase.New(p.Name, New Attribute() {New CategoryAttribute(p.Category), New DescriptionAttribute(p.Description)})
            prop = p
        End Sub
        Public Overrides ReadOnly Property ComponentType As Type
            Get
                Return GetType(CustomPropertyCollection)
            End Get
        End Property
        Public Overrides ReadOnly Property IsReadOnly As Boolean
            Get
                Return prop.IsReadOnly
            End Get
        End Property
        Public Overrides ReadOnly Property PropertyType As Type
            Get
                Return If(prop.Value Is Nothing, GetType(String), prop.Value.GetType())
            End Get
        End Property
        Public Overrides ReadOnly Property Converter As TypeConverter
            Get
                If prop.Datasource IsNot Nothing Then Return New ListConverter(prop.Datasource)
                Return MyBase.Converter
            End Get
        End Property
        Public Overrides Function GetValue(component As Object) As Object
            Return prop.Value
        End Function
        Public Overrides Sub SetValue(component As Object, value As Object)
            prop.Value = value
            OnValueChanged(component, EventArgs.Empty)
        End Sub
        Public Overrides Function CanResetValue(component As Object) As Boolean
            Return False
        End Function
        Public Overrides Sub ResetValue(component As Object)
        End Sub
        Public Overrides Function ShouldSerializeValue(component As Object) As Boolean
            Return False
        End Function
    End Class

    ''' <summary>Offers the Datasource values as the only choices of a text property.</summary>
    Friend Class ListConverter
        Inherits StringConverter
        Private ReadOnly values As ICollection

        Public Sub New(source As Object)
            values = CType(source, ICollection)
        End Sub
        Public Overrides Function GetStandardValuesSupported(context As ITypeDescriptorContext) As Boolean
            Return True
        End Function
        Public Overrides Function GetStandardValuesExclusive(context As ITypeDescriptorContext) As Boolean
            Return True
        End Function
        Public Overrides Function GetStandardValues(context As ITypeDescriptorContext) As StandardValuesCollection
            Return New StandardValuesCollection(values)
        End Function
    End Class

End Namespace
