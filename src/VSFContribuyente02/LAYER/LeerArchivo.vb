' Declares an empty reader class in this namespace, distinct from the root-level one.
Namespace VSFContribuyente02.LAYER
Public Class LeerArchivo

End Class
End Namespace
