' Tests of the descriptive statistics form and the outlier form, both opened from their ribbon
' buttons on a sheet whose first row holds the headings. Statistics are written as one line per
' column, with an optional subgroup count for a categorical column, and can be copied to the
' clipboard. The outlier form computes Z scores against a threshold, lists the rows beyond it, and
' paints those cells orange. Both forms report a missing selection or unusable data through
' messages and leave their result lists empty.
Imports Excel = Microsoft.Office.Interop.Excel

Public Class IstatistikTests
    ' Agirlik 10..18 by 2: sum 70, mean 14, sample SD Sqrt(40 / 4) = 3.1623, SE SD / Sqrt(5) = 1.4142, CV 22.588 %.
    Private Shared ReadOnly Kayitlar As Object()() = {
        New Object() {"No", "Cins", "Agirlik"}, New Object() {1, "E", 10}, New Object() {2, "D", 12},
        New Object() {3, "E", 14}, New Object() {4, "d", 16}, New Object() {5, "E", 18}}

    <Fact>
    Public Sub DescriptiveStatisticsAndSubgroupCounts()
        Kitap("Veri", Kayitlar)
        Dim f = RibbondanAc(Of ZalnoRio.FrmTanimlayiciIstatistik)(ZalnoRio.Globals.ThisAddIn.Ribbon.Button2)
        f.LstBoxKaynakCalismaSayfasi.SelectedItem = "Agirlik"
        f.ButtonCalismaSayfasiniGetir.PerformClick()
        f.ButtonTanimlayici.PerformClick()
        f.LstBoxKaynakCalismaSayfasi.SelectedItem = "Cins"
        ' With the check box on, the selected column is counted by level instead: "d" and "D" fall
        ' into one group shown as D (2 rows), E has 3, and D is listed first.
        f.CheckBox1.Checked = True
        f.ButtonTanimlayici.PerformClick()
        ' Figures are rounded to three decimals: SS is the sample standard deviation, SH the
        ' standard error and VK the coefficient of variation, as worked out above.
        Assert.Equal({"Agirlik (5) Toplam=70 Ortalama=14 Minimum=10 Maximum=18 SS=3.162 SH=1.414 VK=22.588",
                      "---- Alt Düzey Dağılımı ----", "Cins | D : n=2", "Cins | E : n=3"},
                     f.ListBoxIstatistikler.Items.Cast(Of String)())
        f.ButtonAktar.PerformClick()
        ' Copying puts the list's lines on the clipboard, starting with the first statistics line.
        Assert.StartsWith("Agirlik (5) Toplam=70 ", Clipboard.GetText())
        FormlariKapat()
    End Sub

    <Fact>
    Public Sub DescriptiveStatisticsOfTextColumnOrSheetWithoutHeadingsReportsError()
        Dim app = Kitap("Veri", Kayitlar)
        Dim f = RibbondanAc(Of ZalnoRio.FrmTanimlayiciIstatistik)(ZalnoRio.Globals.ThisAddIn.Ribbon.Button2)
        f.LstBoxKaynakCalismaSayfasi.SelectedItem = "Cins"
        Using m As New Mesajlar()
            f.ButtonTanimlayici.PerformClick()
            ' A text column cannot be summarised, so one error message is shown and nothing is
            ' listed.
            Assert.StartsWith("Hesapta hata var. Veriler kategorik ya da onarım gerektiyor.", Assert.Single(m.Metinler))
        End Using
        Assert.Empty(f.ListBoxIstatistikler.Items)
        ' The added blank sheet becomes the active one, so it has no headings.
        app.ActiveWorkbook.Sheets.Add()
        ' Reopened so the form reads the new sheet and has no column to select.
        f = RibbondanAc(Of ZalnoRio.FrmTanimlayiciIstatistik)(ZalnoRio.Globals.ThisAddIn.Ribbon.Button2)
        Using m As New Mesajlar()
            f.ButtonTanimlayici.PerformClick()
            Assert.Equal({"Lütfen bir sütun seçin!"}, m.Metinler)
        End Using
        FormlariKapat()
    End Sub

    <Fact>
    Public Sub OutlierBeyondThresholdIsListedAndPainted()
        ' Mean 13.9, sample SD 9.2189: only 40 (row 11) lies beyond 2 SD, at Z = 2.831.
        Dim veri = {10, 12, 10, 12, 10, 12, 10, 12, 11, 40}.Select(Function(x, i) New Object() {i + 1, x}).Prepend(New Object() {"No", "Agirlik"}).ToArray()
        Dim app = Kitap("Veri", veri)
        Dim f = RibbondanAc(Of ZalnoRio.FrmAykiriDeger)(ZalnoRio.Globals.ThisAddIn.Ribbon.BtnAykiriDegerler)
        ' The default threshold is 3, at which Z = 2.831 would not count, so it is lowered to 2.
        Assert.Equal(3D, f.NumericUpDownZEsik.Value)
        f.LstBoxKaynakCalismaSayfasi.SelectedItem = "Agirlik"
        f.NumericUpDownZEsik.Value = 2
        Using m As New Mesajlar()
            f.ButtonAnaliz.PerformClick()
            Assert.Equal({"1 adet aykırı değer tespit edildi ve turuncuya boyandı!"}, m.Metinler)
        End Using
        Dim satirlar = f.ListBoxSonuclar.Items.Cast(Of String)().Where(Function(s) s.StartsWith("Satır ")).ToList()
        ' Data start below the heading, so the tenth value sits in sheet row 11; a value above the
        ' mean is labelled "Çok Yüksek".
        Assert.Equal({"Satır 11: Değer=40 | Z-Score=2.831 (Çok Yüksek)"}, satirlar)
        Dim sayfa = CType(app.ActiveSheet, Excel.Worksheet)
        ' Only the outlier's own cell is painted orange, not its neighbours.
        Assert.Equal(CInt(RGB(255, 165, 0)), CInt(sayfa.Range("B11").Interior.Color))
        Assert.NotEqual(CInt(RGB(255, 165, 0)), CInt(sayfa.Range("B10").Interior.Color))
        Using m As New Mesajlar()
            f.ButtonAktar.PerformClick()
            Assert.Equal({"Sonuçlar panoya kopyalandı!"}, m.Metinler)
        End Using
        Assert.Contains("Satır 11: Değer=40", Clipboard.GetText())
        FormlariKapat()
    End Sub

    <Fact>
    Public Sub OutlierAnalysisNeedsAColumnWithData()
        ' The heading has three cells but the only data row has two, so column "Not" has a heading
        ' and no data.
        Kitap("Veri", New Object() {"No", "Agirlik", "Not"}, New Object() {1, 10})
        Dim f = RibbondanAc(Of ZalnoRio.FrmAykiriDeger)(ZalnoRio.Globals.ThisAddIn.Ribbon.BtnAykiriDegerler)
        Using m As New Mesajlar()
            f.LstBoxKaynakCalismaSayfasi.SelectedIndex = -1
            ' With nothing selected the first message comes, and selecting the empty column gives
            ' the second.
            f.ButtonAnaliz.PerformClick()
            f.LstBoxKaynakCalismaSayfasi.SelectedItem = "Not"
            f.ButtonAnaliz.PerformClick()
            Assert.Equal({"Lütfen bir sütun seçin!", "Sütunda veri bulunamadı!"}, m.Metinler)
        End Using
        ' Neither failed run adds anything to the result list.
        Assert.Empty(f.ListBoxSonuclar.Items)
        FormlariKapat()
    End Sub
End Class
