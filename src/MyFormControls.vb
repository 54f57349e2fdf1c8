''' <summary>
''' One control, menu item, tab page or grid column collected by MySecurity, with the keys of its
''' row in the security table (securityobjects).
''' </summary>
Public Class MyFormControls
    Public Property MyControl As Object
    Public Property MyFormname As String
    Public Property MySecurityObjecttype As String
    Public Property MySecurityObject As String
    Public Property MySecurityObjectItem As String
    Private zgLevel As Integer
    Private zgCaption As String

    Sub New(ByVal ctl As Object, ByVal Formname As String, ByVal Objecttype As String, ByVal SecObject As String, ByVal Item As String, ByVal Level As Integer, ByVal Caption As String)
        MyControl = ctl
        MyFormname = Formname
        MySecurityObjecttype = Objecttype
        MySecurityObject = If(SecObject, "")
        MySecurityObjectItem = If(Item, "")
        zgLevel = Level
        zgCaption = If(Caption, "")
    End Sub

    ''' <summary>
    ''' Records the object for the current client unless a row with the same form, object, item
    ''' and type is there already. Returns the number of rows written (1 or 0).
    ''' </summary>
    Public Function Write_Object_to_DB() As Integer
        Using con As New SqlClient.SqlConnection(My.Settings.ConnectionString)
            Using cmd As New SqlClient.SqlCommand("insert into securityobjects (securityobjectkey, mandantnr, formularname, myobject, mysecurityobjectname, myobjecttype, mylevel, caption) " &
                "select (select coalesce(max(securityobjectkey), 0) + 1 from securityobjects), @mandant, @form, @object, @item, @type, @level, @caption " &
                "where not exists (select 1 from securityobjects where mandantnr = @mandant and formularname = @form and myobject = @object and mysecurityobjectname = @item and myobjecttype = @type)", con)
                cmd.Parameters.AddWithValue("@mandant", Invoicing.Support.AppGlobals.ClientNumber)
                cmd.Parameters.AddWithValue("@form", MyFormname)
                cmd.Parameters.AddWithValue("@object", MySecurityObject)
                cmd.Parameters.AddWithValue("@item", MySecurityObjectItem)
                cmd.Parameters.AddWithValue("@type", MySecurityObjecttype)
                cmd.Parameters.AddWithValue("@level", zgLevel)
                cmd.Parameters.AddWithValue("@caption", zgCaption)
                con.Open()
                Return cmd.ExecuteNonQuery()
            End Using
        End Using
    End Function
End Class
