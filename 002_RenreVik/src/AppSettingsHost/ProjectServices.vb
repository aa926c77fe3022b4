Namespace AppSettingsHost

    ''' <summary>
    ''' Holds the one application that Main runs, which My.MyProject.Application holds in a
    ''' WindowsForms application.
    ''' </summary>
    Friend Module ProjectServices

        Friend ReadOnly ApplicationHost As New Global.TrayNotifier.NotifierApplication
    End Module
End Namespace
