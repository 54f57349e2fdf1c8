' Applies per-form access rules from a SQL Server database to Windows Forms controls and menu
' items, and keeps the database list of securable controls up to date. A security call first loads
' the rule rows for a form into a shared DataSet. It then walks the control tree recursively,
' building a collection of MyFormControls entries, and matches every rule row against that
' collection to disable, hide, lock or remove the matched controls. The connection, adapter,
' DataSet, collection, current form name, menu depth and menu parent name are instance state
' shared by every call, so each call clears and rebuilds what the previous one left. Separate
' paths write the collected entries to the database, report or delete stored rows that no longer
' match any collected control, and force whole control trees to a read-only or editable look
' without using the rules.
Imports Invoicing.Support

Public Class MySecurity

    ''' <summary>
    ''' Backing field for Connectionstring. load_form_data and Delete_Security_Object open the
    ''' shared connection with it, while LoadSessionSecurity uses My.Settings.ConnectionString
    ''' instead, so it must be set before the obsolete-object and delete paths run.
    ''' </summary>
    Private zg_connectionstring As String


    Public Property Connectionstring() As String
        Get
            Return zg_connectionstring
        End Get
        Set(value As String)
            zg_connectionstring = value
        End Set
    End Property

#Region "SetControlSecurity"
    ''' <summary>
    ''' Refers to the same DataSet object as AppGlobals.AppDataSet when the instance is created, so
    ''' the Tables.Clear calls in the load methods empty that shared DataSet. After a load,
    ''' Tables(0) is the freshly filled rule table that ApplySecurity and the obsolete checks read.
    ''' </summary>
    Private securityData As DataSet = AppGlobals.AppDataSet
    ''' <summary>
    ''' One connection shared by every database method; each method sets its ConnectionString, opens
    ''' it and closes it again in its Finally block.
    ''' </summary>
    Private connection As SqlClient.SqlConnection = New SqlClient.SqlConnection
    ''' <summary>
    ''' Created with an empty query; each load replaces SelectCommand with its own stored-procedure
    ''' command before calling Fill.
    ''' </summary>
    Private adapter As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter("", connection)

    Private currentObject As Object   'The Form or Usercontrol you want to handle
    Private securityControls As Collection = New Collection  'All Objects whose securitysettings get changed
    ''' <summary>
    ''' Form name stamped onto every collected entry. It must hold the right name before
    ''' CollectControl, SetControlReadonly or SetControlDefault run, because they read it for every
    ''' entry they add.
    ''' </summary>
    Private zgv_Formularnr As String = ""

    ''' <summary>
    ''' Text of the menu strip or context menu currently being walked. The menu collectors pass it
    ''' as the owner of each item entry, so CollectControl sets it just before descending into a
    ''' menu.
    ''' </summary>
    Private parentName As String

    ''' <summary>
    ''' Current menu nesting depth: 0 for top-level items, raised by one for each DropDownItems
    ''' level that CollectMenuItems enters and lowered again when it leaves.
    ''' </summary>
    Private menuLevel As Integer = 0

    ''' <summary>
    ''' Makes every top-level MenuStrip item and its direct drop-down items visible and enabled
    ''' again, so later rule application starts from an unrestricted menu. Deeper sub-menu items are
    ''' left as they are. It loads the rules and clears the collection, but applies nothing itself.
    ''' </summary>
    Public Sub Reset_Mainmenu(ByRef f As Form)    'For MDI Forms

        currentObject = f
        zgv_Formularnr = f.Name

        Me.LoadSessionSecurity(f.Name)

        securityControls.Clear()

        zgv_Formularnr = f.Name

        For Each c As Control In f.Controls
            ' Matching is on the exact lowercased runtime type name, so a class derived from
            ' MenuStrip under another name is skipped here.
            If LCase(c.GetType.Name) = "menustrip" Then
                Dim mainMenu As MenuStrip = CType(c, MenuStrip)
                menuLevel = 0
                For Each d As Object In mainMenu.Items
                    If LCase(d.GetType.Name) = "toolstripmenuitem" Then
                        Dim tsmi As ToolStripMenuItem = CType(d, ToolStripMenuItem)
                        tsmi.Visible = True
                        tsmi.Enabled = True
                        ' d is typed Object, so DropDownItems is resolved late-bound at run time;
                        ' entries that are not ToolStripMenuItem, such as separators, are skipped.
                        For Each subitem As Object In d.DropDownItems
                            If LCase(subitem.GetType.Name) = "toolstripmenuitem" Then
                                Dim tsmi2 As ToolStripMenuItem = CType(subitem, ToolStripMenuItem)
                                tsmi2.Enabled = True
                                tsmi2.Visible = True
                            End If
                        Next

                    End If
                Next
            End If


        Next

    End Sub

    ''' <summary>
    ''' Main entry for forms: loads the rules for f.Name, rebuilds the collection from the whole
    ''' control tree, then applies every matching rule. The order matters, because ApplySecurity
    ''' reads both the freshly loaded table and the rebuilt collection.
    ''' </summary>
    Public Function Set_Form_Security(ByRef f As Form)

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        'This sub/function sets Security on all controls while runtime.
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        currentObject = f
        zgv_Formularnr = f.Name

        Me.LoadSessionSecurity(f.Name)

        securityControls.Clear()

        zgv_Formularnr = f.Name

        For Each c As Control In f.Controls
            ' Besides the form's direct children and their nested containers, CollectControl also
            ' reaches the context menus attached to grids and tree views it visits.
            Me.CollectControl(c)
        Next

        Me.ApplySecurity()

    End Function

    ''' <summary>
    ''' Same sequence as Set_Form_Security for a user control or other object. f is late-bound, so
    ''' it only needs Name and Controls.
    ''' </summary>
    Public Function Set_Class_Security(ByRef f As Object, ByVal FName As String)

        ''''''''''''''''''''''''''''''''''''
        'This is for user controls....!
        ''''''''''''''''''''''''''''''''''''

        currentObject = f
        zgv_Formularnr = FName

        Me.LoadSessionSecurity(zgv_Formularnr)

        securityControls.Clear()


        ' The rules were loaded for FName, but from here on each collected entry carries the
        ' object's own Name. ApplySecurity matches rows against entries without comparing that
        ' name.
        zgv_Formularnr = f.name

        For Each c As Control In f.Controls
            Me.CollectControl(c)
        Next

        Me.ApplySecurity()


    End Function

    ''' <summary>
    ''' Applies rules to a single menu item. The collection holds just this one entry, with Menuname
    ''' and the item's Name as its identifying names, so only rows matching it can change anything.
    ''' </summary>
    Public Function Set_Menu_Security(ByRef f As Form, ByRef menu As ToolStripMenuItem, ByVal Menuname As String)

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        'This function sets a special menu item while runtime

        currentObject = f
        zgv_Formularnr = f.Name

        Me.LoadSessionSecurity(f.Name)

        securityControls.Clear()

        zgv_Formularnr = f.Name


        Dim mymenu As Object = menu
        Dim mymenutype As Type = mymenu.GetType

        ' The runtime type name is passed as the entry type here, whereas CollectMenuItems records
        ' menu items under the type menustrip.
        securityControls.Add(New MyFormControls(mymenu, zgv_Formularnr, mymenutype.Name, Menuname, mymenu.Name, 0, ""))   'Add Control 

        Me.ApplySecurity()

    End Function

    ''' <summary>
    ''' Forces ctlin's child tree to read-only without loading any rules. Entries it adds carry
    ''' whatever form name the previous call left in zgv_Formularnr.
    ''' </summary>
    Public Function ControlReadonly(ByRef ctlin As Control)

        securityControls.Clear()

        For Each c As Control In ctlin.Controls
            Me.SetControlReadonly(c)
        Next


    End Function

    ''' <summary>
    ''' Loads the rules only as a side effect; nothing is matched against them here. Every supported
    ''' control below the form is greyed, made read-only or disabled regardless of the rules.
    ''' </summary>
    Public Function Set_Form_Readonly(ByRef f As Form)

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        'This sub/function sets nonchangeable security on all controls while runtime.
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        currentObject = f
        zgv_Formularnr = f.Name

        Me.LoadSessionSecurity(f.Name)

        securityControls.Clear()

        For Each c As Control In f.Controls
            Me.SetControlReadonly(c)
        Next
    End Function

    ''' <summary>
    ''' Counterpart of Set_Form_Readonly: walks the same tree and restores the white, enabled,
    ''' editable state; like it, this does not apply the loaded rules.
    ''' </summary>
    Public Function Set_Form_Default(ByRef f As Form)

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        'This sub/function resets all controls to their changeable default while runtime.
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        currentObject = f
        zgv_Formularnr = f.Name

        Me.LoadSessionSecurity(f.Name)

        securityControls.Clear()

        For Each c As Control In f.Controls
            Me.SetControlDefault(c)
        Next
    End Function

    ''' <summary>
    ''' Recursive worker for the read-only pass. Containers are recorded in the collection and their
    ''' children visited; leaf controls are changed in place and not recorded. Dispatch is on the
    ''' exact lowercased runtime type name, so types without a Case, including derived classes under
    ''' another name, are left unchanged and their children are not visited.
    ''' </summary>
    Private Function SetControlReadonly(ByRef d As Object) As String

        Dim mytype As Type = d.GetType    'Each element
        Dim myobjekt As String = LCase(mytype.Name)

        Select Case myobjekt
            Case "splitcontainer"
                ' SplitContainer children live in Panel1 and Panel2, which are walked directly, so
                ' the two panels themselves get no entry.
                securityControls.Add(New MyFormControls(d, zgv_Formularnr, mytype.Name, d.Name, "", 0, ""))   'Add Control 
                Dim sc As SplitContainer = d
                '1st Panel
                For Each ctrl As Object In sc.Panel1.Controls
                    SetControlReadonly(ctrl)
                Next
                '2nd Panel
                For Each ctrl As Object In sc.Panel2.Controls
                    SetControlReadonly(ctrl)
                Next
            Case "tabcontrol", "tabcontrolex"
                securityControls.Add(New MyFormControls(d, zgv_Formularnr, mytype.Name, d.Name, "", 0, ""))   'Add Control 
                ' tabcontrolex must derive from TabControl, or this assignment throws an
                ' InvalidCastException.
                Dim tc As TabControl = d
                For Each tp As Object In tc.TabPages
                    ' d is a ByRef parameter, so this reassignment and the ones made in nested
                    ' calls also change the caller's variable. The loop is unaffected because it
                    ' iterates tc, which was captured before.
                    d = tp
                    SetControlReadonly(d)
                Next
            Case "tabpage"
                Dim t As TabPage = d
                ' A tab page is recorded with its parent TabControl's name as an extra identifier
                ' and level 1, and only the page itself is recorded here before its children are
                ' visited.
                securityControls.Add(New MyFormControls(d, zgv_Formularnr, mytype.Name, d.Name, t.Parent.Name, 1, ""))   'Add Control only the whole tabpage
                For Each c As Control In t.Controls
                    d = c
                    SetControlReadonly(d)
                Next
            Case "groupbox"
                securityControls.Add(New MyFormControls(d, zgv_Formularnr, mytype.Name, d.Name, "", 0, ""))   'Add Control 
                Dim t As GroupBox = d
                For Each c As Control In t.Controls
                    d = c
                    SetControlReadonly(d)
                Next
            Case "panel"
                securityControls.Add(New MyFormControls(d, zgv_Formularnr, mytype.Name, d.Name, "", 0, ""))   'Add Control 
                Dim t As Panel = d
                For Each c As Control In t.Controls
                    d = c
                    SetControlReadonly(d)
                Next
            Case "textbox"
                Dim t As TextBox = d
                t.BackColor = System.Drawing.Color.LightGray
                t.ForeColor = Color.Black
                ' Text boxes stay enabled but read-only, so their text can still be selected and
                ' copied, while combo boxes, check boxes, radio buttons and buttons are disabled
                ' outright.
                t.ReadOnly = True
            Case "maskedtextbox"
                Dim t As MaskedTextBox = d
                t.BackColor = System.Drawing.Color.LightGray
                t.ForeColor = Color.Black
                t.ReadOnly = True
            Case "combobox"
                Dim t As ComboBox = d
                t.Enabled = False
                t.BackColor = System.Drawing.Color.LightGray
                t.ForeColor = Color.Black
            Case "checkbox"
                Dim t As CheckBox = d
                t.Enabled = False
            Case "radiobutton"
                Dim t As RadioButton = d
                t.Enabled = False
            Case "c1dateedit"
                ' Third-party and custom types are handled through late-bound Object calls, so a
                ' missing property raises an error at run time, not at compile time.
                Dim t As Object = d
                t.enabled = False
                t.backcolor = Color.LightGray
                t.ForeColor = Color.Black
            Case "c1csharptextbox"
                Dim t As Object = d
                t.backcolor = Color.LightGray
                t.ForeColor = Color.Black
                t.Readonly = True
            Case "button"
                Dim t As Button = d
                t.Enabled = False
            Case "btnmail"
                Dim t As Object = d
                t.enabled = False
            Case "btnwhatsapp"
                Dim t As Object = d
                t.enabled = False
            Case "ucdpmarea"
                Dim t As Object = d
                t.enabled = False
        End Select

    End Function

    ''' <summary>
    ''' Mirror of SetControlReadonly with the same dispatch, recursion and container entries. It
    ''' restores a white background, black text, Enabled True and ReadOnly False on the same control
    ''' types.
    ''' </summary>
    Private Function SetControlDefault(ByRef d As Object) As String

        Dim mytype As Type = d.GetType    'Each element
        Dim myobjekt As String = LCase(mytype.Name)

        Select Case myobjekt
            Case "splitcontainer"
                securityControls.Add(New MyFormControls(d, zgv_Formularnr, mytype.Name, d.Name, "", 0, ""))   'Add Control 
                Dim sc As SplitContainer = d
                '1st Panel
                For Each ctrl As Object In sc.Panel1.Controls
                    SetControlDefault(ctrl)
                Next
                '2nd Panel
                For Each ctrl As Object In sc.Panel2.Controls
                    SetControlDefault(ctrl)
                Next
            Case "tabcontrol", "tabcontrolex"
                securityControls.Add(New MyFormControls(d, zgv_Formularnr, mytype.Name, d.Name, "", 0, ""))   'Add Control 
                Dim tc As TabControl = d
                For Each tp As Object In tc.TabPages
                    d = tp
                    SetControlDefault(d)
                Next
            Case "tabpage"
                Dim t As TabPage = d
                securityControls.Add(New MyFormControls(d, zgv_Formularnr, mytype.Name, d.Name, t.Parent.Name, 1, ""))   'Add Control only the whole tabpage
                For Each c As Control In t.Controls
                    d = c
                    SetControlDefault(d)
                Next
            Case "groupbox"
                securityControls.Add(New MyFormControls(d, zgv_Formularnr, mytype.Name, d.Name, "", 0, ""))   'Add Control 
                Dim t As GroupBox = d
                For Each c As Control In t.Controls
                    d = c
                    SetControlDefault(d)
                Next
            Case "panel"
                securityControls.Add(New MyFormControls(d, zgv_Formularnr, mytype.Name, d.Name, "", 0, ""))   'Add Control 
                Dim t As Panel = d
                For Each c As Control In t.Controls
                    d = c
                    SetControlDefault(d)
                Next
            Case "textbox"
                Dim t As TextBox = d
                ' Unlike the read-only pass, text boxes are also set Enabled True here, so one
                ' that a rule disabled becomes editable again.
                t.BackColor = System.Drawing.Color.White
                t.ForeColor = Color.Black
                t.Enabled = True
                t.ReadOnly = False
            Case "maskedtextbox"
                Dim t As MaskedTextBox = d
                t.BackColor = System.Drawing.Color.White
                t.ForeColor = Color.Black
                t.Enabled = True
                t.ReadOnly = False
            Case "combobox"
                Dim t As ComboBox = d
                t.Enabled = True
                t.BackColor = System.Drawing.Color.White
                t.ForeColor = Color.Black
            Case "checkbox"
                Dim t As CheckBox = d
                t.Enabled = True
            Case "radiobutton"
                Dim t As RadioButton = d
                t.Enabled = True
            Case "c1dateedit"
                Dim t As Object = d
                t.enabled = True
                t.backcolor = Color.White
                t.ForeColor = Color.Black
            Case "c1csharptextbox"
                Dim t As Object = d
                t.backcolor = Color.White
                t.ForeColor = Color.Black
                t.enabled = True
                t.ReadOnly = False
            Case "button"
                Dim t As Button = d
                t.Enabled = True
            Case "btnmail"
                Dim t As Object = d
                t.enabled = True
            Case "btnwhatsapp"
                Dim t As Object = d
                t.enabled = True
            Case "ucdpmarea"
                Dim t As Object = d
                t.enabled = True
        End Select

    End Function


#End Region

    ''' <summary>
    ''' Loads the rule rows for one form and the current client number through the
    ''' Select_Security_Session procedure into a table named zInsert. Errors are rethrown after the
    ''' connection is closed, so a failed load aborts the calling Set_ method before any rule is
    ''' applied.
    ''' </summary>
    Private Sub LoadSessionSecurity(ByVal formname As String)
        'Load Data from DB!

        Try
            ' This guarded clear and the unconditional one below leave the DataSet empty, so after
            ' Fill the new table is Tables(0) for ApplySecurity.
            If securityData.Tables.Count > 0 Then securityData.Tables.Clear()
        Catch ex As Exception

        End Try
        securityData.Tables.Clear()
        Dim MyCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand
        MyCommand.CommandText = "Select_Security_Session"

        MyCommand.Parameters.Add("@Formularname", SqlDbType.VarChar, 255)
        MyCommand.Parameters.Add("@Session_MandnrID", SqlDbType.Int, 4)

        MyCommand.Parameters(0).Value = formname
        MyCommand.Parameters(1).Value = AppGlobals.ClientNumber
        MyCommand.CommandType = CommandType.StoredProcedure
        MyCommand.Connection = connection

        Try
            ' This path reads the connection string from the application settings, not from the
            ' Connectionstring property.
            connection.ConnectionString = My.Settings.ConnectionString
            connection.Open()

            adapter.SelectCommand = MyCommand
            adapter.Fill(securityData, "zInsert")

            ' Runs only when securityData no longer refers to AppGlobals.AppDataSet. With the
            ' field's initial value both are the same object, so the table is already there and no
            ' copy is added.
            If securityData IsNot AppGlobals.AppDataSet Then AppGlobals.AppDataSet.Tables.Add(securityData.Tables(0).Copy)

        Catch ex As Exception
            Throw
        Finally
            connection.Close()
            adapter.Dispose()
            MyCommand.Dispose()

        End Try

    End Sub

    ''' <summary>
    ''' Matches every loaded rule row against every collected entry. It compares the row's MyObject
    ''' and MySecurityObjectName with the entry's MySecurityObject and MySecurityObjectItem, and
    ''' passes the row's ReadOnly and myRemove flags to SetObjectAccess for each match. Rows form
    ''' the outer loop and entries the inner one, so 3 rows and 40 entries make 120 comparisons, and
    ''' one row can hit several entries.
    ''' </summary>
    Private Sub ApplySecurity()

        For zrowcount As Integer = 0 To securityData.Tables(0).Rows.Count - 1
            Dim myobject As String = securityData.Tables(0).Rows(zrowcount)("MyObject")
            Dim mysecuritylevel As String = securityData.Tables(0).Rows(zrowcount)("MySecurityObjectName")
            ' These values are converted implicitly from the row, so a DBNull in any of the four
            ' columns throws an InvalidCastException.
            Dim myRO As Boolean = securityData.Tables(0).Rows(zrowcount)("ReadOnly")
            Dim myRemove As Boolean = securityData.Tables(0).Rows(zrowcount)("myRemove")

            ' The Collection is 1-based, and the upper bound is read once. Entries that
            ' SetObjectAccess appends through SetControlReadonly during this pass are only scanned
            ' for later rows.
            For zcounter As Integer = 1 To securityControls.Count
                Dim tempsec As MyFormControls = securityControls.Item(zcounter)
                ' And evaluates both comparisons. Only these two names are compared, not the form
                ' name or the type stored on the entry.
                If tempsec.MySecurityObject = myobject And tempsec.MySecurityObjectItem = mysecuritylevel Then
                    SetObjectAccess(tempsec.MyControl, myRO, myRemove, mysecuritylevel)
                End If
            Next

        Next
    End Sub

    ''' <summary>
    ''' ctlremove receives the row's myRemove flag. For button, groupbox and menu item, hiding also
    ''' disables. Types not listed here are left unchanged even if a row matches.
    ''' </summary>
    Private Sub SetObjectAccess(ByRef ctlin As Object, ByVal ctlro As Boolean, ByVal ctlremove As Boolean, ByVal mysecuritylevel As String)

        ' Dispatch is by exact lowercased runtime type name. Apart from the c1csharptextbox case,
        ' flags only turn Enabled or Visible off or lock a column, so a control restricted earlier
        ' stays restricted until something like SetControlDefault or Reset_Mainmenu turns it back
        ' on.
        Dim object_type As String = LCase(ctlin.GetType.Name)
        Select Case object_type
            Case "button"
                Dim btn As Button = CType(ctlin, Button)
                If ctlro Then btn.Enabled = False
                If ctlremove Then
                    btn.Visible = False
                    btn.Enabled = False
                End If
            Case "groupbox"
                Dim t As GroupBox = CType(ctlin, GroupBox)
                If ctlro Then t.Enabled = False
                If ctlremove Then
                    t.Visible = False
                    t.Enabled = False
                End If
            Case "toolstripmenuitem"
                Dim mymenu As ToolStripMenuItem = CType(ctlin, ToolStripMenuItem)
                If ctlro Then mymenu.Enabled = False
                If ctlremove Then
                    mymenu.Visible = False
                    mymenu.Enabled = False
                End If
            Case "textbox", "numbox", "combobox", "checkbox", "email_textbox", "panel", "ucdpmarea", "maskedtextbox", "c1dateedit" 'generic handling for some elements
                ' For these types read-only means disabled, not ReadOnly, and both calls are
                ' late-bound on Object.
                If ctlro Then ctlin.Enabled = False
                If ctlremove Then ctlin.Visible = False
            Case "c1csharptextbox"
                If ctlro Then ctlin.Enabled = False
                ' When ctlro is False, enabled is set to True, so a matching row without ReadOnly
                ' re-enables this control, unlike the other cases. An error from either late-bound
                ' call is ignored.
                Try
                    If ctlro Then ctlin.ReadOnly = True
                    ctlin.enabled = Not ctlro
                Catch ex As Exception

                End Try
                If ctlremove Then ctlin.Visible = False
            Case "tabpage"
                ' Removal looks for the first collected entry named like the page's parent,
                ' removes the page from that TabControl and returns, skipping the read-only step.
                ' If no entry matches, the read-only step still runs when ctlro is set.
                If ctlremove Then
                    Dim t As TabPage = CType(ctlin, TabPage)
                    For Each at As MyFormControls In securityControls
                        If at.MySecurityObject = t.Parent.Name Then
                            CType(at.MyControl, TabControl).TabPages.Remove(t)
                            Return
                        End If
                    Next
                End If
                If ctlro Then
                    ' => Set all controls in the TabPage to read only
                    For Each ctrl As Control In ctlin.controls
                        ' Uses the same routine as Set_Form_Readonly, which appends container
                        ' entries to securityControls while ApplySecurity is still scanning it.
                        SetControlReadonly(ctrl)
                    Next
                End If

            Case "c1truedbgrid"
                Dim c1grid As C1.Win.C1TrueDBGrid.C1TrueDBGrid = CType(ctlin, C1.Win.C1TrueDBGrid.C1TrueDBGrid)
                ' An empty MySecurityObjectName targets the whole grid. Any other value is used as
                ' the DisplayColumns key in the first split, and CollectControl records column
                ' entries by caption, so a row naming Price locks or hides the displayed column
                ' keyed Price.
                If mysecuritylevel = "" Then 'first: handle the whole grid
                    If ctlro Then
                        c1grid.Enabled = False
                    End If
                    If ctlremove Then
                        ctlin.Visible = False
                    End If
                Else 'splitcolumns when the securitylevel is set
                    If ctlro Then
                        c1grid.Splits(0).DisplayColumns(mysecuritylevel).Locked = True
                    End If
                    If ctlremove Then
                        c1grid.Splits(0).DisplayColumns(mysecuritylevel).Visible = False
                    End If

                End If
        End Select
    End Sub

