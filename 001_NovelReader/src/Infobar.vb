''' <summary>
''' Information strip at the top of the search tab (info colour, hidden by the designer); nothing
''' shows it or sets its text, so it stays a plain strip.
''' </summary>
Public Class Infobar
    Inherits UserControl
End Class
