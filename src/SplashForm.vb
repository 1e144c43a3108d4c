''' <summary>
''' Empty partial form class whose content lives in designer code.
''' </summary>
Public Class SplashForm

End Class
