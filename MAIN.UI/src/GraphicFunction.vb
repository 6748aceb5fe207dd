''' <summary>
''' Declares a class with no members, so nothing in it runs.
''' </summary>
Public Class GraphicFunction


End Class
