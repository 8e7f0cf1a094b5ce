Namespace KassenbuchII
''' <summary>
''' Zeigt die Kassenbuch-Hilfe (PdfViewer1). Form1 setzt Datei und Seite und zeigt das Fenster ohne
''' Modus, so dass daneben weitergearbeitet werden kann.
''' </summary>
Public Class frmHilfePDF

End Class
End Namespace
