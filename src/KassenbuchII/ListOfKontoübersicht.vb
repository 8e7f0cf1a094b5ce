' Typed List of Kontoübersicht rows that adds no members to List.
Namespace KassenbuchII
Public Class ListOfKontoübersicht
    Inherits List(Of Kontoübersicht)

End Class
End Namespace
