''' <summary>
''' An empty class declaration with no fields, methods or handlers.
''' </summary>
Public Class cjButton
End Class
