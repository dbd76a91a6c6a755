' Drives MyForm end to end, clicking its buttons as a user would and reading the results back from
' the "KatsayilarVektoru" and "VeriSayfasi" sheets or from form fields. Each test builds a fresh
' workbook with Kitap and uses Hazirla to open the form and choose columns. It runs the analysis
' inside a Mesajlar block, so message boxes are answered and their texts kept. It ends with
' FormlariKapat, so no form carries into the next test. Expected values are worked by hand from
' the fixture data or come from an independent least-squares fit.
Imports Excel = Microsoft.Office.Interop.Excel
Imports MathNet.Numerics.LinearAlgebra

Public Class MyFormTests
    ' Group A: 10, 12, 14 (mean 12); group B: 20..26 (mean 23); grand mean 128/7.
    ' Total SS 2576 - 128²/7 = 235.4286, within 8 + 20 = 28, between 207.4286.
    Private Shared ReadOnly Kayitlar As Object()() = {
        New Object() {"No", "Grup", "Boy"},
        New Object() {1, "A", 10}, New Object() {2, "A", 12}, New Object() {3, "A", 14},
        New Object() {4, "B", 20}, New Object() {5, "B", 22}, New Object() {6, "B", 24}, New Object() {7, "B", 26}}

    ''' <summary>Opens MyForm from the ribbon on the sheet "Veri" and chooses the trait and factors as a user would.</summary>
    Private Shared Function Hazirla(ozellik As String, ParamArray faktorler As String()) As ZalnoRio.MyForm
        ' The steps follow a user's order: pick the sheet "Veri", fetch it, confirm it, then add
        ' the trait and the factors. A Nothing trait skips the trait step, which the no-trait
        ' tests rely on.
        Dim f = RibbondanAc(Of ZalnoRio.MyForm)(ZalnoRio.Globals.ThisAddIn.Ribbon.BtnHesaplar1)
        f.ListBoxKaynakCalismaSayfalari.SelectedItem = "Veri"
        f.ButtonCalismaSayfasiniGetir.PerformClick()
        f.ButtonVeriSayfasiOnayi.PerformClick()
        If ozellik IsNot Nothing Then
            f.ListBoxVeriSayfasiSutunlari.SelectedItem = ozellik
            f.ButtonOzellikEkle.PerformClick()
        End If
        ' Factors are added in the order given; an empty list adds none.
        For Each faktor In faktorler
            f.ListBoxVeriSayfasiSutunlari.SelectedItem = faktor
            f.ButtonFaktorEkle.PerformClick()
        Next
        Return f
    End Function

    <Fact>
    Public Sub GeneralAnovaWritesTableAndCoefficients()
        Dim app = Kitap("Veri", Kayitlar)
        Using m As New Mesajlar()
            Hazirla("Boy", "Grup").ButtonHesabiBaslat.PerformClick()
            Assert.Contains("ANOVA SONUÇLANDI. BİR SONRAKİ ADIMA GEÇEBİLİRSİNİZ...", m.Metinler)
        End Using
        Assert.Equal(235.428571, CDbl(Hucre(app, "KatsayilarVektoru", "I3")), 4)
        Assert.Equal(207.428571, CDbl(Hucre(app, "KatsayilarVektoru", "I4")), 4)
        Assert.Equal(28.0, CDbl(Hucre(app, "KatsayilarVektoru", "I5")), 4)
        ' H5 holds the error degrees of freedom, 7 records minus 2 levels = 5, so the error mean
        ' square is 28 / 5 = 5.6.
        Assert.Equal(5.0, CDbl(Hucre(app, "KatsayilarVektoru", "H5")))
        ' K4 is F = 207.428571 / 5.6 ≈ 37.04, and M4 is the between share of the total, ≈ 0.881.
        Assert.Equal(207.428571 / 5.6, CDbl(Hucre(app, "KatsayilarVektoru", "K4")), 4)
        Assert.Equal(207.428571 / 235.428571, CDbl(Hucre(app, "KatsayilarVektoru", "M4")), 4)
        ' Effects about the mean of the level means (12 + 23) / 2.
        Assert.Equal(-5.5, CDbl(Hucre(app, "KatsayilarVektoru", "D4")), 6)
        Assert.Equal(5.5, CDbl(Hucre(app, "KatsayilarVektoru", "D5")), 6)
        FormlariKapat()
    End Sub

    <Fact>
    Public Sub AnalysisWithoutTraitStopsWithNotice()
        Dim app = Kitap("Veri", Kayitlar)
        ' The form is opened with neither a trait nor any factor chosen.
        Dim f = Hazirla(Nothing)
        ' Starting the form deletes a work sheet with Excel's alerts off; they must be on again.
        Assert.True(app.DisplayAlerts)
        f.ButtonHesabiBaslat.PerformClick()
        Assert.Equal("Özellik Seçimi Yapın.", f.LblNotification.Text)
        ' With no trait, nothing is written to the results sheet, so the cell reads back as
        ' Nothing.
        Assert.Null(Hucre(app, "KatsayilarVektoru", "I3"))
        FormlariKapat()
    End Sub

    <Fact>
    Public Sub OneWayAnovaComparesLevelMeans()
        Dim app = Kitap("Veri", Kayitlar)
        Using m As New Mesajlar()
            Hazirla("Boy", "Grup").BtnTekYon.PerformClick()
        End Using
        Assert.Equal(207.428571, CDbl(Hucre(app, "KatsayilarVektoru", "I4")), 4)
        ' O4 names the compared pair, and P4 is the difference of level means, 23 - 12 = 11.
        Assert.Equal("GrupA < - > GrupB", Hucre(app, "KatsayilarVektoru", "O4"))
        Assert.Equal(11.0, CDbl(Hucre(app, "KatsayilarVektoru", "P4")), 6)
        ' t(0.975; 5) = 2.570582 times the standard error Sqrt(5.6 * (1/3 + 1/4)).
        Assert.Equal(2.570582 * Math.Sqrt(5.6 * (1 / 3 + 1 / 4)), CDbl(Hucre(app, "KatsayilarVektoru", "Q4")), 4)
        ' 11 exceeds the critical difference 2.570582 × Sqrt(3.266667) ≈ 4.646, so the pair is
        ' reported as different.
        Assert.Equal("FARK VAR", Hucre(app, "KatsayilarVektoru", "R4"))
        FormlariKapat()
    End Sub

    <Fact>
    Public Sub MultiWayAnovaGivesCovariateTest()
        Dim veri = {
            New Object() {"No", "Grup", "Cins", "Yas", "Boy"},
            New Object() {1, "A", "E", 3, 11}, New Object() {2, "A", "E", 5, 14}, New Object() {3, "A", "D", 4, 10},
            New Object() {4, "A", "D", 6, 13}, New Object() {5, "B", "E", 2, 17}, New Object() {6, "B", "E", 6, 22},
            New Object() {7, "B", "D", 5, 16}, New Object() {8, "B", "D", 3, 15}, New Object() {9, "A", "E", 7, 16},
            New Object() {10, "B", "D", 8, 20}}
        Dim app = Kitap("Veri", veri)
        Dim f As ZalnoRio.MyForm
        ' "Yas" is selected and added as the covariate before the ANOVA is run.
        Using m As New Mesajlar()
            f = Hazirla("Boy", "Grup", "Cins")
            f.ListBoxVeriSayfasiSutunlari.SelectedItem = "Yas"
            f.BtnCovariate.PerformClick()
            f.ButtonANOVA.PerformClick()
        End Using
        ' Independently: the covariate's sum of squares is what it removes from the error of the
        ' model mu + Grup + Cins, by least squares.
        Dim y = Vector(Of Double).Build.DenseOfEnumerable(veri.Skip(1).Select(Function(r) CDbl(r(4))))
        ' Columns are intercept, a dummy for Grup B, a dummy for Cins D and Yas, so A and E are
        ' the reference levels.
        Dim tam = Matrix(Of Double).Build.DenseOfRows(veri.Skip(1).Select(Function(r) New Double() {1, If(r(1) = "B", 1, 0), If(r(2) = "D", 1, 0), CDbl(r(3))}))
        Dim hataKT = Function(x As Matrix(Of Double))
                         ' Residual of the least-squares fit by QR; its squared length is the
                         ' error sum of squares.
                         Dim artik = y - x * x.QR().Solve(y)
                         Return artik.DotProduct(artik)
                     End Function
        Dim hataTam = hataKT(tam)
        ' The first three columns drop Yas, giving the reduced model mu + Grup + Cins.
        Dim hataAzalt = hataKT(tam.SubMatrix(0, 10, 0, 3))
        Dim kovaryetKT = hataAzalt - hataTam
        Dim toplamKT = y.DotProduct(y) - y.Sum() ^ 2 / 10
        ' The error degrees of freedom are 10 records minus 4 fitted parameters = 6, with 1 for
        ' the covariate.
        Assert.Equal(kovaryetKT / (hataTam / 6), f.Kovaryet_F_degeri, 4)
        ' The p value is the upper tail of F(1, 6) at the form's own F value.
        Assert.Equal(1 - MathNet.Numerics.Distributions.FisherSnedecor.CDF(1, 6, f.Kovaryet_F_degeri), f.KovaryetP_Degeri, 6)
        ' R² divides by the total sum of squares, corrected by the squared sum over 10.
        Assert.Equal(kovaryetKT / toplamKT, CDbl(f.KovaryetR2Degeri), 4)
        Assert.Equal("KOVARYET", Hucre(app, "KatsayilarVektoru", "G6"))
        FormlariKapat()
    End Sub

    <Fact>
    Public Sub CorrectionSubtractsLevelEffects()
        Dim app = Kitap("Veri", Kayitlar)
        Using m As New Mesajlar()
            Dim f = Hazirla("Boy", "Grup")
            ' The correction uses the effects from an analysis, so the analysis is run first.
            f.ButtonHesabiBaslat.PerformClick()
            f.ButtonVeriyiDuzelt.PerformClick()
            Assert.Contains("Veri Arılaştırma Tamamlandı. Asistan ayrılıyor.", m.Metinler)
        End Using
        ' A records gain 5.5 and B records lose 5.5.
        Assert.Equal(15.5, CDbl(Hucre(app, "VeriSayfasi", "C2")), 6)
        ' Record 4 sits on row 5 below the header: 20 - 5.5 = 14.5, and record 1 on row 2 gives 10
        ' + 5.5 = 15.5.
        Assert.Equal(14.5, CDbl(Hucre(app, "VeriSayfasi", "C5")), 6)
        FormlariKapat()
    End Sub

    <Fact>
    Public Sub CorrectionWithAWorkSheetAlreadyGoneTurnsAlertsBackOn()
        Dim app = Kitap("Veri", Kayitlar)
        Using m As New Mesajlar()
            Dim f = Hazirla("Boy", "Grup")
            f.ButtonHesabiBaslat.PerformClick()
            ' With the "DesenMatrisiKopyasi" sheet removed, the correction must not report
            ' completion and must still leave Excel's alerts on.
            app.ActiveWorkbook.Sheets("DesenMatrisiKopyasi").Delete()
            f.ButtonVeriyiDuzelt.PerformClick()
            Assert.DoesNotContain("Veri Arılaştırma Tamamlandı. Asistan ayrılıyor.", m.Metinler)
        End Using
        Assert.True(app.DisplayAlerts)
        FormlariKapat()
    End Sub

    <Fact>
    Public Sub InfoButtonShowsInformation()
        Kitap("Veri", Kayitlar)
        Dim f = Hazirla(Nothing)
        Dim satirlar As String() = Nothing
        ' The test only passes if the click blocks while FrmEnformasyon is open: this timer then
        ' reads its list and closes it, which lets PerformClick return.
        Dim zamanlayici As New Timer() With {.Interval = 50}
        AddHandler zamanlayici.Tick, Sub()
                                         Dim bilgi = AcikForm(Of ZalnoRio.FrmEnformasyon)()
                                         ' Ticks that come before the form is open return and
                                         ' retry 50 ms later.
                                         If bilgi Is Nothing Then Return
                                         satirlar = bilgi.ListBoxEnformasyon.Items.Cast(Of String)().ToArray()
                                         bilgi.Close()
                                     End Sub
        zamanlayici.Start()
        f.ButtonEnformasyon.PerformClick()
        zamanlayici.Dispose()
        ' The leading spaces and the emoji are part of the expected item text.
        Assert.Contains("  📋 WelbeZo Damızlık Seçim Asistanı", satirlar)
        FormlariKapat()
    End Sub
End Class
