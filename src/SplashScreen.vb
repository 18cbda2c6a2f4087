''' <summary>
''' Declares the class with an empty body that adds no members or behavior.
''' </summary>
Public Class SplashScreen

End Class
