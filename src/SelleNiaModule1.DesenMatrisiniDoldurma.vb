' Fills the DesenMatrisi sheet with the observation counts and totals of a design matrix. The
' counts come from the records on VeriSayfasi and are found with Excel AutoFilter and a scratch
' sheet named Karalama. The single method works in three passes. First it writes the grand count
' and grand trait total in the mu row and column. Next it filters the data to each level row
' listed on DesenMatrisi to get that level's count and trait total. Last it fills every empty
' level-by-level cell with the number of records that share both levels. It reads and resets
' module-level flags and accumulators, sets GenelHata on the failures of the later passes, and
' reports progress through MyForm's progress bar, label and event list box.
Imports Excel = Microsoft.Office.Interop.Excel

Partial Module SelleNiaModule1


    ''' <summary>
    ''' Builds the matrix for the trait whose heading in VeriSayfasi row 1 equals OzellikAdi. MyForm
    ''' supplies the options: CheckBox1 for redrawing, CheckBoxFilitreKullanımı2 for how pairs are
    ''' counted, TxtBoxRandomFaktor for the n-sum accumulators, and TextBoxCovariate for the
    ''' covariate heading. The sheets must be laid out beforehand. DesenMatrisi needs factor names
    ''' in column A and factor-plus-level labels in column B from row 4 down, with the same names
    ''' and labels in rows 1 and 2 of the matching columns.
    ''' </summary>
    Public Sub DesenMatrisiniDoldurma(ByVal OzellikAdi As String, ByRef MyForm As MyForm)


        ' With CheckBox1 ticked every sheet switch and cell write is shown as it happens;
        ' otherwise Excel does not redraw while the matrix is filled.
        If Not (MyForm.CheckBox1.Checked) Then
            Globals.ThisAddIn.Application.ScreenUpdating = False
        Else
            Globals.ThisAddIn.Application.ScreenUpdating = True
        End If
        ' Cleared at the start and set to True only on the two failure exits in the level loop.
        ' The early exits for a missing heading or a zero grand total leave it False.
        GenelHata = False
        Globals.ThisAddIn.Application.Interactive = True
        Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Activate
        MyForm.SmartDoEvents()

        Dim i, k, j, SolSon, SagSon, ii, Son23, kk, jj As Integer

        Dim SonSatir, ArananSatir, ArananSutun, FaktorSutunu, ArananSatir23, SagSonFilitrelenmis As Integer
        Dim OncekiData, GecerliData, ArananDeger, KaralamaDegeri, OncekiDeger, NihaiData As String
        Dim BirinciDuzeyEtiketi, BirinciDuzeyDegeri, IkinciDuzeyEtiketi As String
        Dim IlkFaktorunDuzeyi, ArananFaktorunDuzeyi, NihaiBirinciFaktor, NihaiIkinciFaktor As String
        Dim IlkFaktorSutunu, IkinciFaktorSutunu As Integer
        Dim IlkFaktorAktifHucre, IkinciFaktorAktifHucre, SatirFaktorAdi, SatirFaktorDuzeyi As String
        Dim IlkFaktorSolSonHarfliAdres, IkiFaktorSolSonHarfliAdres, SolSonHarfliAdres As String
        Dim AranacakToplamHucre2, AranacakToplamHucre3, FilitrelenmisLastColumn As String
        Dim Kovaryet_IlkFaktorunDuzeyi, Kovaryet_IkinciFaktorunDuzeyi As String
        Dim AnaDongu, Mutabakat As Boolean
        Dim SonFaktor, SiraNumarasi As Long
        Dim SonrakiDuzeyHucresi As Excel.Range
        Dim LSonHucre, RSonHucre As Excel.Range
        Dim Toplam, IlkFaktorSolSonToplam3, yyy As Double
        Dim OrtakGozlemSayisi, GecerliGozlemSayisi, ortak_gozlem_SayisiSon23, OncekiDataUzunlugu As Integer
        Dim DuzeyBelirteciveOrtakGozlemSatiriVarligi As Integer
        Dim SatirdanSonra, KarOnTanimlanan As Integer
        ' The trait heading is searched only in A1:Z1, as a whole-cell match on cell values. Excel
        ' saves these Find settings, and the Find in the pair loop reuses them because it passes
        ' no LookAt or LookIn.
        Dim ArananHucre As Excel.Range = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Range("A1", "Z1").Find(What:=OzellikAdi, LookIn:=Excel.XlFindLookIn.xlValues, LookAt:=Excel.XlLookAt.xlWhole, SearchOrder:=Excel.XlSearchOrder.xlByColumns, SearchDirection:=Excel.XlSearchDirection.xlNext)


        If ArananHucre Is Nothing Then
            MsgBox("Aranan Özellik Baslık Satirinda Yok. Duzeltiniz.")
            Exit Sub
        End If

        Dim ArananHucre2 As Excel.Range
        ' The covariate heading typed on the form must also be in A1:Z1. SatirdanSonra becomes the
        ' covariate column and KarOnTanimlanan the trait column. The shared covariate accumulators
        ' are zeroed here so that a repeated run does not add onto the figures of a previous one.
        If BirinciKovaryet = True Then
            KovaryetDegiskeni = MyForm.TextBoxCovariate.Text.Trim()

            ArananHucre2 = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Range("A1", "Z1").Find(What:=KovaryetDegiskeni, LookIn:=Excel.XlFindLookIn.xlValues, LookAt:=Excel.XlLookAt.xlWhole)
            If ArananHucre2 Is Nothing Then
                MsgBox("Kovaryet değişkeni bulunamadı. Lütfen 'KovaryetDegiskeni' için adlı bir sütunu ekleyin.")
                Exit Sub
            End If
            muKovaryetToplami = 0
            KovaryetToplamSonuclari.Clear()

            KovaryetKarelerToplami = 0
            KovaryetVeOzellikDegeriCarpimlariToplami = 0
            KovaryetOrtalamasi = 0

            SatirdanSonra = ArananHucre2.Column
            KarOnTanimlanan = ArananHucre.Column
        End If

        ' SolSon is the trait column. SagSon is the last used row found upward from B65000, so
        ' column B must be filled down to the last record. Rows 2..SagSon are the data and Son23
        ' counts them, e.g. records in rows 2..101 give SagSon 101 and Son23 100.
        SolSon = ArananHucre.Column
        SagSon = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Range("B65000").End(Excel.XlDirection.xlUp).Row
        ' ii and j both point at row and column 3, the mu position of DesenMatrisi.
        ii = 3
        j = 3
        Son23 = SagSon - 1
        Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Activate
        MyForm.SmartDoEvents()
        If BirinciKovaryet = True Then
            KovaryetToplamSonuclari.Clear()
            ' The grand covariate total over rows 2..SagSon is added to KovaryetToplamSonuclari
            ' first. Index 0 therefore holds the overall total, and the per-level totals appended
            ' in the level loop follow in row order.
            muKovaryetToplami = Globals.ThisAddIn.Application.WorksheetFunction.Sum(Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Range(Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Cells(2, SatirdanSonra), Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Cells(SagSon, SatirdanSonra)).Value)

            ' Kovaryet toplamını kaydet
            KovaryetToplamSonuclari.Add(muKovaryetToplami)

            If BirinciKovaryet = True Then
                KovaryetKarelerToplami = 0
                ' One pass over every data row builds the covariate sum of squares and the sum of
                ' covariate times trait. CDbl reads an empty cell as 0 and throws on non-numeric
                ' text.
                For i = 2 To SagSon
                    Dim KovaryetDegeri As Double = CDbl(Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Cells(i, SatirdanSonra).Value)
                    KovaryetKarelerToplami = KovaryetKarelerToplami + KovaryetDegeri * KovaryetDegeri
                    KovaryetVeOzellikDegeriCarpimlariToplami = KovaryetVeOzellikDegeriCarpimlariToplami + KovaryetDegeri * CDbl(Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Cells(i, KarOnTanimlanan).Value)
                Next i
                ' Kovaryet ortalamasını hesapla ve saklayalım
                KovaryetOrtalamasi = muKovaryetToplami / (SagSon - 1)

            End If
        End If

        Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Activate
        ' The total number of records goes into the mu diagonal cell (3,3).
        Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(ii, j).Value = Son23
        MyForm.SmartDoEvents()

        Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Activate
        MyForm.SmartDoEvents()
        LSonHucre = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Cells(2, SolSon)
        RSonHucre = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Cells(SagSon, SolSon)
        ' Toplam is the grand trait total, the right-hand side of the mu equation.
        Toplam = Globals.ThisAddIn.Application.WorksheetFunction.Sum(Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Range(LSonHucre, RSonHucre).Value)
        ' 109 is the SUBTOTAL function number for a sum that skips hidden rows. If either the
        ' plain sum or this visible-row sum is zero, the run stops before any right-hand-side
        ' value is written.
        Dim IlkFaktorSolSonToplam2 As Double = 109
        IlkFaktorSolSonToplam3 = Globals.ThisAddIn.Application.WorksheetFunction.Subtotal(IlkFaktorSolSonToplam2, Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Range(LSonHucre, RSonHucre))
        If Toplam = 0 Or IlkFaktorSolSonToplam3 = 0 Then
            MsgBox("Uyarı: Faktör düzeyindeki boşluklar nedeniyle Sağ Taraf Vektörü Satır Değeri sıfır oldu. Lütfen veri sayfasını kontrol edin.")
            Exit Sub
        End If
        Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Activate
        MyForm.SmartDoEvents()
        ' Column A of DesenMatrisi lists a factor name for each level row from row 4 down. The
        ' first blank cell ends the list, so SonSatir is the row above it, and a gap in column A
        ' cuts the list short there. The lines from SonSatir+1 onward are used for the extra
        ' covariate, right-hand-side and level-value lines.
        For k = 4 To 65000
            OncekiData = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(k, 1).Value
            If OncekiData = "" Then
                SonSatir = k - 1
                Exit For
            End If
        Next
        MyForm.SmartDoEvents()
        Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Activate
        MyForm.SmartDoEvents()

        ' The lines past the level block depend on the covariate. With a covariate, SonSatir+1
        ' carries covariate totals, SonSatir+2 the right-hand-side totals and SonSatir+3 the bare
        ' level values. Without one, SonSatir+1 carries the right-hand side and SonSatir+2 the
        ' level values. Here the mu row and column receive the grand trait and covariate totals.
        If BirinciKovaryet = True And TekYonluANOVA = True Then
            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(SonSatir + 2, j).Value = Toplam
            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(ii, SonSatir + 2).Value = Toplam
            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(SonSatir + 1, j).Value = muKovaryetToplami
            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(ii, SonSatir + 1).Value = muKovaryetToplami
            MyForm.SmartDoEvents()
        End If
        If BirinciKovaryet = True And CokYonluANOVA = True Then
            ' A Kovaryet label in the last listed row means an earlier run already appended the
            ' covariate row, which now counts as a level row, so the right-hand side sits at
            ' SonSatir+1 and the covariate totals in the Kovaryet row and column, SonSatir.
            If Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(SonSatir, 1).Value = "Kovaryet" Then
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(SonSatir + 1, j).Value = Toplam
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(ii, SonSatir + 1).Value = Toplam
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(SonSatir, j).Value = muKovaryetToplami
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(ii, SonSatir).Value = muKovaryetToplami
            Else
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(SonSatir + 2, j).Value = Toplam
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(ii, SonSatir + 2).Value = Toplam
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(SonSatir + 1, j).Value = muKovaryetToplami
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(ii, SonSatir + 1).Value = muKovaryetToplami
                MyForm.SmartDoEvents()
            End If
        End If

        If BirinciKovaryet = True And GenelANOVAveAritmaKatsayilari = True Then

            ' Same placement as the multi-way case, chosen by whether the Kovaryet row already
            ' ends the level list.
            If Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(SonSatir, 1).Value = "Kovaryet" Then
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(SonSatir + 1, j).Value = Toplam
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(ii, SonSatir + 1).Value = Toplam
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(SonSatir, j).Value = muKovaryetToplami
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(ii, SonSatir).Value = muKovaryetToplami
            Else
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(SonSatir + 2, j).Value = Toplam
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(ii, SonSatir + 2).Value = Toplam
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(SonSatir + 1, j).Value = muKovaryetToplami
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(ii, SonSatir + 1).Value = muKovaryetToplami
                MyForm.SmartDoEvents()
            End If
        End If
        ' Without a covariate the right-hand side is the first line past the level rows, in both
        ' the mu row and the mu column.
        If BirinciKovaryet = False Then
            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(SonSatir + 1, j).Value = Toplam
            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(ii, SonSatir + 1).Value = Toplam
            MyForm.SmartDoEvents()
        End If


        Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells().EntireColumn().AutoFit()
        MyForm.SmartDoEvents()

        ' Each level's observation count is written into the mu column and the mu row, both number
        ' 3.
        ArananSutun = 3
        ArananSatir = 3

        ' AnaDongu is set True for the level loop, so every level is handled through a filter; the
        ' pair loop later reassigns it from CheckBoxFilitreKullanımı2. The progress bar spans the
        ' level rows 4..SonSatir.
        AnaDongu = True
        If AnaDongu = True Then
            MyForm.ProgressBar1.Maximum = SonSatir
        End If
        If AnaDongu = True Then
            MyForm.ProgressBar1.Minimum = 4
        End If
        If AnaDongu = True Then
            MyForm.ProgressBar1.Value = 4
        End If

        ' Only level rows whose mu-column cell is still empty are processed. Rows filled by an
        ' earlier run are skipped and keep their values.
        For k = 4 To SonSatir
            NihaiData = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(k, ArananSutun).Value
            If NihaiData = "" Then

                OncekiData = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(k, 1).Value

                GecerliData = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(k, 2).Value

                ' Column B holds the factor name and level joined, and column A holds the factor
                ' name. Removing Len(column A) characters from the front leaves the level, e.g. A
                ' = "Irk" and B = "IrkB" give "B". Column B must be at least as long as column A
                ' or Remove throws.
                OncekiDataUzunlugu = Len(OncekiData)
                IlkFaktorunDuzeyi = GecerliData.Remove(0, OncekiDataUzunlugu)
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Activate
                MyForm.SmartDoEvents()
                ' Finds this factor's data column by an exact heading match in columns A..Z. If
                ' nothing matches, FaktorSutunu keeps the value it had for the previous level row,
                ' or 0 on the first.
                For i = 1 To 26
                    ArananDeger = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Cells(1, i).Value
                    If OncekiData = ArananDeger Then
                        FaktorSutunu = i
                        Exit For
                    End If
                Next

                OrtakGozlemSayisi = 0
                Toplam = 0
                MyForm.ProgressBar1.Visible = True


                If AnaDongu = False Then
                    MyForm.ProgressBar1.Minimum = 0
                End If
                If AnaDongu = False Then
                    MyForm.ProgressBar1.Value = 0
                End If

                yyy = 0
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Activate
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Select()
                ' With no arguments AutoFilter toggles filtering on the sheet. The filter left
                ' from the previous level is switched off before the new criterion is applied, and
                ' on the first level filtering is switched on with nothing hidden.
                Globals.ThisAddIn.Application.Selection.AutoFilter()

                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Cells(1, FaktorSutunu).Select()


                ' The ConvertToLetter results serve as column letters in the A1-style addresses
                ' built for the factor, trait and covariate columns.
                IlkFaktorSolSonHarfliAdres = ConvertToLetter(FaktorSutunu)
                SolSonHarfliAdres = ConvertToLetter(SolSon)

                If BirinciKovaryet = True Then
                    VeriSayfasindaKovaryetSutunuHarfKarsiligi = ConvertToLetter(SatirdanSonra)
                End If

                MyForm.SmartDoEvents()


                If AnaDongu = True Then
                    ' Shows only the rows whose factor column equals this level. Field is counted
                    ' from the first column of the filter range, so passing the sheet column
                    ' number assumes that range starts at column A.
                    Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Range(IlkFaktorSolSonHarfliAdres & CStr(1)).AutoFilter(FaktorSutunu, IlkFaktorunDuzeyi)
                End If


                If AnaDongu = False Then
                    SagSon = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Range("B65000").End(Excel.XlDirection.xlUp).Row
                End If


                If AnaDongu = True Then
                    ' The visible cells in the factor column of the filter range, minus the
                    ' heading, give the record count for the level. For example, 12 matching
                    ' records show 13 cells, so SagSon becomes 12. The + 1 below turns that into
                    ' 13, the last row those records fill once they are copied to Karalama from
                    ' row 2.
                    SagSon = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").AutoFilter.Range.Columns(FaktorSutunu).SpecialCells(Excel.XlCellType.xlCellTypeVisible).Cells.Count - 1
                End If
                If AnaDongu = False Then
                    MyForm.ProgressBar1.Maximum = SagSon + 1
                End If
                MyForm.SmartDoEvents()

                SagSon = SagSon + 1
                If AnaDongu = True Then
                    ' Karalama is cleared and then receives the whole factor column. Copying a
                    ' filtered range copies only its visible rows, so the level's records land
                    ' packed together under the heading from row 2.
                    Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("Karalama").Activate
                    Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("Karalama").Select()
                    MyForm.SmartDoEvents()
                    Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("Karalama").Cells().Clear()
                    Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Activate
                    MyForm.SmartDoEvents()
                    Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Range(IlkFaktorSolSonHarfliAdres & ":" & IlkFaktorSolSonHarfliAdres).Select()
                    Globals.ThisAddIn.Application.Selection.Copy()
                    MyForm.SmartDoEvents()
                    Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("Karalama").Activate
                    MyForm.SmartDoEvents()
                    Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("Karalama").Range(IlkFaktorSolSonHarfliAdres & ":" & IlkFaktorSolSonHarfliAdres).Select()
                    Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("Karalama").Paste()
                    MyForm.SmartDoEvents()
                    Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Activate
                    Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Range(SolSonHarfliAdres & ":" & SolSonHarfliAdres).Select()
                    MyForm.SmartDoEvents()

                    ' The trait total of the visible rows only, which is this level's right-hand
                    ' side. SUBTOTAL ignores the heading text in row 1.
                    IlkFaktorSolSonToplam3 = Globals.ThisAddIn.Application.WorksheetFunction.Subtotal(109, Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Range(SolSonHarfliAdres & ":" & SolSonHarfliAdres))

                    ' The per-level covariate total is kept in KovaryetToplami for the writes
                    ' below and appended to KovaryetToplamSonuclari after the grand total.
                    If BirinciKovaryet = True Then
                        Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Range(VeriSayfasindaKovaryetSutunuHarfKarsiligi & ":" & VeriSayfasindaKovaryetSutunuHarfKarsiligi).Select()
                        MyForm.SmartDoEvents()
                        KovaryetToplami = Globals.ThisAddIn.Application.WorksheetFunction.Subtotal(109, Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Range(VeriSayfasindaKovaryetSutunuHarfKarsiligi & ":" & VeriSayfasindaKovaryetSutunuHarfKarsiligi))
                        KovaryetToplamSonuclari.Add(KovaryetToplami)
                    End If
                    GecerliGozlemSayisi = CInt(Globals.ThisAddIn.Application.WorksheetFunction.Subtotal(102, Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Range(IlkFaktorSolSonHarfliAdres & ":" & IlkFaktorSolSonHarfliAdres)))
                    Mutabakat = True
                    Globals.ThisAddIn.Application.Selection.Copy()
                    MyForm.SmartDoEvents()
                    If Mutabakat = False Then
                        Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("Karalama").Activate
                        MyForm.SmartDoEvents()
                        Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("Karalama").Range(SolSonHarfliAdres & ":" & SolSonHarfliAdres).Select()
                        Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("Karalama").Paste()
                        MyForm.SmartDoEvents()
                    End If
                    MyForm.SmartDoEvents()

                    Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Activate
                    MyForm.SmartDoEvents()
                    Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Cells(1, FaktorSutunu).Select()
                    MyForm.SmartDoEvents()
                    Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Select()
                    MyForm.SmartDoEvents()
                End If

                ' With AnaDongu True this loop runs once. It reads the level value from Karalama
                ' row 2, records it in the level-value row and column, takes the record count as
                ' SagSon - 1 and leaves.
                For i = 2 To SagSon

                    If AnaDongu = True Then
                        KaralamaDegeri = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("Karalama").Cells(i, FaktorSutunu).Value
                    End If

                    ' OncekiDeger rebuilds the column B label, factor name plus level, for the log
                    ' line and the zero-total message.
                    OncekiDeger = OncekiData & KaralamaDegeri


                    Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Activate
                    MyForm.SmartDoEvents()
                    ' The bare level value is stored in both row k and column k, past the
                    ' right-hand-side line (SonSatir+3 with a covariate, SonSatir+2 without). The
                    ' pair loop reads it back from there as its filter criterion.
                    If BirinciKovaryet = True Then
                        Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(SonSatir + 3, k).value = KaralamaDegeri
                        Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(k, SonSatir + 3).value = KaralamaDegeri
                    Else
                        Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(SonSatir + 2, k).value = KaralamaDegeri
                        Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(k, SonSatir + 2).value = KaralamaDegeri
                    End If
                    MyForm.SmartDoEvents()

                    If AnaDongu = True Then
                        MyForm.SmartDoEvents()
                        Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Activate
                        ' The count equals the number of copied data rows, e.g. SagSon 13 gives 12
                        ' records at this level.
                        OrtakGozlemSayisi = SagSon - 1
                        MyForm.SmartDoEvents()
                        Exit For

                    End If

                    If OncekiDeger = GecerliData Then
                        Try
                            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Activate
                            MyForm.SmartDoEvents()

                            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(SonSatir + 2, k).value = KaralamaDegeri
                            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(k, SonSatir + 2).value = KaralamaDegeri

                            OrtakGozlemSayisi = OrtakGozlemSayisi + 1
                            If Mutabakat = False Then

                                If AnaDongu = False Then
                                    Toplam = Toplam + Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Cells(i, SolSon).value
                                End If

                                If AnaDongu = True Then
                                    Toplam = Toplam + Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("Karalama").Cells(i, SolSon).value
                                End If
                            End If
                        Catch NumericOlmayanDegerVar As Exception
                            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("Karalama").Activate
                            MyForm.SmartDoEvents()
                            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("Karalama").Cells(i, SolSon).Select()
                            MyForm.SmartDoEvents()
                            MsgBox("Asistan Excel Karalama Sayfasının " & i & " no'lu satırında sayısal olmayan veya yanlış bir giriş tespit etti. Kendi verilerinizin olduğu sayfada (sayfa1) değişiklik yaparak yeniden deneyiniz.Gelen Mesaj: " & NumericOlmayanDegerVar.Message)
                            GenelHata = True

                            Exit Sub
                        End Try
                    End If
                    If Mutabakat = True Then
                        Exit For
                    End If

                Next
                ' Mutabakat was set True in the filtered branch, so Toplam becomes the visible-row
                ' SUBTOTAL for the level.
                If Mutabakat = True Then
                    Toplam = IlkFaktorSolSonToplam3
                Else
                    If AnaDongu = True Then

                        Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("Karalama").Activate
                        MyForm.SmartDoEvents()
                        LSonHucre = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("Karalama").Cells(2, SolSon)
                        RSonHucre = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("Karalama").Cells(SagSon, SolSon)
                        Toplam = Globals.ThisAddIn.Application.WorksheetFunction.Sum(Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("Karalama").Range(LSonHucre, RSonHucre).Value)
                    End If
                End If
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Activate
                MyForm.SmartDoEvents()
                ' The count goes into both the mu column and the mu row of level k, so the matrix
                ' stays symmetric.
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(k, ArananSutun) = OrtakGozlemSayisi
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(k, ArananSutun).Select()
                MyForm.SmartDoEvents()
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(ArananSatir, k) = OrtakGozlemSayisi
                ' Right-hand-side and covariate totals for level k go in the same positions that
                ' the mu row used above.
                If BirinciKovaryet = True Then
                    Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(SonSatir + 2, k) = Toplam
                    Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(k, SonSatir + 2) = Toplam

                    Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(SonSatir + 1, k) = KovaryetToplami
                    Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(k, SonSatir + 1) = KovaryetToplami

                    MyForm.SmartDoEvents()
                Else
                    Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(SonSatir + 1, k) = Toplam
                    Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(k, SonSatir + 1) = Toplam

                End If
                ' Logs the level's right-hand-side total, then selects the last item of the event
                ' list so the newest entry is shown.
                MyForm.OlayMesajiEkle(OncekiDeger & " için sağ taraf toplamı = " & Toplam)

                MyForm.ListBoxOlaylar.SelectedIndex = MyForm.ListBoxOlaylar.Items.Count - 1

                ' A zero level total stops the run with GenelHata set. The matrix keeps what was
                ' already written, and the data sheet keeps its current filter.
                If Toplam = 0 Then
                    MsgBox("Desen matrisinde " & OncekiDeger & " ya da " & GecerliData & " yönünden " & " sağ taraf toplamı 0 bulundu. Bu durumda mu denklem satır ve sütunları hazırlanamaz. Lütfen ana sayfada bu faktörler ve düzeylerine ilişkin ad ve verileri kontrol ediniz. FAKTÖR ADLARI VEYA DÜZEYLERİNDEKİ BOŞLUKLU YAPIYI VEYA GÖRÜLMEZ BOŞLUKLARI KALDIRINIZ. SAYFAYI KAYDEDİP, YENİDEN DENEYİNİZ.")
                    MyForm.OlayMesajiEkle("Ana veri sayfanızda " & OncekiDeger & " ya da " & GecerliData & " girişlerinde boşlukları kaldırılmalı, düzletilmelidir. ")
                    GenelHata = True
                    MyForm.SmartDoEvents()
                    Exit Sub
                End If
                MyForm.SmartDoEvents()

                ' When a random-factor name is given, every level processed here adds n to
                ' Toplam_ni and n squared to Toplam_ni2, whatever factor the level belongs to. For
                ' example, levels with 3 and 5 records add 8 and 34.
                If Not MyForm.TxtBoxRandomFaktor.Text = "" Then
                    MyForm.Toplam_ni = MyForm.Toplam_ni + OrtakGozlemSayisi
                    MyForm.Toplam_ni2 = MyForm.Toplam_ni2 + (OrtakGozlemSayisi ^ 2)

                End If

                MyForm.SmartDoEvents()
                ' The progress bar shows the current level row.
                If AnaDongu = True Then
                    yyy = k

                    MyForm.ProgressBar1.Value = CInt(yyy) ' k'nin değeri mevcut dongu indeksi

                End If
            End If
            MyForm.SmartDoEvents()
        Next
        ' After the level loop, with a covariate and no Kovaryet label yet just past the level
        ' rows, a covariate row and column are appended.
        If BirinciKovaryet = True And Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(SonSatir + 1, 1).Value <> "Kovaryet" Then

            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Activate


            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells().EntireColumn().AutoFit()
            MyForm.SmartDoEvents()

            ' Labels the new row SonSatir+1 in columns A and B and the new column in rows 1 and 2,
            ' matching the layout of the level rows. On the next run the blank-cell search ends
            ' one row later, with Kovaryet as the last level row, which is what the Kovaryet
            ' checks above test.
            If Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(SonSatir, 1).Value <> "Kovaryet" Then
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(SonSatir + 1, 1).Value = "Kovaryet" ' Kovaryet ismi giriliyor
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(SonSatir + 1, 2).Value = "Kovaryet" ' Kovaryet ismi giriliyor
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(1, SonSatir + 1).Value = "Kovaryet" ' Kovaryet ismi giriliyor
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(2, SonSatir + 1).Value = "Kovaryet" ' Kovaryet ismi giriliyor

                ' After the For loop finishes, k is SonSatir+1. The sum of squares therefore lands
                ' on the covariate diagonal, and the cross products land one column right, in the
                ' right-hand-side column. For example, SonSatir 10 gives cells (11,11) and
                ' (11,12).
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(SonSatir + 1, k) = KovaryetKarelerToplami

                ' Kovaryet ve özellik değerlerinin çarpımlarının toplamını ekleyin
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(SonSatir + 1, k + 1) = KovaryetVeOzellikDegeriCarpimlariToplami

                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Activate
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells().EntireColumn().AutoFit()
                MyForm.SmartDoEvents()
                MyForm.OlayMesajiEkle("Kovaryet satırı desen matrisine eklendi.")
                MyForm.ListBoxOlaylar.SelectedIndex = MyForm.ListBoxOlaylar.Items.Count - 1
            End If
        End If

        MyForm.ProgressBar1.Visible = False
        Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Select()
        MyForm.OlayMesajiEkle("mu denklemisatır-sutunları hazırlandı.")
        MyForm.ListBoxOlaylar.SelectedIndex = MyForm.ListBoxOlaylar.Items.Count - 1
        MyForm.SmartDoEvents()
        ' DuzeyBelirteciveOrtakGozlemSatiriVarligi equals SonSatir. It locates the level-value
        ' column that the pair loop reads.
        DuzeyBelirteciveOrtakGozlemSatiriVarligi = SonSatir
        Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Select()
        ' When the level loop filtered at least once, this toggle removes the filter it left on
        ' the data sheet, so all records are visible before pairs are counted.
        Globals.ThisAddIn.Application.Selection.AutoFilter()
        MyForm.SmartDoEvents()
        ' In the pair loop, kk walks the columns and jj the rows of the level block. Column kk's
        ' factor name and label come from rows 1 and 2, and row jj's come from columns A and B.
        ' The bare level values come from the line the level loop wrote.
        For kk = 4 To DuzeyBelirteciveOrtakGozlemSatiriVarligi
            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Activate
            MyForm.SmartDoEvents()
            IlkFaktorAktifHucre = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(1, kk).Value

            IkinciFaktorAktifHucre = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(2, kk).Value

            If BirinciKovaryet = True Then
                IlkFaktorunDuzeyi = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(SonSatir + 3, kk).Value
            Else
                IlkFaktorunDuzeyi = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(SonSatir + 2, kk).Value
            End If


            Toplam = 0
            For jj = 4 To SonSatir
                SonFaktor = SonSatir
                SiraNumarasi = jj
                If BirinciKovaryet = True Then
                    ArananFaktorunDuzeyi = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(jj, DuzeyBelirteciveOrtakGozlemSatiriVarligi + 3).Value
                Else
                    ArananFaktorunDuzeyi = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(jj, DuzeyBelirteciveOrtakGozlemSatiriVarligi + 2).Value
                End If

                ' Only empty cells are computed. Each result is written to both (jj,kk) and
                ' (kk,jj), so the mirror cell is already filled when its turn comes and each pair
                ' is counted once.
                NihaiData = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(jj, kk).Value

                If NihaiData = "" Then
                    SatirFaktorAdi = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(jj, 1).Value

                    SatirFaktorDuzeyi = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(jj, 2).Value

                    ' Two different levels of one factor can never share a record, so their cell
                    ' is set to 0 without touching the data. The same factor with the same label,
                    ' which is the diagonal, falls through and is counted.
                    If IlkFaktorAktifHucre = SatirFaktorAdi Then
                        If Not IkinciFaktorAktifHucre = SatirFaktorDuzeyi Then
                            ortak_gozlem_SayisiSon23 = 0
                            GoTo OrtakGozlemiYaz
                        End If
                    End If

                    IkinciFaktorSutunu = 0
                    IlkFaktorSutunu = 0
                    ' Finds the heading columns of the column factor and the row factor on
                    ' VeriSayfasi; each stays 0 if no heading in row 1 matches. NihaiBirinciFaktor
                    ' and NihaiIkinciFaktor keep the matched heading text for rebuilding labels
                    ' below.
                    For i = 1 To 65000
                        If IlkFaktorAktifHucre = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Cells(1, i).Value Then
                            IlkFaktorSutunu = i
                            NihaiBirinciFaktor = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Cells(1, i).Value

                            Exit For
                        End If
                    Next
                    For i = 1 To 65000
                        If SatirFaktorAdi = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Cells(1, i).Value Then
                            IkinciFaktorSutunu = i
                            NihaiIkinciFaktor = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Cells(1, i).Value

                            Exit For
                        End If
                    Next
                    ortak_gozlem_SayisiSon23 = 0
                    ' CheckBoxFilitreKullanımı2 picks how a pair is counted. Ticked, the data
                    ' sheet is filtered on both levels and the visible records are counted.
                    ' Unticked, the rows are scanned one by one.
                    If MyForm.CheckBoxFilitreKullanımı2.Checked = True Then
                        AnaDongu = True
                    Else
                        AnaDongu = False
                    End If


                    ' Toggling AutoFilter on all cells removes the previous pair's filter before
                    ' the two new criteria are set. The first time, it switches filtering on with
                    ' nothing hidden.
                    If AnaDongu = True Then
                        Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Activate
                        MyForm.SmartDoEvents()
                        Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Select()
                        Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Cells().Select()
                        Globals.ThisAddIn.Application.Selection.AutoFilter()

                        MyForm.SmartDoEvents()
                    End If
                    IlkFaktorSolSonHarfliAdres = ConvertToLetter(IlkFaktorSutunu)
                    IkiFaktorSolSonHarfliAdres = ConvertToLetter(IkinciFaktorSutunu)

                    If AnaDongu = True Then
                        Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Activate

                        MyForm.SmartDoEvents()
                        FilitrelenmisLastColumn = IlkFaktorSolSonHarfliAdres & "1:" & IlkFaktorSolSonHarfliAdres & "2"

                        ' Criteria on two different fields combine as AND, so only records
                        ' carrying both levels stay visible. On the diagonal both calls target the
                        ' same field, and the second replaces the first with the same level.
                        Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Range(IlkFaktorSolSonHarfliAdres & CStr(1)).AutoFilter(IlkFaktorSutunu, IlkFaktorunDuzeyi)
                        MyForm.SmartDoEvents()
                        FilitrelenmisLastColumn = IkiFaktorSolSonHarfliAdres & "1:" & IkiFaktorSolSonHarfliAdres & "2"
                        Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Range(IkiFaktorSolSonHarfliAdres & CStr(1)).AutoFilter(IkinciFaktorSutunu, ArananFaktorunDuzeyi)

                        MyForm.SmartDoEvents()
                        ' Function 103 counts the non-blank visible cells of the row-factor
                        ' column, heading included, and ArananSatir23 subtracts the heading. For
                        ' example, 5 shared records give 6 and then 5.
                        SagSonFilitrelenmis = CInt(Globals.ThisAddIn.Application.WorksheetFunction.Subtotal(103, Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Range(IkiFaktorSolSonHarfliAdres & ":" & IkiFaktorSolSonHarfliAdres)))

                        ' These copies stand in for cell reads during the scan. In filter mode the
                        ' comparisons below see exactly the two filtered levels.
                        Kovaryet_IlkFaktorunDuzeyi = IlkFaktorunDuzeyi
                        Kovaryet_IkinciFaktorunDuzeyi = ArananFaktorunDuzeyi

                    End If

                    ' In row-scan mode the scan covers rows 2 to the last used row of column B.
                    If AnaDongu = False Then
                        SagSon = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Range("B65000").End(Excel.XlDirection.xlUp).Row
                    End If



                    If AnaDongu = True Then
                        ArananSatir23 = SagSonFilitrelenmis - 1

                    End If
                    Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Activate
                    MyForm.SmartDoEvents()
                    Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Select()

                    Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Activate
                    MyForm.SmartDoEvents()
                    ' In filter mode the compared values are the two levels themselves, so with
                    ' consistent labels the first pass matches and ends the loop with
                    ' ArananSatir23. In row-scan mode each row's own values are read and compared.
                    For i = 2 To SagSon
                        MyForm.Label1.Text = i.ToString

                        If AnaDongu = False Then
                            BirinciDuzeyEtiketi = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Cells(i, IlkFaktorSutunu).Value
                        End If
                        If AnaDongu = True Then
                            BirinciDuzeyEtiketi = Kovaryet_IlkFaktorunDuzeyi
                        End If

                        If AnaDongu = False Then
                            BirinciDuzeyDegeri = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Cells(i, IlkFaktorSutunu).Value
                        End If

                        If AnaDongu = True Then
                            BirinciDuzeyDegeri = Kovaryet_IlkFaktorunDuzeyi
                        End If


                        IlkFaktorSolSonHarfliAdres = ConvertToLetter(IlkFaktorSutunu)
                        AranacakToplamHucre2 = IlkFaktorSolSonHarfliAdres & i
                        AranacakToplamHucre3 = IlkFaktorSolSonHarfliAdres & SagSon
                        SonrakiDuzeyHucresi = Nothing
                        ' When row i is not at the column level, Find jumps to the next row at
                        ' that level within rows i..SagSon. Find starts after the range's first
                        ' cell, which was just shown not to match, so any hit lies below row i. If
                        ' nothing is found, or row i is the last one, the count so far is final.
                        If Not IlkFaktorunDuzeyi = BirinciDuzeyDegeri Then
                            If AnaDongu = False Then
                                SonrakiDuzeyHucresi = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Range(AranacakToplamHucre2, AranacakToplamHucre3).Find(IlkFaktorunDuzeyi)
                            End If
                            If AnaDongu = True Then
                                SonrakiDuzeyHucresi = Nothing
                            End If
                            If SonrakiDuzeyHucresi Is Nothing Or i = SagSon Then
                                GoTo OrtakGozlemiYaz
                            End If


                            ' Assigning the For counter moves the scan to the found row, and Next
                            ' then continues from the row after it.
                            i = SonrakiDuzeyHucresi.Row

                            If AnaDongu = False Then
                                BirinciDuzeyEtiketi = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Cells(i, IlkFaktorSutunu).Value
                            End If

                            If AnaDongu = False Then
                                BirinciDuzeyDegeri = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Cells(i, IlkFaktorSutunu).Value
                            End If
                            If AnaDongu = True Then
                                BirinciDuzeyEtiketi = Kovaryet_IlkFaktorunDuzeyi
                            End If
                            If AnaDongu = True Then
                                BirinciDuzeyDegeri = Kovaryet_IlkFaktorunDuzeyi
                            End If
                        End If
                        ' Heading plus cell value rebuilds the full label, so it compares directly
                        ' with row 2 and column B, e.g. heading "Irk" and value "B" give "IrkB".
                        BirinciDuzeyEtiketi = NihaiBirinciFaktor & BirinciDuzeyEtiketi

                        If AnaDongu = False Then
                            IkinciDuzeyEtiketi = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Cells(i, IkinciFaktorSutunu).Value
                        Else
                            IkinciDuzeyEtiketi = Kovaryet_IkinciFaktorunDuzeyi
                        End If

                        IkinciDuzeyEtiketi = NihaiIkinciFaktor & IkinciDuzeyEtiketi

                        ' On the diagonal, with the same factor and label on both sides, every
                        ' record at that level counts once.
                        If SatirFaktorAdi = IlkFaktorAktifHucre Then
                            If SatirFaktorDuzeyi = IkinciFaktorAktifHucre Then
                                If BirinciDuzeyEtiketi = IkinciFaktorAktifHucre And IkinciDuzeyEtiketi = SatirFaktorDuzeyi Then

                                    If AnaDongu = True Then
                                        ortak_gozlem_SayisiSon23 = ArananSatir23
                                        Exit For
                                    End If
                                    ortak_gozlem_SayisiSon23 = ortak_gozlem_SayisiSon23 + 1

                                End If
                            End If
                        End If
                        ' For different factors a record counts when both its column-factor label
                        ' and its row-factor label match. The running count is also written to
                        ' both cells as it grows and written again after the loop.
                        If Not SatirFaktorAdi = IlkFaktorAktifHucre Then
                            If BirinciDuzeyEtiketi = IkinciFaktorAktifHucre And IkinciDuzeyEtiketi = SatirFaktorDuzeyi Then

                                If AnaDongu = True Then
                                    ortak_gozlem_SayisiSon23 = ArananSatir23
                                    Exit For
                                End If

                                ortak_gozlem_SayisiSon23 = ortak_gozlem_SayisiSon23 + 1

                                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Activate
                                MyForm.SmartDoEvents()

                                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(jj, kk).Value = ortak_gozlem_SayisiSon23

                                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(kk, jj).Value = ortak_gozlem_SayisiSon23
                                MyForm.SmartDoEvents()

                            End If
                        End If
                    Next
                    Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Activate
                    MyForm.SmartDoEvents()