#Region "listcontrols"
    ''' <summary>
    ''' Writes every securable object found in f to the database under FName and reports the total.
    ''' Unlike Set_Class_Security, which stamps f's own Name, FName is stamped on every entry here.
    ''' </summary>
    Public Function List_Class_Controls(ByRef f As Object, ByVal FName As String)
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' This is to fill the control array with all controls on a Form
        '
        ' It is not necessary to call this function with the created "wizard" - only if you want a complete
        ' list of all of the controls on a form/usercontrol.
        '
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Dim nr As Integer = 0
        securityControls.Clear()
        zgv_Formularnr = FName

        For Each c As Control In f.Controls
            Me.CollectControl(c)
        Next

        For i As Integer = 1 To securityControls.Count
            Dim tempsec As MyFormControls = securityControls.Item(i)
            ' The count adds up whatever Write_Object_to_DB returns for each entry.
            nr += tempsec.Write_Object_to_DB
        Next
        MsgBox(FName & ": " & nr.ToString & " Objekte wurden geschrieben.", MsgBoxStyle.Information, FName)
    End Function

    ''' <summary>
    ''' Form version of List_Class_Controls; entries are stamped with f.Name, which also titles the
    ''' message box.
    ''' </summary>
    Public Function List_Form_Controls(ByRef f As Form)
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' This is to fill the control array with all controls on a Form
        '
        ' It is not necessary to call this function with the created "wizard" - only if you want a complete
        ' list of all of the controls on a form/usercontrol.
        '
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Dim nr As Integer = 0
        securityControls.Clear()
        zgv_Formularnr = f.Name


        For Each c As Control In f.Controls
            Me.CollectControl(c)
        Next


        For i As Integer = 1 To securityControls.Count
            Dim tempsec As MyFormControls = securityControls.Item(i)
            'a.)Write to Database
            nr += tempsec.Write_Object_to_DB
        Next

        MsgBox(f.Name & ": " & nr.ToString & " Objekte wurden geschrieben.", MsgBoxStyle.Information, zgv_Formularnr)
    End Function

    ''' <summary>
    ''' Recursive collector that adds MyFormControls entries for a control and, for containers,
    ''' menus, tool strips, grids and tree views, for what lies beneath them. A type not listed
    ''' falls to Case Else and gets a single entry, but its children are not visited, so controls
    ''' inside, for example, a user control or a FlowLayoutPanel are not collected.
    ''' </summary>
    Private Function CollectControl(ByRef d As Object) As String
        Dim mytype As Type = d.GetType    'Each element
        Dim myobjekt As String = LCase(mytype.Name)

        Select Case myobjekt
            Case "menustrip"
                securityControls.Add(New MyFormControls(d, zgv_Formularnr, mytype.Name, d.Name, "", 0, ""))
                ' The strip's Text, not its Name, becomes parentName for its item entries.
                parentName = d.Text
                CollectMenuStrip(d)
            Case "contextmenustrip"
                securityControls.Add(New MyFormControls(d, zgv_Formularnr, mytype.Name, d.Name, "", 0, ""))
                parentName = d.Text
                CollectContextMenu(d)
            Case "toolstrip"
                securityControls.Add(New MyFormControls(d, zgv_Formularnr, mytype.Name, d.Name, "", 0, ""))
                Dim c1rb As ToolStrip = d
                Try
                    For c As Integer = 0 To c1rb.Items.Count - 1
                        Try
                            ' Items that are not ToolStripButton fail this assignment and are
                            ' skipped by the inner Catch, so only buttons are recorded, each with
                            ' the strip's type and name and level 1.
                            Dim rbbtn As ToolStripButton = c1rb.Items(c)
                            securityControls.Add(New MyFormControls(rbbtn, zgv_Formularnr, mytype.Name, d.Name, rbbtn.Name, 1, ""))
                        Catch ex As Exception

                        End Try

                    Next
                Catch ex As Exception

                End Try
            Case "splitcontainer"
                securityControls.Add(New MyFormControls(d, zgv_Formularnr, mytype.Name, d.Name, "", 0, ""))   'Add Control 
                Dim sc As SplitContainer = d
                '1st Panel
                For Each ctrl As Object In sc.Panel1.Controls
                    CollectControl(ctrl)
                Next
                '2nd Panel
                For Each ctrl As Object In sc.Panel2.Controls
                    CollectControl(ctrl)
                Next
            Case "tabcontrol", "tabcontrolex"
                securityControls.Add(New MyFormControls(d, zgv_Formularnr, mytype.Name, d.Name, "", 0, ""))   'Add Control 
                Dim tc As TabControl = d
                For Each tp As Object In tc.TabPages
                    d = tp
                    CollectControl(d)
                Next
            Case "tabpage"
                Dim t As TabPage = d
                securityControls.Add(New MyFormControls(d, zgv_Formularnr, mytype.Name, d.Name, t.Parent.Name, 1, ""))   'Add Control only the whole tabpage
                For Each c As Control In t.Controls
                    d = c
                    CollectControl(d)
                Next
            Case "groupbox"
                securityControls.Add(New MyFormControls(d, zgv_Formularnr, mytype.Name, d.Name, "", 0, ""))   'Add Control 
                Dim t As GroupBox = d
                For Each c As Control In t.Controls
                    d = c
                    CollectControl(d)
                Next
            Case "panel"
                securityControls.Add(New MyFormControls(d, zgv_Formularnr, mytype.Name, d.Name, "", 0, ""))   'Add Control 
                Dim t As Panel = d
                For Each c As Control In t.Controls
                    d = c
                    CollectControl(d)
                Next
            Case "c1truedbgrid"
                securityControls.Add(New MyFormControls(d, zgv_Formularnr, mytype.Name, d.Name, "", 0, ""))   'Add Control 
                Dim t As C1.Win.C1TrueDBGrid.C1TrueDBGrid = d
                For i As Integer = 0 To t.Columns.Count - 1
                    ' The grid is recorded once with an empty item, then once more per column with
                    ' its caption, all pointing at the same grid object; SetObjectAccess treats a
                    ' non-empty name as a column.
                    securityControls.Add(New MyFormControls(d, zgv_Formularnr, mytype.Name, d.Name, t.Columns(i).Caption, 0, t.Columns(i).Caption))   'Add Control 
                Next
                'Contextmenustrip
                Try
                    ' If the grid has no ContextMenuStrip, reading Name throws a
                    ' NullReferenceException, which the empty Catch absorbs; a menu with an empty
                    ' name is skipped as well.
                    If t.ContextMenuStrip.Name <> "" Then
                        Dim contextmenu As ContextMenuStrip = t.ContextMenuStrip
                        CollectControl(contextmenu)
                    End If
                Catch ex As Exception
                End Try
                'Eingebettete Controls
                For Each ctrl As Object In t.Controls
                    ' Controls hosted inside the grid are collected too.
                    CollectControl(ctrl)
                Next
            Case "treeview"

                ' Only the tree view itself and its context menu are recorded; its nodes get no
                ' entries.
                securityControls.Add(New MyFormControls(d, zgv_Formularnr, mytype.Name, d.Name, "", 0, ""))   'Add Control 
                Dim mytree As TreeView = d

                Try
                    If mytree.ContextMenuStrip.Name <> "" Then
                        Dim mycontextmenu As ContextMenuStrip = mytree.ContextMenuStrip
                        CollectControl(mycontextmenu)
                    End If
                Catch ex As Exception

                End Try

            Case Else
                '----> Rest of the controls:
                'just add the control
                securityControls.Add(New MyFormControls(d, zgv_Formularnr, mytype.Name, d.Name, "", 0, ""))   'Add Control 

        End Select

    End Function

    ''' <summary>
    ''' Records each top-level ToolStripMenuItem at level 0 under the type menustrip and the current
    ''' parentName, then descends into its drop-downs. Other item kinds, and everything below them,
    ''' are skipped.
    ''' </summary>
    Private Function CollectMenuStrip(ByRef d As Object) As Object

        Dim c1r As MenuStrip = d

        menuLevel = 0

        For Each c1rt As Object In c1r.Items
            If LCase(c1rt.GetType.Name) = "toolstripmenuitem" Then
                securityControls.Add(New MyFormControls(c1rt, zgv_Formularnr, "menustrip", parentName, c1rt.Name, menuLevel, ""))
                Dim c1rbt As ToolStripMenuItem = c1rt
                CollectMenuItems(c1rbt)
            End If
        Next

        Return Nothing

    End Function

    ''' <summary>
    ''' Context menu items are recorded exactly like main menu items, including the type menustrip.
    ''' Errors while walking are swallowed, which can leave the collection partly filled.
    ''' </summary>
    Private Function CollectContextMenu(ByRef d As Object) As Object

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        'Function for ContextMenu to save all security relevant objects
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Dim ctxtmnu As ContextMenuStrip = d
        menuLevel = 0
        Try
            For Each ctmi As Object In ctxtmnu.Items
                If LCase(ctmi.GetType.Name) = "toolstripmenuitem" Then
                    securityControls.Add(New MyFormControls(ctmi, zgv_Formularnr, "menustrip", parentName, ctmi.Name, menuLevel, ""))
                    Dim c1rbt As ToolStripMenuItem = ctmi
                    CollectMenuItems(c1rbt)
                End If
            Next
        Catch ex As Exception

        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Depth-first walk of the drop-down items: for File &gt; Open &gt; Recent, the caller records
    ''' File at 0, and this method records Open at 1 and Recent at 2. The decrement on return
    ''' restores the level for the next sibling.
    ''' </summary>
    Private Function CollectMenuItems(ByRef c1rbt As ToolStripMenuItem) As Object

        menuLevel += 1
        For Each tsmi As Object In c1rbt.DropDownItems
            If LCase(tsmi.GetType.Name) = "toolstripmenuitem" Then
                securityControls.Add(New MyFormControls(tsmi, zgv_Formularnr, "menustrip", parentName, tsmi.Name, menuLevel, ""))
                Dim tsmib As ToolStripMenuItem = CType(tsmi, ToolStripMenuItem)
                CollectMenuItems(tsmib)
            End If
        Next
        menuLevel -= 1

    End Function
