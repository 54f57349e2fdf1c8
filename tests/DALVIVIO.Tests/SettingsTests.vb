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
            f.Close()
            f.Dispose()
        End Try
    End Sub

    ''' <summary>Sets a property as the property grid does, through its descriptor.</summary>
    Private Shared Sub SetInGrid(o As Object, name As String, value As String)
        TypeDescriptor.GetProperties(o)(name).SetValue(o, value)
    End Sub

    <Fact>
    Public Sub Mail_settings_are_kept_for_the_next_opening()
        Dim s As New clsMailsettings.MailSettings
        Dim old As String = s.MailClient
        Try
            WithSettingsWindow(Sub(f)
                                   Assert.IsType(Of clsMailsettings.MailSettings)(f.Properties.SelectedObject)
                                   SetInGrid(f.Properties.SelectedObject, "MailClient", "Thunderbird")
                               End Sub)
            Assert.Equal("Thunderbird", Globals.MailClient)
            WithSettingsWindow(Sub(f) Assert.Equal("Thunderbird", f.Properties.SelectedObject.MailClient))
        Finally
            s.MailClient = old
        End Try
    End Sub

    <Fact>
    Public Sub DMS_settings_are_kept_for_the_next_opening()
        Dim s As New DMS_Settings
        Dim old() As String = {s.DokumentDir, s.PreViewDir, s.SaveDir}
        Try
            WithSettingsWindow(Sub(f)
                                   Assert.IsType(Of DMS_Settings)(f.Properties_DMS.SelectedObject)
                                   SetInGrid(f.Properties_DMS.SelectedObject, "DokumentDir", "/tmp/dok/")
                                   SetInGrid(f.Properties_DMS.SelectedObject, "PreViewDir", "/tmp/preview/")
                                   SetInGrid(f.Properties_DMS.SelectedObject, "SaveDir", "/tmp/save/")
                               End Sub)
            Assert.Equal({"/tmp/dok/", "/tmp/preview/", "/tmp/save/"}, {Globals.DokumentDir, Globals.PreViewDir, Globals.SaveDir})
            WithSettingsWindow(Sub(f)
                                   Dim d As DMS_Settings = f.Properties_DMS.SelectedObject
                                   Assert.Equal({"/tmp/dok/", "/tmp/preview/", "/tmp/save/"}, {d.DokumentDir, d.PreViewDir, d.SaveDir})
                               End Sub)
        Finally
            s.DokumentDir = old(0) : s.PreViewDir = old(1) : s.SaveDir = old(2)
        End Try
    End Sub

    <Fact>
    Public Sub Master_data_tabs_show_their_tables()
        WithSettingsWindow(Sub(f)
                               For Each t In {Tuple.Create(f.ClsStammdaten_flat1, "tarif"), Tuple.Create(f.ClsStammdaten_flat2, "mailtexte"), Tuple.Create(f.ClsStammdaten_flat3, "konto")}
                                   Using db As New clsDB
                                       Assert.Equal(db.Get_Tabledata(t.Item2).Tables(0).Rows.Count, t.Item1.DataGridView1.Rows.Count)
                                   End Using
                                   Assert.False(t.Item1.ToolStripButton5.Available)
                               Next
                           End Sub)
    End Sub

    <Fact>
    Public Sub Demo_window_shows_the_product_and_the_refused_licence()
        Dim f As New frmDemoMode
        Try
            Assert.Equal(Global.DALVIVIO.My.MySettings.Default.SoftwareType, f.Text)
            f.Show()
            Assert.Equal({Globals.Productname, Globals.Version, Globals.Versionastaum, Globals.Seriennummer, "Demo-Version", Globals.License.KeyCode},
                         {f.lblprodukt.Text, f.lblVersion.Text, f.lblDatum.Text, f.lblSN.Text, f.lblLizenznehmer.Text, f.lblkey.Text})
        Finally
            f.Dispose()
        End Try
        Using g As New frmDemoMode("Info")
            Assert.Equal("Info", g.Text)
        End Using
    End Sub
End Class
