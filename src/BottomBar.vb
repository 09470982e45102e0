''' <summary>
''' Declares an empty class; it adds no members or behaviour of its own.
''' </summary>
Public Class BottomBar

End Class