#End Region

#Region "printscreen"
    Public Function Print_Screen(ByRef ctl As Control)   'This function saves the screen of the control to point
        saveasbitmap(ctl, ctl.Name)
        Return Nothing
    End Function

    Public Function Generate_HTML()
        saveasbitmap(currentObject, "c1ribbon1")
        Return Nothing
    End Function

    Public Function saveasbitmap(ByRef ctl As Control, filename As String)
        'Obsolete

        Return Nothing
    End Function
#End Region

#Region "Obsolete"
    ''' <summary>
    ''' Reports stored rows that no longer match any control: it loads all rows for the class or
    ''' form name, rebuilds the collection under that name and lists every row for which no entry
    ''' has the same form name, object, sub-item and type. Nothing is changed in the database.
    ''' </summary>
    Public Function Check_Obsoloet(ByVal f As Object, Optional ByVal Classname As String = "", Optional ByVal Formularname As String = "") 'Function for listing the old controls of a form => when a proper element is renamed
        'If it is a class, you can submit the name of the object with the variable Classname. If the Classname is not in the database, you need another variable for the name!
        Dim zO As String = ""

        'Option Check Classname / Filename


        If Classname <> "" Then   'has to load the classname
            load_form_data(Classname)
            If Formularname = "" Then
                ' The display name falls back to Classname, or to the form's Text, and is used
                ' only for the message title and text.
                Formularname = Classname
            End If
        Else
            load_form_data(f.Name)
            If Formularname = "" Then
                Formularname = f.Text
            End If

        End If



        securityControls.Clear()
        'Forms/Class
        If Classname <> "" Then
            zgv_Formularnr = Classname
        Else
            ' Entries must carry the same name the rows were loaded for, because the match below
            ' also compares the form name.
            zgv_Formularnr = f.name
        End If

        For Each c As Control In f.Controls
            Me.CollectControl(c)
        Next

        zO = ""

        'Loop1: Security Element für Security Element
        For Each row As DataRow In securityData.Tables(0).Rows
            Dim myfound As Boolean = False
            For zcounter As Integer = 1 To securityControls.Count
                Dim tempsec As MyFormControls = securityControls.Item(zcounter)

                ' All four values must agree; renaming a control changes its object name, so its
                ' old row finds no entry and is listed.
                If tempsec.MyFormname = row("Formularname") And
                    tempsec.MySecurityObject = row("MyObject") And
                    tempsec.MySecurityObjectItem = row("MySecurityObjectName") And
                    tempsec.MySecurityObjecttype = row("MyObjectType") Then
                    myfound = True
                    Exit For
                End If
            Next
            If myfound = False Then
                If zO <> "" Then zO &= vbLf
                ' Each unmatched row adds one line, separated by line feeds, naming its type and
                ' sub-item.
                zO = zO + "Objekttyp: " + row("MyObjectType") + " - Weitere Beschreibung: " + row("MySecurityObjectName")
            End If

        Next
        If zO <> "" Then
            zO = Formularname & " hat die folgenden veralteten(in Security) Objekte:" & vbLf & zO
        Else
            zO = Formularname & " enthält keine veralteten Objekte."
        End If

        MsgBox(zO, MsgBoxStyle.Information, Formularname)
    End Function

    ''' <summary>
    ''' Uses the same matching as Check_Obsoloet, but deletes each unmatched row by its
    ''' SecurityObjectkey, one call and one connection open per row.
    ''' </summary>
    Public Function Delete_Obsoloet(ByVal f As Object, Optional ByVal Classname As String = "", Optional ByVal Formularname As String = "") 'Function for Deleting the old controls of a form => after renaming a button or textbox in the form.

        'Option Check Classname / Filename

        If Classname <> "" Then   'has to load the classname
            load_form_data(Classname)
            If Formularname = "" Then
                Formularname = Classname
            End If
        Else
            load_form_data(f.Name)
            If Formularname = "" Then
                Formularname = f.Text
            End If

        End If

        securityControls.Clear()
        'Forms/Class
        If Classname <> "" Then
            zgv_Formularnr = Classname
        Else
            zgv_Formularnr = f.Name
        End If

        For Each c As Control In f.Controls
            Me.CollectControl(c)
        Next


        Dim nr As Integer = 0


        'Loop1: Security Element für Security Element
        For Each row As DataRow In securityData.Tables(0).Rows
            Dim myfound As Boolean = False
            For zcounter As Integer = 1 To securityControls.Count
                Dim tempsec As MyFormControls = securityControls.Item(zcounter)

                If tempsec.MyFormname = row("Formularname") And
                    tempsec.MySecurityObject = row("MyObject") And
                    tempsec.MySecurityObjectItem = row("MySecurityObjectName") And
                    tempsec.MySecurityObjecttype = row("MyObjectType") Then
                    myfound = True
                    Exit For
                End If
            Next
            If myfound = False Then

                ' Delete_Security_Object shows its own error message instead of throwing, so nr
                ' counts attempted deletes, including any that failed.
                Delete_Security_Object(CInt(row("SecurityObjectkey")))
                nr += 1
            End If

        Next

        MsgBox(Formularname & ": " & nr.ToString & " Objekte wurden gelöscht.", MsgBoxStyle.Information, Formularname)

    End Function
#End Region
    ''' <summary>
    ''' Loads every security row for the form with no client parameter, unlike LoadSessionSecurity.
    ''' Connectionstring must be set first. An error of the load reaches the caller.
    ''' </summary>
    Public Sub load_form_data(ByVal formname As String)

        Try
            If securityData.Tables.Count > 0 Then securityData.Tables.Clear()
        Catch ex As Exception

        End Try
        securityData.Tables.Clear()
        Dim MyCommand As SqlClient.SqlCommand = New SqlClient.SqlCommand
        ' The procedure name is qualified with database and schema, so it resolves the same way
        ' whatever the connection's default database is.
        MyCommand.CommandText = "[dalvivio].[dbo].[Select_Security_Form]"

        MyCommand.Parameters.Add("@Formularname", SqlDbType.VarChar, 255)

        MyCommand.Parameters(0).Value = formname
        MyCommand.CommandType = CommandType.StoredProcedure
        MyCommand.Connection = connection

        Try

            connection.ConnectionString = Me.Connectionstring
            connection.Open()

            adapter.SelectCommand = MyCommand
            ' Fills the table named zInsert, which is Tables(0) after the clears above and is what
            ' Check_Obsoloet and Delete_Obsoloet scan; unlike LoadSessionSecurity, no copy goes to
            ' AppGlobals.AppDataSet.
            adapter.Fill(securityData, "zInsert")

        Catch ex As Exception
            Throw
        Finally
            connection.Close()
            adapter.Dispose()
            MyCommand.Dispose()

        End Try
    End Sub

#Region "Security Objects"
    ''' <summary>
    ''' Deletes one stored row by key for the current client number. Any error is shown in a message
    ''' box and not passed on, and the Finally block closes the connection either way.
    ''' </summary>
    Public Sub Delete_Security_Object(key As Integer)
        Dim sqlcmd As New SqlClient.SqlCommand
        sqlcmd.CommandText = "Delete_Security_Object"
        sqlcmd.Parameters.Add("@Key", SqlDbType.Int, 4)
        sqlcmd.Parameters.Add("@Mandantnr", SqlDbType.Int, 4)

        sqlcmd.Parameters(0).Value = key
        sqlcmd.Parameters(1).Value = AppGlobals.ClientNumber

        sqlcmd.CommandType = CommandType.StoredProcedure
        sqlcmd.Connection = connection
        Try

            connection.ConnectionString = Me.Connectionstring
            connection.Open()
            sqlcmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            connection.Close()
            sqlcmd.Dispose()
        End Try
    End Sub
#End Region


End Class
