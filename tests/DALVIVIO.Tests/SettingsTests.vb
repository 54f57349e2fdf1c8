Imports System.ComponentModel

''' <summary>frmProgrammeinstellungen and frmDemoMode (the master data tabs need stubs/start-database.sh).</summary>
Public Class SettingsTests

    ''' <summary>Opens the settings window, hands the object of a grid to check, and closes it.</summary>
    Private Shared Sub WithSettingsWindow(check As Action(Of frmProgrammeinstellungen))
        Dim f As New frmProgrammeinstellungen
        Try
            f.Show()
            check(f)
        Finally
            ' Close comes before Dispose, so the window goes through its closing path even when
            ' check throws.
            f.Close()
            f.Dispose()
        End Try
    End Sub

    ''' <summary>Sets a property as the property grid does, through its descriptor.</summary>
    Private Shared Sub SetInGrid(o As Object, name As String, value As String)
        ' The PropertyDescriptorCollection indexer returns Nothing for an unknown name, so name
        ' must match a property of the selected object exactly.
        TypeDescriptor.GetProperties(o)(name).SetValue(o, value)
    End Sub

    <Fact>
    Public Sub Mail_and_DMS_settings_are_kept_for_the_next_opening()
        Dim m As New clsMailsettings.MailSettings
        Dim d As New DMS_Settings
        ' The current values are read through fresh settings objects, so Finally can write them
        ' back after the test.
        Dim mailclient As String = m.MailClient
        Dim dokumentdir As String = d.DokumentDir
        Try
            WithSettingsWindow(Sub(f)
                                   SetInGrid(f.Properties.SelectedObject, "MailClient", "Thunderbird")
                                   SetInGrid(f.Properties_DMS.SelectedObject, "DokumentDir", "/tmp/dok/")
                               End Sub)
            ' After the window has closed, the values have reached Globals.
            Assert.Equal({"Thunderbird", "/tmp/dok/"}, {Globals.MailClient, Globals.DokumentDir})
            ' A second opening shows them again, so they were stored and not only kept by the
            ' first window.
            WithSettingsWindow(Sub(f) Assert.Equal({"Thunderbird", "/tmp/dok/"}, {f.Properties.SelectedObject.MailClient, f.Properties_DMS.SelectedObject.DokumentDir}))
        Finally
            m.MailClient = mailclient
            d.DokumentDir = dokumentdir
        End Try
    End Sub

    <Fact>
    Public Sub Master_data_tabs_show_their_tables_and_save_a_changed_Tarif()
        WithSettingsWindow(Sub(f)
                               ' Each master data tab is paired with its table, and its grid must
                               ' show as many rows as the table returns when read directly.
                               For Each t In {Tuple.Create(f.ClsStammdaten_flat1, "tarif"), Tuple.Create(f.ClsStammdaten_flat2, "mailtexte"), Tuple.Create(f.ClsStammdaten_flat3, "konto")}
                                   Using db As New clsDB
                                       Assert.Equal(db.Get_Tabledata(t.Item2).Tables(0).Rows.Count, t.Item1.DataGridView1.Rows.Count)
                                   End Using
                                   Assert.False(t.Item1.ToolStripButton5.Available)
                               Next
                               ' The grid's data is a DataTable behind a BindingSource;
                               ' taxpunktwert is changed in the row with nrtarif 2, and
                               ' ToolStripButton2 then writes the change.
                               Dim tarif = CType(CType(f.ClsStammdaten_flat1.DataGridView1.DataSource, BindingSource).DataSource, DataTable)
                               tarif.Select("nrtarif=2")(0)("taxpunktwert") = 3.25D
                               f.ClsStammdaten_flat1.ToolStripButton2.PerformClick()
                           End Sub)
        Using db As New clsDB
            Try
                Assert.Equal(3.25D, db.Get_Tabledata("tarif", "", "select * from tarif where nrtarif=@p0", "", False, 2).Tables(0).Rows(0)("taxpunktwert"))
            Finally
                ' The tarif is set back to 3.1 in Finally whether or not the assertion passed, so
                ' the shared database is left as the other tests expect it.
                db.Exec_SQL("update tarif set taxpunktwert=@p0 where nrtarif=@p1", 3.1D, 2)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub Demo_window_shows_the_product_and_the_refused_licence()
        Dim f As New frmDemoMode
        Try
            ' The title is checked before Show and must already equal the SoftwareType setting.
            Assert.Equal(Global.DALVIVIO.My.MySettings.Default.SoftwareType, f.Text)
            f.Show()
            ' After Show, the labels carry the product data from Globals, and the licensee label
            ' reads "Demo-Version".
            Assert.Equal({Globals.Productname, Globals.Version, Globals.Versionastaum, Globals.Seriennummer, "Demo-Version"},
                         {f.lblprodukt.Text, f.lblVersion.Text, f.lblDatum.Text, f.lblSN.Text, f.lblLizenznehmer.Text})
        Finally
            f.Dispose()
        End Try
    End Sub
End Class
