' Tests of the damaged-data scan: a column heading is picked from the list, brought into the form,
' a data type is chosen, and the scan is started. The scan stops at each value that does not fit
' the type, shows its row in TextBoxSatirNo, and the continue button goes on to the next one. In
' the shared data, row 3 holds text and row 5 is empty, and both count as non-numeric.
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.Drawing

Public Class HasarliVeriTests
    ' Column B should be numeric; row 3 holds text and row 5 is empty.
    Private Shared ReadOnly Kayitlar As Object()() = {
        New Object() {"No", "Agirlik"}, New Object() {1, 10}, New Object() {2, "on iki"},
        New Object() {3, 12}, New Object() {4, Nothing}, New Object() {5, 14}}

    <Fact>
    Public Sub ScanStopsAtEachDamagedValueInOrder()
        Dim app = Kitap("Veri", Kayitlar)
        Dim f = RibbondanAc(Of ZalnoRio.FrmHasarliVeri)(ZalnoRio.Globals.ThisAddIn.Ribbon.Button1)
        ' The list offers the heading row's cells of the active sheet.
        Assert.Equal({"No", "Agirlik"}, f.LstBoxKanakCalismaSayfasi.Items.Cast(Of String)())
        f.LstBoxKanakCalismaSayfasi.SelectedItem = "Agirlik"
        f.ButtonCalismaSayfasiniGetir.PerformClick()
        Assert.Equal("Agirlik", f.TextBoxVeriSayfasi.Text)
        f.ComboBoxVeriTipi.SelectedItem = "Sayısal"
        f.ButtonIncelemeBaslat.PerformClick()
        ' Row 1 is the heading and row 2 holds 10, so the first stop is row 3.
        Assert.Equal("3", f.TextBoxSatirNo.Text)
        f.ButtonHatalıVeridenDevam.PerformClick()
        f.ButtonHatalıVeridenDevam.PerformClick()
        ' After the start and two continue clicks, exactly the two bad rows are reported, in row
        ' order, with column 2 as the chosen column's position.
        Assert.Equal({"Satir: 3 Sutun: 2 Sayısal olmayan veri.", "Satir: 5 Sutun: 2 Sayısal olmayan veri."},
                     f.LstBoxMesajlar.Items.Cast(Of String)())
        Dim sayfa = CType(app.ActiveSheet, Excel.Worksheet)
        ' Row 5, the last stop, is painted aqua across the whole row, but row 4, which holds a
        ' valid 12, is not.
        Assert.Equal(ColorTranslator.ToOle(Color.Aqua), CInt(sayfa.Cells(5, 1).EntireRow.Interior.Color))
        Assert.NotEqual(ColorTranslator.ToOle(Color.Aqua), CInt(sayfa.Cells(4, 1).EntireRow.Interior.Color))
        FormlariKapat()
    End Sub

    <Fact>
    Public Sub ScanWithoutDataTypeDoesNothing()
        Kitap("Veri", Kayitlar)
        Dim f = RibbondanAc(Of ZalnoRio.FrmHasarliVeri)(ZalnoRio.Globals.ThisAddIn.Ribbon.Button1)
        f.LstBoxKanakCalismaSayfasi.SelectedItem = "Agirlik"
        f.ButtonIncelemeBaslat.PerformClick()
        ' With no data type picked, the combo reads "YOK" and the scan reports nothing and leaves
        ' the row number at 1.
        Assert.Equal("YOK", f.ComboBoxVeriTipi.Text)
        Assert.Empty(f.LstBoxMesajlar.Items)
        Assert.Equal("1", f.TextBoxSatirNo.Text)
        FormlariKapat()
    End Sub

    <Fact>
    Public Sub ScanWithScreenControlTurnsRedrawBackOnAndNeedsARowNumber()
        Dim app = Kitap("Veri", Kayitlar)
        Dim f = RibbondanAc(Of ZalnoRio.FrmHasarliVeri)(ZalnoRio.Globals.ThisAddIn.Ribbon.Button1)
        f.LstBoxKanakCalismaSayfasi.SelectedItem = "No"
        f.ComboBoxVeriTipi.SelectedItem = "Sayısal"
        ' Column No is all numbers, so no message is expected, and the screen-control option must
        ' leave ScreenUpdating on afterwards.
        f.CheckBoxEkranKontrolu.Checked = True
        f.ButtonIncelemeBaslat.PerformClick()
        Assert.Empty(f.LstBoxMesajlar.Items)
        Assert.True(app.ScreenUpdating)
        ' An empty row number makes a second scan do nothing, without a message or an exception.
        f.TextBoxSatirNo.Text = ""
        f.ButtonIncelemeBaslat.PerformClick()
        Assert.Empty(f.LstBoxMesajlar.Items)
        FormlariKapat()
    End Sub
End Class
