' A tax section; the import code creates one per row and reads no member of it.
Public Class Section
End Class
