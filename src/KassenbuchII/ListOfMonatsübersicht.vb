' Typed List of Monatsübersicht rows that adds no members to List.
Namespace KassenbuchII
Public Class ListOfMonatsübersicht
    Inherits List(Of Monatsübersicht)
End Class
End Namespace
