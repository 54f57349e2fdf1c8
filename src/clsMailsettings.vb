''' <summary>
''' Settings shown in the first property grid of frmProgrammeinstellungen.
''' </summary>
Public Class clsMailsettings
    ''' <summary>
    ''' Each change goes to Globals and is saved in My.Settings at once, so it shows again the next
    ''' time the window opens.
    ''' </summary>
    Public Class MailSettings
        <ComponentModel.Category("Mail"), ComponentModel.Description("Programm, mit dem Mails versendet werden.")>
        Public Property MailClient As String
            Get
                Return My.Settings.MailClient
            End Get
            Set(value As String)
                Globals.MailClient = value
                My.Settings.MailClient = value
                My.Settings.Save()
            End Set
        End Property
    End Class
End Class
