''' <summary>A progress holder that the add-ons create; nothing is kept in it yet.</summary>
Public Class JK_Progres
End Class
