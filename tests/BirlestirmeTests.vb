' Tests of the key-based merge form, each set up the same way: a "Hedef" sheet keyed by Kupe and a
' "Kaynak" sheet are filled, the form is opened from its ribbon button, and the two sheets are
' chosen in its combos. Every test previews before it merges. Preview only fills the result grid
' and its labels. Merge writes the one chosen source field into the first free column of the
' target (C here), with a heading of the field's name, and only on rows whose key matched.
Imports Excel = Microsoft.Office.Interop.Excel

Public Class BirlestirmeTests
    ''' <summary>Sheet "Hedef" (Kupe: tr2, TR3, TR1) and sheet "Kaynak" (Kupe, Agirlik, Durum), with the merge form open on them.</summary>
    Private Shared Function Hazirla(app As Excel.Application) As ZalnoRio.FrmAnahtarlaBirlestirme
        Dim kaynak = CType(app.ActiveWorkbook.Sheets.Add(), Excel.Worksheet)
        kaynak.Name = "Kaynak"
        SayfayaYaz(kaynak, {New Object() {"Kupe", "Agirlik", "Durum"}, New Object() {"TR1", 300, "5.3"}, New Object() {"TR2", 310, "4.8"}, New Object() {"TR9", 280, "6.1"}})
        Dim f = RibbondanAc(Of ZalnoRio.FrmAnahtarlaBirlestirme)(ZalnoRio.Globals.ThisAddIn.Ribbon.BtnAnahtarlaBirleştir)
        f.cmbKaynakSayfa.SelectedItem = "Kaynak"
        f.cmbHedefSayfa.SelectedItem = "Hedef"
        Return f
    End Function

    <Fact>
    Public Sub MergeFetchesValuesOfMatchingKeys()
        ' Target keys tr2, TR3 and TR1: tr2 still finds TR2 despite its case and gets 310, TR3 has
        ' no source row, and TR1 gets 300; the source's TR9 is never used.
        Dim app = Kitap("Hedef", New Object() {"Kupe", "Isletme"}, New Object() {"tr2", "A"}, New Object() {"TR3", "B"}, New Object() {"TR1", "A"})
        Dim f = Hazirla(app)
        f.clbAlanlar.SetItemChecked(f.clbAlanlar.Items.IndexOf("Agirlik"), True)
        f.cmbHedefYazmaSutunu.Text = "Agirlik"
        f.btnOnizle.PerformClick()
        Dim durumlar = f.dgvSonuc.Rows.Cast(Of DataGridViewRow)().Select(Function(r) r.Cells("Durum").Value & " " & r.Cells("Agirlik").Value & " " & r.DefaultCellStyle.BackColor.Name)
        ' Grid rows keep the target's order: a matched row shows the fetched value on Honeydew,
        ' and an unmatched one shows an empty value on MistyRose.
        Assert.Equal({"Eşleşti 310 Honeydew", "Eşleşmedi  MistyRose", "Eşleşti 300 Honeydew"}, durumlar)
        Assert.Equal("Eşleşen: 2", f.lblEslesen.Text)
        ' Preview must not touch the sheet, so the heading cell is still empty here.
        Assert.Null(Hucre(app, "Hedef", "C1"))
        Using m As New Mesajlar()
            f.btnBirlestir.PerformClick()
            ' The totals agree with the preview: 2 matched, 1 unmatched.
            Assert.Equal({"Birleştirme tamamlandı. Güncellenen satır: 2 | Eşleşmeyen satır: 1"}, m.Metinler)
        End Using
        Assert.Equal("Agirlik", Hucre(app, "Hedef", "C1"))
        Assert.Equal(310.0, Hucre(app, "Hedef", "C2"))
        ' The unmatched row's cell is left empty rather than cleared to a value.
        Assert.Null(Hucre(app, "Hedef", "C3"))
        Assert.Equal(300.0, Hucre(app, "Hedef", "C4"))
        ' Clearing drops the grid's data source and resets the total label.
        f.btnTemizle.PerformClick()
        Assert.Null(f.dgvSonuc.DataSource)
        Assert.Equal("Toplam: 0", f.lblToplam.Text)
        FormlariKapat()
    End Sub

    <Fact>
    Public Sub MergeOfFieldNamedLikeTheStatusColumnKeepsItsDecimalPoint()
        Dim app = Kitap("Hedef", New Object() {"Kupe", "Isletme"}, New Object() {"TR1", "A"})
        Dim f = Hazirla(app)
        f.clbAlanlar.SetItemChecked(f.clbAlanlar.Items.IndexOf("Durum"), True)
        ' The chosen field is named like the grid's status column "Durum", so its value has to be
        ' read from column index 3, not by name.
        f.cmbHedefYazmaSutunu.Text = "Durum"
        ' Under Turkish settings "." groups thousands: "5.3" typed there stays text, and must not be
        ' read as 53.
        Dim kultur = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("tr-TR")
        Try
            ' Written under tr-TR, so the cell holds the text "5.3", not a number.
            CType(app.ActiveWorkbook.Sheets("Kaynak"), Excel.Worksheet).Range("C2").Value = "5.3"
            f.btnOnizle.PerformClick()
            Assert.Equal({"Eşleşti", "5.3"}, {f.dgvSonuc.Rows(0).Cells("Durum").Value, f.dgvSonuc.Rows(0).Cells(3).Value})
            Using m As New Mesajlar()
                f.btnBirlestir.PerformClick()
            End Using
        Finally
            ' Restored in Finally, so a failing assertion does not leave later tests under Turkish
            ' settings.
            Threading.Thread.CurrentThread.CurrentCulture = kultur
        End Try
        ' The merged cell holds the number 5.3, not the text and not 53.
        Assert.Equal(5.3, Hucre(app, "Hedef", "C2"))
        FormlariKapat()
    End Sub

    <Fact>
    Public Sub MergeNeedsExactlyOneFieldBesidesTheKey()
        Dim app = Kitap("Hedef", New Object() {"Kupe", "Isletme"}, New Object() {"TR1", "A"})
        Dim f = Hazirla(app)
        Using m As New Mesajlar()
            ' Checking only the key column counts as no field to carry over.
            f.clbAlanlar.SetItemChecked(f.clbAlanlar.Items.IndexOf("Kupe"), True)
            f.btnOnizle.PerformClick()
            f.btnBirlestir.PerformClick()
            ' Both preview and merge refuse with the same message, one each, and neither fills the
            ' grid nor writes the sheet.
            Assert.Equal(2, m.Metinler.Count)
            Assert.All(m.Metinler, Sub(t) Assert.Equal("Lütfen kaynaktan aktarılacak tek bir alan seçiniz.", t))
        End Using
        Assert.Null(f.dgvSonuc.DataSource)
        Assert.Null(Hucre(app, "Hedef", "C2"))
        FormlariKapat()
    End Sub
End Class
