' Stand-in for the PropertyGridEx control (namespace PropertyGridEx): a PropertyGrid that shows and edits its own
' Item collection when ShowCustomProperties is True, with drop-down lists for items that have a Datasource.
Imports System.ComponentModel

Namespace PropertyGridEx

    Public Class PropertyGridEx
        Inherits PropertyGrid

        Public ReadOnly Property Item As New CustomPropertyCollection
        Public Property AutoSizeProperties As Boolean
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
    End Class

    Public Class CustomProperty
        Public Property Name As String
        Public Property Value As Object
        Public Property IsReadOnly As Boolean
        Public Property Category As String
        Public Property Description As String
        Public Property Visible As Boolean
        ''' <summary>Values offered in a drop-down list: an array or list, or a DataTable (its first column).</summary>
        Public Property Datasource As Object
        Public Property IsDropdownResizable As Boolean
    End Class

    Public Class CustomPropertyCollection
        Inherits CollectionBase
        Implements ICustomTypeDescriptor

        Default Public ReadOnly Property Item(index As Integer) As CustomProperty
            Get
                Return CType(List(index), CustomProperty)
            End Get
        End Property

        Public Function Add(name As String, value As Object, [readOnly] As Boolean, category As String, description As String, visible As Boolean) As Integer
            Return List.Add(New CustomProperty With {.Name = name, .Value = value, .IsReadOnly = [readOnly], .Category = category, .Description = description, .Visible = visible})
        End Function

        Public Function GetProperties(attributes() As Attribute) As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
            Dim list As New List(Of PropertyDescriptor)
            For Each p As CustomProperty In Me.List
                If p.Visible Then list.Add(New CustomPropertyDescriptor(p))
            Next
            Return New PropertyDescriptorCollection(list.ToArray())
        End Function
        Public Function GetProperties() As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
            Return GetProperties(Nothing)
        End Function
        Public Function GetPropertyOwner(pd As PropertyDescriptor) As Object Implements ICustomTypeDescriptor.GetPropertyOwner
            Return Me
        End Function
        Public Function GetAttributes() As AttributeCollection Implements ICustomTypeDescriptor.GetAttributes
            Return TypeDescriptor.GetAttributes(Me, True)
        End Function
        Public Function GetClassName() As String Implements ICustomTypeDescriptor.GetClassName
            Return TypeDescriptor.GetClassName(Me, True)
        End Function
        Public Function GetComponentName() As String Implements ICustomTypeDescriptor.GetComponentName
            Return TypeDescriptor.GetComponentName(Me, True)
        End Function
        Public Function GetConverter() As TypeConverter Implements ICustomTypeDescriptor.GetConverter
            Return TypeDescriptor.GetConverter(Me, True)
        End Function
        Public Function GetDefaultEvent() As EventDescriptor Implements ICustomTypeDescriptor.GetDefaultEvent
            Return Nothing
        End Function
        Public Function GetDefaultProperty() As PropertyDescriptor Implements ICustomTypeDescriptor.GetDefaultProperty
            Return Nothing
        End Function
        Public Function GetEditor(editorBaseType As Type) As Object Implements ICustomTypeDescriptor.GetEditor
            Return Nothing
        End Function
        Public Function GetEvents(attributes() As Attribute) As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
            Return EventDescriptorCollection.Empty
        End Function
        Public Function GetEvents() As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
            Return EventDescriptorCollection.Empty
        End Function
    End Class

    Friend Class CustomPropertyDescriptor
        Inherits PropertyDescriptor
        Private ReadOnly prop As CustomProperty

        Public Sub New(p As CustomProperty)
            MyBase.New(p.Name, New Attribute() {New CategoryAttribute(p.Category), New DescriptionAttribute(p.Description), New ReadOnlyAttribute(p.IsReadOnly)})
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
        Private ReadOnly values As New List(Of Object)

        Public Sub New(source As Object)
            If TypeOf source Is DataTable Then source = CType(source, DataTable).Rows.Cast(Of DataRow).Select(Function(r) r(0))
            For Each v As Object In CType(source, IEnumerable)
                values.Add(v)
            Next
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
