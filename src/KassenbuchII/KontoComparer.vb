' Treats two Konto objects as equal when their booking-account number and tax rate match, ignoring
' Kontonummer and Bezeichnung.
Namespace KassenbuchII
Public Class KontoComparer
    Implements Collections.Generic.IEqualityComparer(Of Konto)

    Public Overloads Function Equals(x As Konto, y As Konto) As Boolean Implements Collections.Generic.IEqualityComparer(Of Konto).Equals
        ' Steuersatz is compared as an exact Double.
        If (x.BuchungskontoNr = y.BuchungskontoNr AndAlso
            x.Steuersatz = y.Steuersatz) Then
            Return True
        End If
        Return False
    End Function

    Public Overloads Function GetHashCode(k As Konto) As Integer Implements Collections.Generic.IEqualityComparer(Of Konto).GetHashCode
        If k Is Nothing Then
            Return 0
        End If
        ' The hash is built from the same two fields joined as text, so pairs that compare equal
        ' hash alike.
        Return String.Format("{0}{1}", k.BuchungskontoNr, k.Steuersatz).GetHashCode()
    End Function
End Class
End Namespace
