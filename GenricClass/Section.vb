' Written from the callers (002 ClsDLTransaction.3-7): they only create a Section and never use it.
Public Class Section
End Class
