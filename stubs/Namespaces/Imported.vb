' Stand-in: namespaces that the program only imports (no member of them is used).
' Each needs one public type, or the import warns.
Namespace DAO
    Public Class Placeholder
    End Class
End Namespace

' Imported by frmnote.importexport.vb, nothing used.
Namespace AlreRel
    Public Class Placeholder
    End Class
End Namespace

Namespace AlreRel.DotNetDBAccess
    Public Class Placeholder
    End Class
End Namespace

Namespace AlreRel.DotNetCommunication
    Public Class Placeholder
    End Class
End Namespace
