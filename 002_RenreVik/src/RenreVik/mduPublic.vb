' Declares one application-wide public string, initially empty.
Namespace RenreVik
Public Module mduPublic
    
    Public MyLicenseExtension As String = ""

End Module
End Namespace
