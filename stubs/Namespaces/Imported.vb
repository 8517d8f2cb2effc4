' Stand-in: namespaces that the program only imports (no member of them is used).
' Each needs one public type, or the import fails (Interop.*) or warns.
Namespace Interop.JRO
    Public Class Placeholder
    End Class
End Namespace

Namespace Interop.DAO
    Public Class Placeholder
    End Class
End Namespace
