' Test helpers: a workbook of the stand-in Excel with the add-in started on it, and a timer that
' answers the message boxes the forms open and records their text.
Imports System.Reflection
Imports Excel = Microsoft.Office.Interop.Excel

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Friend Module Yardimci
    ''' <summary>A new Excel with one workbook whose first sheet, named ad, holds the rows given.</summary>
    Friend Function Kitap(ad As String, ParamArray satirlar As Object()()) As Excel.Application
        Dim app As New Excel.Application()
        app.Workbooks.Add()
        Dim sayfa As Excel.Worksheet = CType(app.ActiveWorkbook.Sheets(1), Excel.Worksheet)
        sayfa.Name = ad
        SayfayaYaz(sayfa, satirlar)
        Dim eklenti As New ZalnoRio.ThisAddIn(app)
        eklenti.Start()
        Return app
    End Function

    Friend Sub SayfayaYaz(sayfa As Excel.Worksheet, satirlar As Object()())
        For r = 0 To satirlar.Length - 1
            For c = 0 To satirlar(r).Length - 1
                sayfa.Cells(r + 1, c + 1).Value = satirlar(r)(c)
            Next
        Next
    End Sub

    Friend Function Hucre(app As Excel.Application, sayfa As String, adres As String) As Object
        Return CType(app.ActiveWorkbook.Sheets(sayfa), Excel.Worksheet).Range(adres).Value
    End Function

    ''' <summary>The last form of type T that is open.</summary>
    Friend Function AcikForm(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().LastOrDefault()
    End Function

    ''' <summary>Clicks the ribbon button and returns the form it opened.</summary>
    Friend Function RibbondanAc(Of T As Form)(dugme As Microsoft.Office.Tools.Ribbon.RibbonButton) As T
        dugme.PerformClick()
        Return AcikForm(Of T)()
    End Function

    Friend Sub FormlariKapat()
        For Each f In Application.OpenForms.Cast(Of Form)().ToList()
            f.Dispose()
        Next
    End Sub
End Module

''' <summary>While alive, closes each message box as it opens (Yes/OK, or Cevap where it asks) and keeps its text.</summary>
Friend Class Mesajlar
    Implements IDisposable
    Public ReadOnly Metinler As New List(Of String)
    Public Property Cevap As DialogResult = DialogResult.Yes
    Private WithEvents Zamanlayici As New Timer() With {.Interval = 50, .Enabled = True}

    Private Sub Zamanlayici_Tick(sender As Object, e As EventArgs) Handles Zamanlayici.Tick
        For Each f In Application.OpenForms.Cast(Of Form)().ToList()
            If f.GetType().Name <> "MessageBoxForm" OrElse Not f.Visible Then Continue For
            Dim alan = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            Metinler.Add(CStr(alan.GetValue(f)))
            Dim dugmeler = CType(f.GetType().GetField("msgbox_buttons", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), MessageBoxButtons)
            f.DialogResult = If(dugmeler = MessageBoxButtons.OK, DialogResult.OK, Cevap)
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Zamanlayici.Dispose()
    End Sub
End Class
