' Part of a designer-generated DevExpress form that declares the form's shared state: the current
' lists of records, the current business data and cash book, a countdown counter and four running
' sums.
Imports DevExpress.Charts.Native
Imports DevExpress.DataAccess.Native
Imports DevExpress.Pdf.Native.BouncyCastle.Asn1.X509
Imports DevExpress.Utils.Drawing.Helpers
Imports DevExpress.Utils.Extensions
Imports DevExpress.Utils.Findgrep
Imports DevExpress.XtraBars.Docking2010
Imports DevExpress.XtraBars.Commands
Imports DevExpress.XtraCharts.Native
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraPrinting.Preview
Imports DevExpress.XtraReports.UI
Imports System.IO


Namespace KassenbuchII
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class Form1
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Friend fields can be read and replaced by any code in the same assembly, not only by this
    ''' form.
    ''' </summary>
    Friend _CurrListOfBelege As ListOfBeleg
    Friend _CurrListofBuchungen As ListOfBuchung
    Friend _CurrListOfKB As ListOfKassenbuch
    Friend _CurrListOfKontos As ListOfKonto
    Friend _CurrListOfKStellen As ListOfKostenstelle
    Friend _CurrGDaten As Geschäftsdaten
    Friend _CurrKB As Kassenbuch
    Private _Cntdwn As Integer
    ''' <summary>
    ''' These running totals are Double fields, so each starts at zero until code assigns it.
    ''' </summary>
    Private _SumEin As Double
    Private _SumAus As Double
    Private _SumUm As Double
    Private _SumVor As Double
    ''' <summary>
    ''' Const values are inlined where they are used, so changing this value takes effect only after
    ''' recompiling.
    ''' </summary>
    Private Const NumberOfRibbonpagesToSaveLayoutFrom As Integer = 5

    Private components As System.ComponentModel.IContainer

End Class
End Namespace
