' Typed List of KStellenübersicht rows that adds no members to List.
Namespace KassenbuchII
Public Class ListOfKStellenübersicht
    Inherits List(Of KStellenübersicht)
End Class
End Namespace
