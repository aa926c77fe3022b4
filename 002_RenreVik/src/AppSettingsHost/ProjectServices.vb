Namespace AppSettingsHost

    ''' <summary>
    ''' Stands where My.MyProject stands for a WindowsForms application: the one application that
    ''' Main runs, and the default form instances.
    ''' </summary>
    Friend Module ProjectServices

        Friend ReadOnly ApplicationHost As New Global.TrayNotifier.NotifierApplication

        Friend ReadOnly Property Forms() As Global.My.MyProject.MyForms
            Get
                Return Global.My.Forms
            End Get
        End Property
    End Module
End Namespace