' Every path of the pair calculation ends here, including the 0 for two levels of one factor and
' the early stop of the Find scan, so both symmetric cells always get the final count.
OrtakGozlemiYaz:
                    Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Activate
                    MyForm.SmartDoEvents()
                    Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(jj, kk).Value = ortak_gozlem_SayisiSon23
                    Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(kk, jj).Value = ortak_gozlem_SayisiSon23
                    Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(jj, kk).Select()
                    ' Logs the pair with jj out of SonSatir as progress. It then moves the event
                    ' list selection down by one, but only while it is not already on the last
                    ' item.
                    MyForm.OlayMesajiEkle("(" & SiraNumarasi & "/" & SonFaktor & ") " & IkinciFaktorAktifHucre & " ve " & SatirFaktorDuzeyi & " ikilisi Ortak gözlem sayısı:" & ortak_gozlem_SayisiSon23.ToString)
                    If MyForm.ListBoxOlaylar.Items.Count > 0 AndAlso MyForm.ListBoxOlaylar.SelectedIndex < MyForm.ListBoxOlaylar.Items.Count - 1 Then
                        MyForm.ListBoxOlaylar.SelectedIndex += 1
                    End If
                    MyForm.SmartDoEvents()
                End If
                MyForm.SmartDoEvents()
            Next
            MyForm.SmartDoEvents()
        Next

        ' One more no-argument toggle on the data sheet; after a filtered pair it removes that
        ' pair's filter.
        Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Activate
        MyForm.SmartDoEvents()
        Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Cells().Select()
        Globals.ThisAddIn.Application.Selection.AutoFilter()
        MyForm.SmartDoEvents()


        ' Column widths are fitted once all counts and totals are in place.
        Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Activate
        Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells().EntireColumn().AutoFit()
        MyForm.OlayMesajiEkle("Gruplara dağılımı gösteren desen matrisi oluşturuldu. (Bekleyin..)")
        MyForm.ListBoxOlaylar.SelectedIndex = MyForm.ListBoxOlaylar.Items.Count - 1
        MyForm.SmartDoEvents()
    End Sub

End Module
