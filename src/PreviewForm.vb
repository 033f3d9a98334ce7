''' <summary>
''' Declares a form type that adds no code of its own.
''' </summary>
Public Class PreviewForm

End Class
