' Clicks each of five ribbon buttons on a one-record workbook and checks that a visible form of
' the matching type opens, with message boxes answered and all forms disposed at the end.
Imports Excel = Microsoft.Office.Interop.Excel

Public Class RibbonTests
    <Fact>
    Public Sub EachRibbonButtonOpensItsForm()
        Dim app = Kitap("Veri", New Object() {"No", "Boy"}, New Object() {1, 10})
        Dim ribbon = ZalnoRio.Globals.ThisAddIn.Ribbon
        Using m As New Mesajlar()
            Dim beklenen = New Dictionary(Of Microsoft.Office.Tools.Ribbon.RibbonButton, Type) From {
                {ribbon.Button1, GetType(ZalnoRio.FrmHasarliVeri)},
                {ribbon.Button2, GetType(ZalnoRio.FrmTanimlayiciIstatistik)},
                {ribbon.BtnAykiriDegerler, GetType(ZalnoRio.FrmAykiriDeger)},
                {ribbon.BtnHesaplar1, GetType(ZalnoRio.MyForm)},
                {ribbon.BtnAnahtarlaBirleştir, GetType(ZalnoRio.FrmAnahtarlaBirlestirme)}}
            For Each cift In beklenen
                cift.Key.PerformClick()
                ' Earlier forms stay open, so the check matches any open form of the expected
                ' type.
                Assert.Contains(Application.OpenForms.Cast(Of Form)(), Function(f) f.GetType() Is cift.Value AndAlso f.Visible)
            Next
        End Using
        FormlariKapat()
    End Sub
End Class
