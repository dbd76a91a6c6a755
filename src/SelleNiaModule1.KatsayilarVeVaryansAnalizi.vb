' Solves a least-squares model held in worksheets and turns the solution into coefficient and
' variance-analysis tables. A single routine copies the reduced coefficient matrix to its own
' sheet, inverts its inner block with Excel's MInverse, and multiplies the inverse by the
' right-hand-side column to get the solution. It then copies labels from the full design sheet so
' each level can be matched to its solution, fills levels absent from the reduced system by a
' sum-to-zero rule, and derives sums of squares, degrees of freedom, F, P and R². Results go both
' to the sheets and to module-level fields. It reads the module-level flags BirinciKovaryet,
' TekYonluANOVA and CokYonluANOVA, needs the sheets DusukDesenMatrisi, DesenMatrisi and
' VeriSayfasi filled beforehand, and reports failure to the caller only through GenelHata.
Imports Microsoft.Office.Interop

Partial Module SelleNiaModule1


    ''' <summary>
    ''' Row and column indexes are shared. The reduced matrix occupies rows and columns
    ''' RangeIlkHucre to SutunaYerlestirmeSayaci, with the coefficient block at 3 to
    ''' SutunaYerlestirmeSayaci-1 and the right-hand side in column SutunaYerlestirmeSayaci.
    ''' DesenMatrisiToplamBoyutu plays the same role for the full design sheet, whose last column is
    ''' its right-hand side. OzellikAdi must match a header in row 1 of VeriSayfasi within the first
    ''' 100 columns.
    ''' </summary>
    Sub DusukDesenMatrisiTersiVeKatSayilar(ByVal RangeIlkHucre As Integer, ByVal SutunaYerlestirmeSayaci As Integer, ByVal DesenMatrisiToplamBoyutu As Integer, ByVal OzellikAdi As String, ByVal MyForm As MyForm)
        Dim sayac8 As Integer
        Dim sayac2 As Integer
        Dim SarrayKopyalama As Object
        Dim VektorIlkBoyut As Integer
        Dim VektorAltBoyut3 As Integer
        Dim KatsayiBlogu As Object
        Dim KatsayiBlogununTersi As Object
        Dim VektorSutunBoyutu As Integer
        Dim VektorSatirBoyut As Integer
        Dim TersMatris As Object
        Dim SagTarafVektoru As Object
        Dim KatsayiSonucu As Object
        Dim SatirNumarasi As Integer
        Dim YenidenSatirNumarasi As Integer
        Dim SütunNumarasi As Integer
        Dim YenidenSütunNumarasi As Integer
        Dim SCol As Integer
        Dim SatirEtiketi As String
        Dim FaktorTersBlogu As Object
        Dim FaktorCozumleri As Object
        Dim BuMatrisinTransponulu As Object
        Dim FaktorTersBlogununTersi As Object
        Dim AraCarpim As Object
        Dim SFaktorKareleriToplamiBirMatris As Object
        Dim KarelerToplamiOrani As Double
        Dim VektorIlkBoyut2 As Integer
        Dim Ara2 As Integer
        Dim IndirgenmisDuzeyAdi As String
        Dim FaktorAdi As String
        ' Holds one factor group's column-3 values while the back-fill loop walks its rows; slots
        ' from 1 upward are refilled for each group.
        Dim ArrayVektor1(65000) As Double
        Dim AdimSiniri1 As Integer
        Dim HucreBilgi As Object
        Dim DusenDuzeyAdi As String
        Dim GrupToplami As Double
        Dim BulSayac As Integer
        Dim DusenDuzeyDegeri As Double
        Dim ixx As Integer
        Dim HamSabit As Double
        Dim DuzeltilmisSabit As Double
        Dim DusenDuzeylerToplami As Double
        Dim SFaktörlüHucre As String
        Dim Toplam As Double
        Dim ModelSerbestlikDerecesi As Integer
        Dim DuzeySatiriSayisi As Integer
        Dim GrupSonuSayisi As Integer
        Dim ModelKareToplami As Double
        Dim ModelKareOrtalamasi As Double
        Dim OzellikSutunu As Integer
        Dim AranacakSutun As Integer
        Dim VeriSonSatiri As Integer
        Dim OzellikKareleriToplami As Double
        Dim h As Double
        Dim OzellikDegeri As Double
        Dim GenelSerbestlikDerecesi As Integer
        Dim HataSerbestlikDerecesi As Integer
        Dim OzellikToplami As Double
        Dim OzellikToplamiKaresi As Double
        Dim GozlemSayisi As Object
        Dim DuzeltilmisGenelKareToplami As Double
        Dim CikartilacakQkare As Double
        Dim HataKareToplami As Double
        Dim HataKareOrtalamasi As Double
        Dim ModelF_Degeri As Double
        Dim ModelR2_Degeri As Double
        Dim YeniP_Degeri As Double
        Dim FaktorVaryansi As Double
        Dim BuSayidaGenel_n As Double
        Dim HataVaryansi As Double
        Dim SSinificiKorelasyonOrani As Double

        ' Any exception below, including a singular block in MInverse or a non-numeric cell passed
        ' to CDbl, lands in the outer Catch, which sets GenelHata and leaves without the
        ' completion messages.
        Try
            ' Reset on every call so the caller reads only this run's outcome; only the outer
            ' Catch sets it back to True.
            GenelHata = False
            DusenDuzeyAdi = ""

            ' The output sheet is wiped first so nothing from an earlier, larger system remains
            ' beyond the new block.
            Globals.ThisAddIn.Application.ActiveWorkbook.Worksheets("DusukDesenMatrisiTersi").Activate()
            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DusukDesenMatrisiTersi").Cells.Select()
            Globals.ThisAddIn.Application.Application.Selection.Clear()
            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DusukDesenMatrisiTersi").Cells(1, 1).Select()

            MyForm.SmartDoEvents()

            MyForm.ProgressBar1.Visible = True
            MyForm.ProgressBar1.Minimum = 0
            MyForm.ProgressBar1.Maximum = SutunaYerlestirmeSayaci
            MyForm.ProgressBar1.Value = 0
            ' Screen redraw stays on only when CheckBox1 is ticked; this routine does not switch
            ' it back on afterwards.
            If MyForm.CheckBox1.Checked = False Then Globals.ThisAddIn.Application.ScreenUpdating = False Else Globals.ThisAddIn.Application.ScreenUpdating = True

            ' Copies the square block cell by cell from DusukDesenMatrisi; when RangeIlkHucre is 1
            ' this includes the labels in columns 1 and 2, which later steps read from this sheet.
            ' The inner coefficient part is overwritten by the inverse right after, while the
            ' labels and the right-hand-side column stay as copied.
            For sayac8 = RangeIlkHucre To SutunaYerlestirmeSayaci
                MyForm.ProgressBar1.Value = sayac8
                MyForm.SmartDoEvents()

                For sayac2 = RangeIlkHucre To SutunaYerlestirmeSayaci
                    Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DusukDesenMatrisi").Activate()
                    MyForm.SmartDoEvents()
                    SarrayKopyalama = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DusukDesenMatrisi").Cells(sayac2, sayac8).Value2
                    Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DusukDesenMatrisiTersi").Activate()
                    MyForm.SmartDoEvents()
                    Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DusukDesenMatrisiTersi").Cells(sayac2, sayac8).Value = SarrayKopyalama
                    MyForm.SmartDoEvents()
                Next
            Next

            ' The coefficient block starts at row and column 3 and ends one before the
            ' right-hand-side column; with SutunaYerlestirmeSayaci = 8 it is the 5 × 5 block C3:G7
            ' and the right-hand side sits in column H.
            VektorIlkBoyut = 3
            VektorAltBoyut3 = SutunaYerlestirmeSayaci - 1

            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DusukDesenMatrisi").Activate()
            ' The range is taken from DusukDesenMatrisi itself; MInverse raises an error here if
            ' the block is singular, for example when two factor levels carry identical columns,
            ' which is the case the outer Catch's message warns about.
            KatsayiBlogu = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DusukDesenMatrisi").Range(Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DusukDesenMatrisi").Cells(VektorIlkBoyut, VektorIlkBoyut), Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DusukDesenMatrisi").Cells(VektorAltBoyut3, VektorAltBoyut3))
            MyForm.SmartDoEvents()
            KatsayiBlogununTersi = Globals.ThisAddIn.Application.Application.WorksheetFunction.MInverse(KatsayiBlogu)
            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DusukDesenMatrisiTersi").Activate()
            MyForm.OlayMesajiEkle("İndirgenmiş desen matrisi tersinin alınması işlemini başlatıyorum. (Bekleyin..)")
            MyForm.SmartDoEvents()
            ' Writes the inverse over the copied coefficients in the same block, so from here on
            ' DusukDesenMatrisiTersi holds the inverse from C3 onward and the original right-hand
            ' side in column SutunaYerlestirmeSayaci.
            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DusukDesenMatrisiTersi").Range(Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DusukDesenMatrisiTersi").Cells(VektorIlkBoyut, VektorIlkBoyut), Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DusukDesenMatrisiTersi").Cells(VektorAltBoyut3, VektorAltBoyut3)).FormulaArray = KatsayiBlogununTersi
            MyForm.SmartDoEvents()

            MyForm.OlayMesajiEkle("İndirgenmiş desen matrisi tersinin alınması işlemleri tamamlandı. (Bekleyin..)")
            MyForm.SmartDoEvents()
            ' Selecting the last item scrolls the event list so the newest message is visible.
            MyForm.ListBoxOlaylar.SelectedIndex = MyForm.ListBoxOlaylar.Items.Count - 1
            MyForm.SmartDoEvents()

            ' The solution goes in the column just after the right-hand side; the covariate and
            ' sum-of-squares steps below locate it through VektorSutunBoyutu.
            VektorSutunBoyutu = SutunaYerlestirmeSayaci + 1
            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DusukDesenMatrisiTersi").Cells(2, VektorSutunBoyutu).Value = "^" & "KATSAYILAR"
            VektorSatirBoyut = 3

            TersMatris = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DusukDesenMatrisiTersi").Range(Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DusukDesenMatrisiTersi").Cells(VektorIlkBoyut, VektorIlkBoyut), Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DusukDesenMatrisiTersi").Cells(VektorAltBoyut3, VektorAltBoyut3))
            SagTarafVektoru = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DusukDesenMatrisiTersi").Range(Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DusukDesenMatrisiTersi").Cells(VektorIlkBoyut, SutunaYerlestirmeSayaci), Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DusukDesenMatrisiTersi").Cells(VektorAltBoyut3, SutunaYerlestirmeSayaci))
            ' Solution = inverse × right-hand side, both read back from the sheet; it yields one
            ' value per row 3 to SutunaYerlestirmeSayaci-1, written beside the right-hand side.
            KatsayiSonucu = Globals.ThisAddIn.Application.Application.WorksheetFunction.MMult(TersMatris, SagTarafVektoru)
            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DusukDesenMatrisiTersi").Range(Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DusukDesenMatrisiTersi").Cells(VektorSatirBoyut, VektorSutunBoyutu), Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DusukDesenMatrisiTersi").Cells(VektorAltBoyut3, VektorSutunBoyutu)).FormulaArray = KatsayiSonucu
            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DusukDesenMatrisiTersi").Columns(VektorSutunBoyutu).EntireColumn.AutoFit()
            MyForm.SmartDoEvents()

            KovaryetSonSatirveStunDegeri = 0
            ' With a covariate, its diagonal element of the inverse is taken from the last row and
            ' column of the block (SutunaYerlestirmeSayaci-1), so the covariate must be the last
            ' row of the reduced system; this element is the divisor in the covariate sum of
            ' squares later.
            If BirinciKovaryet = True Then KovaryetSonSatirveStunDegeri = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DusukDesenMatrisiTersi").Cells(VektorSutunBoyutu - 2, VektorSutunBoyutu - 2).Value

            SatirNumarasi = 0
            YenidenSatirNumarasi = 0
            SütunNumarasi = 0
            YenidenSütunNumarasi = 0

            ' Rows and columns from 4 onward in the inverse hold the first factor's levels; row 3
            ' is left out of the factor block.
            SatirNumarasi = 4
            YenidenSatirNumarasi = 4

            If BirinciKovaryet = True Then
                ' Finds the row just above the one labeled "Kovaryet" in column 1. The loop does
                ' not stop at a match, so if the label appears more than once the last one wins,
                ' and if it never appears SütunNumarasi stays 0.
                For SCol = 4 To SutunaYerlestirmeSayaci
                    SatirEtiketi = CStr(Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DusukDesenMatrisiTersi").Cells(SCol + 1, 1).Value)
                    If SatirEtiketi = "Kovaryet" Then
                        SütunNumarasi = SCol
                        YenidenSütunNumarasi = SCol
                    End If
                Next

                If TekYonluANOVA = True Then

                    ' For a one-way layout the factor's levels occupy rows and columns 4 to
                    ' SütunNumarasi, so this is the factor's square block of the inverse and the
                    ' matching slice of the solution column.
                    FaktorTersBlogu = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DusukDesenMatrisiTersi").Range(Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DusukDesenMatrisiTersi").Cells(SatirNumarasi, YenidenSatirNumarasi), Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DusukDesenMatrisiTersi").Cells(SütunNumarasi, YenidenSütunNumarasi))
                    FaktorCozumleri = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DusukDesenMatrisiTersi").Range(Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DusukDesenMatrisiTersi").Cells(SatirNumarasi, VektorSutunBoyutu), Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DusukDesenMatrisiTersi").Cells(SütunNumarasi, VektorSutunBoyutu))

                    ' Computes the factor sum of squares as the quadratic form bᵀ·C⁻¹·b, where C
                    ' is the factor's block of the inverse and b its solutions; Transpose turns
                    ' the column into a row so the two MMult calls reduce to a single value.
                    BuMatrisinTransponulu = Globals.ThisAddIn.Application.Application.WorksheetFunction.Transpose(FaktorCozumleri)
                    FaktorTersBlogununTersi = Globals.ThisAddIn.Application.Application.WorksheetFunction.MInverse(FaktorTersBlogu)
                    AraCarpim = Globals.ThisAddIn.Application.Application.WorksheetFunction.MMult(BuMatrisinTransponulu, FaktorTersBlogununTersi)
                    SFaktorKareleriToplamiBirMatris = Globals.ThisAddIn.Application.Application.WorksheetFunction.MMult(AraCarpim, FaktorCozumleri)

                    Try
                        ' The product is 1 × 1; the code accepts a two-dimensional array, a
                        ' one-dimensional array or a scalar and takes its single element.
                        If IsArray(SFaktorKareleriToplamiBirMatris) Then
                            If SFaktorKareleriToplamiBirMatris.Rank = 2 Then
                                KarelerToplamiOrani = SFaktorKareleriToplamiBirMatris(1, 1)
                            Else
                                KarelerToplamiOrani = SFaktorKareleriToplamiBirMatris(1)
                            End If
                        Else
                            KarelerToplamiOrani = SFaktorKareleriToplamiBirMatris
                        End If
                        FaktorKarelerToplami = KarelerToplamiOrani
                        ' The factor's name is taken from the column-1 label of its first level
                        ' row.
                        BuFaktorAdi = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DusukDesenMatrisiTersi").Cells(SatirNumarasi, 1).Value
                        ' Degrees of freedom equal the number of factor rows in the block; rows 4
                        ' to 6 give 6 − 4 + 1 = 3.
                        BuFaktorSerbestlikDerecesi = SütunNumarasi - SatirNumarasi + 1
                        BuFaktorKarelerOrtalaması = FaktorKarelerToplami / BuFaktorSerbestlikDerecesi
                    Catch ex As Exception
                        MsgBox("Kareler toplamı hesaplanırken hata: " & ex.Message)
                    End Try
                End If

                ' The covariate is given one degree of freedom.
                BirinciKovaryetSerbestlikDerecesi = 1

            End If

            ' KatsayilarVektoru is rebuilt from scratch. Columns 1 and 2 take the group and level
            ' labels of the full design, so this sheet lists every level, including ones the
            ' reduced system left out.
            Globals.ThisAddIn.Application.ActiveWorkbook.Worksheets("KatsayilarVektoru").Activate()
            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Cells.Select()
            Globals.ThisAddIn.Application.Selection.Clear()
            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Cells(1, 1).Select()

            VektorIlkBoyut2 = 3
            MyForm.ProgressBar1.Visible = True
            MyForm.ProgressBar1.Minimum = 0
            MyForm.ProgressBar1.Maximum = DesenMatrisiToplamBoyutu
            MyForm.ProgressBar1.Value = 0
            ' Labels are copied from row 3 down; rows 1 and 2 are kept for headers and summary
            ' values.
            For VektorIlkBoyut2 = 3 To DesenMatrisiToplamBoyutu
                MyForm.ProgressBar1.Value = VektorIlkBoyut2
                MyForm.SmartDoEvents()
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Cells(VektorIlkBoyut2, 1).Value = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(VektorIlkBoyut2, 1).Value
            Next

            MyForm.ProgressBar1.Visible = True
            MyForm.ProgressBar1.Minimum = 0
            MyForm.ProgressBar1.Maximum = DesenMatrisiToplamBoyutu
            MyForm.ProgressBar1.Value = 0
            For VektorIlkBoyut2 = 3 To DesenMatrisiToplamBoyutu
                MyForm.ProgressBar1.Value = VektorIlkBoyut2
                MyForm.SmartDoEvents()
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Cells(VektorIlkBoyut2, 2).Value = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(VektorIlkBoyut2, 2).Value
            Next

            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Cells(2, 3).Value = "^" & "Katsayılar"
            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Cells(2, 4).Value = "Gerçek Katsayılar"
            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Columns(3).EntireColumn.AutoFit()
            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Columns(4).EntireColumn.AutoFit()

            MyForm.SmartDoEvents()

            MyForm.ProgressBar1.Visible = True
            MyForm.ProgressBar1.Minimum = 0
            MyForm.ProgressBar1.Maximum = DesenMatrisiToplamBoyutu
            MyForm.ProgressBar1.Value = 0

            ' Matches each full-design level by its column-2 label against the reduced system's
            ' labels and copies its solution into column 3. A level with no match keeps an empty
            ' cell, which the steps below treat as a dropped level. The inner loop exits on the
            ' first hit, so two levels sharing a label both take the first match.
            For VektorIlkBoyut2 = 3 To DesenMatrisiToplamBoyutu
                MyForm.ProgressBar1.Value = VektorIlkBoyut2
                MyForm.SmartDoEvents()
                For Ara2 = 3 To VektorAltBoyut3
                    IndirgenmisDuzeyAdi = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DusukDesenMatrisiTersi").Cells(Ara2, 2).Value
                    FaktorAdi = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Cells(VektorIlkBoyut2, 2).Value
                    If IndirgenmisDuzeyAdi = FaktorAdi Then
                        Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Cells(VektorIlkBoyut2, 3).Value = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DusukDesenMatrisiTersi").Cells(Ara2, VektorSutunBoyutu).Value
                        MyForm.SmartDoEvents()
                        Exit For
                    Else
                        MyForm.SmartDoEvents()
                    End If
                Next
                MyForm.SmartDoEvents()
            Next

            ' Back-fills dropped levels so each factor's effects sum to zero. Rows are walked in
            ' order and the current group's column-3 values are kept in ArrayVektor1, with an
            ' empty cell counted as 0 and its label remembered in DusenDuzeyAdi. On a group's last
            ' row, found where column 1 changes, the dropped level gets minus the mean of the
            ' group. Example: levels A (empty), B = 2 and C = 4 give (0 + 2 + 4) / 3 = 2, so A
            ' gets −2 in column 4.
            AdimSiniri1 = 1
            MyForm.ProgressBar1.Visible = True
            MyForm.ProgressBar1.Minimum = 0
            MyForm.ProgressBar1.Maximum = DesenMatrisiToplamBoyutu
            MyForm.ProgressBar1.Value = 0
            For VektorIlkBoyut2 = 4 To DesenMatrisiToplamBoyutu
                MyForm.ProgressBar1.Value = VektorIlkBoyut2
                MyForm.SmartDoEvents()
                HucreBilgi = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Cells(VektorIlkBoyut2, 3).Value
                ' An empty coefficient becomes the string "0" so the comparison below and CDbl
                ' treat it as zero; its label marks the level that must be back-filled.
                If CStr(HucreBilgi) = "" Then HucreBilgi = "0"
                If HucreBilgi = "0" Then
                    DusenDuzeyAdi = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Cells(VektorIlkBoyut2, 2).Value
                End If

                ArrayVektor1(AdimSiniri1) = CDbl(HucreBilgi)

                ' A group ends where the next row's column-1 label differs; the row after the last
                ' one was cleared, so the final group also closes here.
                If Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Cells(VektorIlkBoyut2, 1).Value <> Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Cells((VektorIlkBoyut2 + 1), 1).Value Then
                    ' The covariate row is its own group: its solution is copied unchanged to
                    ' column 4 and kept as the slope b used for the intercept and the covariate
                    ' sum of squares.
                    If BirinciKovaryet = True Then
                        If Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Cells(VektorIlkBoyut2, 1).Value = "Kovaryet" Then
                            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Cells(VektorIlkBoyut2, 4).Value = HucreBilgi 'Gerçek Katsayılar
                            BirinciKovaryetKaysayisi_b = CDbl(HucreBilgi)
                            AdimSiniri1 = 1
                            GoTo Sonnerdeyiz
                        End If
                    End If
                    GrupToplami = 0
                    MyForm.SmartDoEvents()

                    ' Zero entries add nothing to the sum, but AdimSiniri1 still counts them, so
                    ' the divisor is the group's full level count, dropped level included.
                    For BulSayac = 1 To AdimSiniri1
                        If ArrayVektor1(BulSayac) = 0 Then

                        Else
                            GrupToplami = GrupToplami + (ArrayVektor1(BulSayac))
                        End If
                        MyForm.SmartDoEvents()
                    Next BulSayac

                    DusenDuzeyDegeri = -1 * (GrupToplami / AdimSiniri1)
                    ' Searches the whole column for the remembered label and writes the result
                    ' there in bold dark blue; the jump skips the increment so the counter starts
                    ' again at 1 for the next group.
                    For ixx = 4 To DesenMatrisiToplamBoyutu
                        If Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Cells(ixx, 2).value = DusenDuzeyAdi Then
                            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Cells(ixx, 4).value = DusenDuzeyDegeri 'Gerçek Katsayılar
                            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Cells(ixx, 4).Font.Color = System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.DarkBlue)
                            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Cells(ixx, 4).Font.Bold = True
                            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Cells(ixx, 4).Font.Color = Excel.XlRgbColor.rgbDarkBlue
                            AdimSiniri1 = 1
                            GoTo Sonnerdeyiz
                        End If

                        MyForm.SmartDoEvents()
                    Next ixx
                End If

                AdimSiniri1 = AdimSiniri1 + 1
                MyForm.SmartDoEvents()
Sonnerdeyiz:
                MyForm.SmartDoEvents()
            Next VektorIlkBoyut2

            AdimSiniri1 = 1
            DusenDuzeyDegeri = 0

            MyForm.ProgressBar1.Visible = True
            MyForm.ProgressBar1.Minimum = 0
            MyForm.ProgressBar1.Maximum = DesenMatrisiToplamBoyutu
            MyForm.ProgressBar1.Value = 0

            ' Shifts each kept level by its group's dropped value. A row with an empty column 3
            ' supplies the offset, and each later non-empty row gets column 3 plus that offset.
            ' Continuing the example, B becomes 2 − 2 = 0 and C becomes 4 − 2 = 2, so A + B + C =
            ' 0. The offset comes from the nearest dropped row above, so each group's dropped
            ' level must come before its other levels. The walk stops at the covariate row.
            For VektorIlkBoyut2 = 4 To DesenMatrisiToplamBoyutu - 1
                MyForm.ProgressBar1.Value = VektorIlkBoyut2
                MyForm.SmartDoEvents()

                If Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Cells(VektorIlkBoyut2, 1).value = "Kovaryet" Then
                    Exit For
                End If

                If CStr(Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Cells(VektorIlkBoyut2, 3).value) = "" Then
                    DusenDuzeyDegeri = CDbl(Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Cells(VektorIlkBoyut2, 4).value)
                End If

                If CStr(Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Cells(VektorIlkBoyut2, 3).value) <> "" Then
                    Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Cells(VektorIlkBoyut2, 4).value = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Cells(VektorIlkBoyut2, 3).value + DusenDuzeyDegeri
                    Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Cells(VektorIlkBoyut2, 4).Cells.Font.Bold = True
                    Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Cells(VektorIlkBoyut2, 4).Cells.Font.Color = Excel.XlRgbColor.rgbDarkBlue
                End If

                MyForm.SmartDoEvents()
            Next VektorIlkBoyut2

            ' The solution of row 3, the first row of the reduced system, is the starting point
            ' for the adjusted constant.
            HamSabit = CDbl(Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Cells(3, 3).Value)

            DuzeltilmisSabit = 0
            DusenDuzeyDegeri = 0
            DusenDuzeylerToplami = 0

            MyForm.ProgressBar1.Visible = True
            MyForm.ProgressBar1.Minimum = 0
            MyForm.ProgressBar1.Maximum = DesenMatrisiToplamBoyutu
            MyForm.ProgressBar1.Value = 0
            ' Adds up the back-filled values of all dropped levels; subtracting this total from
            ' the row-3 solution puts the constant on the same sum-to-zero basis. Example: row 3 =
            ' 10 with dropped values −2 and −1 gives 10 − (−3) = 13.
            For VektorIlkBoyut2 = 4 To DesenMatrisiToplamBoyutu - 1
                MyForm.ProgressBar1.Value = VektorIlkBoyut2
                MyForm.SmartDoEvents()
                If CStr(Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Cells(VektorIlkBoyut2, 3).value) = "" Then
                    DusenDuzeyDegeri = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Cells(VektorIlkBoyut2, 4).value
                    DusenDuzeylerToplami = DusenDuzeylerToplami + DusenDuzeyDegeri 'Katsayılar toplanır.
                    MyForm.SmartDoEvents()
                End If
                MyForm.SmartDoEvents()
            Next VektorIlkBoyut2

            ' With a covariate, the adjusted constant is the intercept a, and the value at the
            ' covariate mean is a + b × KovaryetOrtalamasi, a module-level value this routine only
            ' reads. The intercept, the mean and b are shown in row 1.
            If BirinciKovaryet = True Then
                Kovaryet_a = (HamSabit - DusenDuzeylerToplami)

                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Cells(1, 3) = "â >> "
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Cells(1, 4) = Kovaryet_a
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Cells(1, 6) = KovaryetOrtalamasi
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Cells(1, 5) = "KovOrt >> "
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Cells(1, 7) = "^b >>"
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Cells(1, 8) = BirinciKovaryetKaysayisi_b

                DuzeltilmisSabit = Kovaryet_a + BirinciKovaryetKaysayisi_b * KovaryetOrtalamasi
            Else
                DuzeltilmisSabit = HamSabit - DusenDuzeylerToplami
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Cells(2, 2).value = DuzeltilmisSabit
            End If

            ' D3 holds the constant that the column-D sum below multiplies by E3: the intercept a
            ' with a covariate, otherwise the adjusted constant.
            If BirinciKovaryet = True Then
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Cells(3, 4).value = Kovaryet_a
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Cells(2, 2).value = DuzeltilmisSabit
            Else
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Cells(3, 4).value = DuzeltilmisSabit
            End If

            ' Copies the title cell from the design sheet into A1.
            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Cells(1, 1).value = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(1, 1).value

            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Activate()
            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Range("E2").Value = "Sag.Tar.Mat"

            MyForm.ProgressBar1.Visible = True
            MyForm.ProgressBar1.Minimum = 0
            MyForm.ProgressBar1.Maximum = DesenMatrisiToplamBoyutu
            MyForm.ProgressBar1.Value = 0
            ' Column E takes the full design's right-hand side, its last column, for rows 3 to
            ' DesenMatrisiToplamBoyutu-1; E3, the row-3 total, serves below as Σy in the
            ' correction term.
            For VektorIlkBoyut2 = 3 To DesenMatrisiToplamBoyutu - 1
                MyForm.ProgressBar1.Value = VektorIlkBoyut2
                MyForm.SmartDoEvents()
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Range("E" & VektorIlkBoyut2).Value = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(VektorIlkBoyut2, DesenMatrisiToplamBoyutu).Value
                MyForm.SmartDoEvents()
            Next
            MyForm.SmartDoEvents()

            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Range("F2").Value = "E.K.O"

            MyForm.ProgressBar1.Visible = True
            MyForm.ProgressBar1.Minimum = 0
            MyForm.ProgressBar1.Maximum = DesenMatrisiToplamBoyutu
            MyForm.ProgressBar1.Value = 0
            ' Column F adds the adjusted constant to each effect, giving a fitted level value; the
            ' covariate row keeps its slope alone because it is not a level effect.
            For VektorIlkBoyut2 = 4 To DesenMatrisiToplamBoyutu - 1
                MyForm.ProgressBar1.Value = VektorIlkBoyut2
                MyForm.SmartDoEvents()
                SFaktörlüHucre = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Cells(VektorIlkBoyut2, 1).value
                If (BirinciKovaryet = True) And (SFaktörlüHucre.ToString = "Kovaryet") Then
                    Toplam = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Cells(VektorIlkBoyut2, 4).value + 0
                Else
                    Toplam = DuzeltilmisSabit + Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Cells(VektorIlkBoyut2, 4).value
                End If

                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Range("F" & VektorIlkBoyut2).Value = Toplam
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Range("F" & VektorIlkBoyut2).Font.Color = System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.DarkBlue)
            Next VektorIlkBoyut2
            MyForm.SmartDoEvents()
            MyForm.SmartDoEvents()

            ModelSerbestlikDerecesi = 0
            ModelKareToplami = 0
            ModelKareOrtalamasi = 0
            DuzeySatiriSayisi = 0
            GrupSonuSayisi = 0

            MyForm.ProgressBar1.Visible = True
            MyForm.ProgressBar1.Minimum = 0
            MyForm.ProgressBar1.Maximum = DesenMatrisiToplamBoyutu
            MyForm.ProgressBar1.Value = 0
            ' Counts level rows and group ends over rows 4 to DesenMatrisiToplamBoyutu-1. Each
            ' group contributes its level count minus one, so the difference is the model's
            ' degrees of freedom. Example: groups of 3 and 4 levels give 7 − 2 = 5. A covariate
            ' row forms a group of one, adds 0 here, and is counted separately below.
            For VektorIlkBoyut2 = 4 To DesenMatrisiToplamBoyutu - 1
                MyForm.ProgressBar1.Value = VektorIlkBoyut2
                MyForm.SmartDoEvents()
                If Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Range("A" & VektorIlkBoyut2).Value <> Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Range("A" & VektorIlkBoyut2 + 1).Value Then GrupSonuSayisi += 1
                DuzeySatiriSayisi += 1
            Next VektorIlkBoyut2

            ModelSerbestlikDerecesi = DuzeySatiriSayisi - GrupSonuSayisi
            OzellikSutunu = 0
            AranacakSutun = 1

            ' Looks for the OzellikAdi header among columns 1 to 100 of VeriSayfasi row 1;
            ' OzellikSutunu stays 0 when none matches.
            Do
                If Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Cells(1, AranacakSutun).Value = OzellikAdi Then
                    OzellikSutunu = AranacakSutun
                    Exit Do
                End If
                AranacakSutun = AranacakSutun + 1
            Loop Until AranacakSutun > 100

            ' The last filled row is found by moving up from A65000, so the trait column is read
            ' down to the last filled row of column A.
            VeriSonSatiri = CInt(Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Range("A65000").End(Excel.XlDirection.xlUp).Row)
            OzellikKareleriToplami = 0

            ' Accumulates Σy² over the raw trait values, starting below the header row.
            For h = 2 To VeriSonSatiri
                OzellikDegeri = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Cells(h, OzellikSutunu).Value
                OzellikKareleriToplami = OzellikKareleriToplami + OzellikDegeri * OzellikDegeri
            Next h

            ' C3 of the design sheet holds n, so total degrees of freedom are n − 1, and error
            ' degrees of freedom are n − 1 minus the model's.
            GenelSerbestlikDerecesi = CInt(Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Range("C3").Value2 - 1)
            HataSerbestlikDerecesi = GenelSerbestlikDerecesi - ModelSerbestlikDerecesi
            OzellikToplami = CDbl(Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Range("E3").Value2)
            OzellikToplamiKaresi = OzellikToplami * OzellikToplami
            GozlemSayisi = CDbl(Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Range("C3").Value2)
            ' Corrected total sum of squares Σy² − (Σy)²/n, with Σy taken from E3. Example: y = 2,
            ' 4, 6 gives 56 − 144/3 = 8.
            DuzeltilmisGenelKareToplami = OzellikKareleriToplami - (OzellikToplamiKaresi / GozlemSayisi)

            ModelKareToplami = 0

            ' Reduction in sum of squares from the fit: each adjusted solution in column D times
            ' its right-hand side in column E, summed over rows 3 to DesenMatrisiToplamBoyutu-1;
            ' empty cells become 0 through CDbl.
            For VektorIlkBoyut2 = 3 To DesenMatrisiToplamBoyutu - 1
                Hucre1 = CDbl(Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Range("D" & VektorIlkBoyut2).Value)
                Hucre2 = CDbl(Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Range("E" & VektorIlkBoyut2).Value)
                ModelKareToplami = ModelKareToplami + Hucre1 * Hucre2 'Σxixi
            Next VektorIlkBoyut2

            ' Removes the mean's share (Σy)²/n, using GenelSerbestlikDerecesi + 1 = n, which leaves
            ' the model sum of squares.
            CikartilacakQkare = CDbl(Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Range("E3").Value) ^ 2 / (GenelSerbestlikDerecesi + 1)
            ModelKareToplami = ModelKareToplami - CikartilacakQkare

            ' The covariate's degree of freedom joins the model degrees of freedom before the
            ' model mean square is formed.
            If BirinciKovaryet = True Then
                ModelSerbestlikDerecesi = ModelSerbestlikDerecesi + 1
            End If

            ModelKareOrtalamasi = ModelKareToplami / ModelSerbestlikDerecesi
            ' Error sum of squares is what the model leaves of the corrected total.
            HataKareToplami = DuzeltilmisGenelKareToplami - ModelKareToplami
            KovaryetKarelerToplami = 0

            If BirinciKovaryet = True Then
                ' Covariate sum of squares b²/c, with c the covariate's diagonal element of the
                ' inverse read earlier; with one degree of freedom its mean square equals it.
                KovaryetKarelerToplami = BirinciKovaryetKaysayisi_b * BirinciKovaryetKaysayisi_b / KovaryetSonSatirveStunDegeri
                KovaryetKarelerOrtalaması = KovaryetKarelerToplami / BirinciKovaryetSerbestlikDerecesi
            End If

            ' Only the first pass with a covariate copies its results into the general fields;
            ' clearing BirinciKovaryeteYonelikBirinciDongu stops later calls from overwriting
            ' them.
            If BirinciKovaryet = True And BirinciKovaryeteYonelikBirinciDongu = True Then
                GenelKovaryetKarelerToplami = KovaryetKarelerToplami
                GenelKovaryetKarelerOrtalaması = KovaryetKarelerOrtalaması
                BirinciKovaryeteYonelikBirinciDongu = False
                GenelKovaryetSerbestlikDerecesi = 1
            End If

            ' The covariate also takes one degree of freedom away from error.
            If BirinciKovaryet = True Then HataSerbestlikDerecesi = HataSerbestlikDerecesi - 1

            HataKareOrtalamasi = HataKareToplami / HataSerbestlikDerecesi
            ' Model F is the model mean square over the error mean square, and R² below is the
            ' model's share of the corrected total.
            ModelF_Degeri = ModelKareOrtalamasi / HataKareOrtalamasi

            ModelR2_Degeri = ModelKareToplami / DuzeltilmisGenelKareToplami
            ' The factor F is computed on every run from the factor mean-square field, but it is
            ' written to the table only for a one-way layout with a covariate.
            BuFaktorF_degeri = BuFaktorKarelerOrtalaması / HataKareOrtalamasi
            If BirinciKovaryet = True Then
                BirinciKovaryetF_degeri = KovaryetKarelerOrtalaması / HataKareOrtalamasi
            End If

            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Activate()
            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Cells.Select()
            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Cells.EntireColumn.AutoFit()
            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Cells(1, 1).Select()

            ' Lays out the variance table in columns G to M. Row 3 is the total, row 4 the model
            ' and row 5 the error. With a covariate, a one-way layout puts the factor in row 6 and
            ' the covariate in row 7, while a multi-way layout puts the covariate alone in row 6.
            ' Columns run label, degrees of freedom, sum of squares, mean square, F and P.
            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Range("G1") = "Varyans Analizi"
            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Range("G2") = "Varyasyon Kaynagi"
            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Range("G3") = "Genel"
            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Range("G4") = "İncelenen Çevre Faktorleri"

            If BirinciKovaryet = True And TekYonluANOVA = True Then
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Range("G6") = BuFaktorAdi
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Range("G7") = "KOVARYET"
            End If

            If BirinciKovaryet = True And CokYonluANOVA = True Then
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Range("G6") = "KOVARYET"
            End If

            If BirinciKovaryet = True Then
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Range("G5") = "Hata"
            Else
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Range("G5") = "Hata"
            End If

            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Range("H2") = "S.D."
            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Range("H3") = GenelSerbestlikDerecesi
            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Range("H4") = ModelSerbestlikDerecesi

            If BirinciKovaryet = True And TekYonluANOVA = True Then
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Range("H6") = BuFaktorSerbestlikDerecesi
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Range("H7") = BirinciKovaryetSerbestlikDerecesi
            End If

            If BirinciKovaryet = True And CokYonluANOVA = True Then
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Range("H6") = BirinciKovaryetSerbestlikDerecesi
            End If

            If BirinciKovaryet = True Then
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Range("H5") = HataSerbestlikDerecesi
            Else
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Range("H5") = HataSerbestlikDerecesi
            End If

            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Range("I2") = "K.T."
            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Range("I3") = DuzeltilmisGenelKareToplami
            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Range("I4") = ModelKareToplami

            ' The Else branches here only rewrite the error label in G5, so nothing else changes
            ' when the flags are off.
            If BirinciKovaryet = True And TekYonluANOVA = True Then 'Tekyönlü ANOVA ile hesaplanıyorsa..
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Range("I6") = FaktorKarelerToplami
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Range("I7") = KovaryetKarelerToplami
            Else
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Range("G5") = "Hata"
            End If

            ' The multi-way block runs after the one-way block, so if both flags are set its row-6
            ' values are the ones left.
            If BirinciKovaryet = True And CokYonluANOVA = True Then 'Çokyönlü ANOVA ile hesaplanıyorsa..
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Range("I6") = KovaryetKarelerToplami
            Else
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Range("G5") = "Hata"
            End If

            If BirinciKovaryet = True Then
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Range("I5") = HataKareToplami
            Else
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Range("I5") = HataKareToplami
            End If

            MyForm.SmartDoEvents()

            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Range("J2") = "K.O."
            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Range("J3") = ""
            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Range("J4") = ModelKareOrtalamasi

            If BirinciKovaryet = True And TekYonluANOVA = True Then 'Tekyönlü ANOVA ile hesaplanıyorsa..
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Range("J6").value = BuFaktorKarelerOrtalaması
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Range("J7").value = KovaryetKarelerOrtalaması
            End If

            If BirinciKovaryet = True And CokYonluANOVA = True Then 'Çokyönlü ANOVA ile hesaplanıyorsa..
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Range("J6").value = KovaryetKarelerOrtalaması
            End If

            If BirinciKovaryet = True Then
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Range("J5") = HataKareOrtalamasi
            Else
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Range("J5") = HataKareOrtalamasi
            End If
            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Activate()
            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Cells.Select()
            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Cells.EntireColumn.AutoFit()
            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Cells(1, 1).Select()

            MyForm.SmartDoEvents()

            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Range("K2") = "F Degeri"
            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Range("K4") = ModelF_Degeri

            If BirinciKovaryet = True And TekYonluANOVA = True Then 'Tekyönlü ANOVA ile hesaplanıyorsa..
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Range("K6") = BuFaktorF_degeri
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Range("K7") = BirinciKovaryetF_degeri
            End If

            If BirinciKovaryet = True And CokYonluANOVA = True Then 'Çokyönlü ANOVA ile hesaplanıyorsa..
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Range("K6") = BirinciKovaryetF_degeri
            End If

            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Range("L2") = "P"

            ' FDist gives the right-tail probability of F for the given numerator and denominator
            ' degrees of freedom; Format rounds it to 12 decimals before it is written.
            YeniP_Degeri = Globals.ThisAddIn.Application.WorksheetFunction.FDist(ModelF_Degeri, ModelSerbestlikDerecesi, HataSerbestlikDerecesi)
            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Range("L4") = Format(YeniP_Degeri, "0.000000000000")

            If BirinciKovaryet = True And TekYonluANOVA = True Then 'Tekyönlü ANOVA ile hesaplanıyorsa..
                BuFaktor_P_Degeri = Globals.ThisAddIn.Application.WorksheetFunction.FDist(BuFaktorF_degeri, BuFaktorSerbestlikDerecesi, HataSerbestlikDerecesi)
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Range("L6") = Format(BuFaktor_P_Degeri, "0.000000000000")
                BirinciKovaryet_P_Degeri = Globals.ThisAddIn.Application.WorksheetFunction.FDist(CDbl(BirinciKovaryetF_degeri), BirinciKovaryetSerbestlikDerecesi, HataSerbestlikDerecesi)
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Range("L7") = Format(BirinciKovaryet_P_Degeri, "0.000000000000")
            End If

            If BirinciKovaryet = True And CokYonluANOVA = True Then 'Çokyönlü ANOVA ile hesaplanıyorsa..
                BirinciKovaryet_P_Degeri = Globals.ThisAddIn.Application.WorksheetFunction.FDist(CDbl(BirinciKovaryetF_degeri), BirinciKovaryetSerbestlikDerecesi, HataSerbestlikDerecesi)
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Range("L6") = Format(BirinciKovaryet_P_Degeri, "0.000000000000")
            End If

            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Range("M2") = "R2"
            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Range("M4") = ModelR2_Degeri

            MyForm.SmartDoEvents()

            ' Variance components are computed only when a name is entered in TxtBoxRandomFaktor.
            ' The effective group size for unequal groups is n0 = (Σni − Σni²/Σni)/(k − 1); groups
            ' of 2, 3 and 5 give (10 − 38/10)/2 = 3.1. The factor component is (model MS − error
            ' MS)/n0, and the intraclass correlation is that component over the sum of both
            ' components. With 30, 10 and n0 = 5 it is 4 / (10 + 4) ≈ 0.29. The form's totals must
            ' be filled before this call.
            If MyForm.TxtBoxRandomFaktor.Text <> "" Then
                MyForm.EsitOlmayanAltSinifSayilarindaGenel_N = (1 / (MyForm.NumberOfGroups_k - 1)) * (MyForm.Toplam_ni - MyForm.Toplam_ni2 / MyForm.Toplam_ni)
                BuSayidaGenel_n = MyForm.EsitOlmayanAltSinifSayilarindaGenel_N
                HataVaryansi = HataKareOrtalamasi
                FaktorVaryansi = (ModelKareOrtalamasi - HataKareOrtalamasi) / BuSayidaGenel_n
                SSinificiKorelasyonOrani = FaktorVaryansi / (HataVaryansi + FaktorVaryansi)
                ' This block runs after the table, so its label in I6 and its value in J7 replace
                ' what the covariate rows placed there.
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Range("I6") = "Varyans Bileşenleri"
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Range("I6").Font.Color = System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.DarkBlue)
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Range("I10") = "Toplam Varyans"
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Range("J10") = HataVaryansi + FaktorVaryansi
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Range("I9") = "Hata Varyansı"
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Range("J9") = HataVaryansi
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Range("I8") = "Faktor kaynaklı varyans"
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Range("J8") = FaktorVaryansi
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Range("I7") = "n sayisi"
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Range("J7") = BuSayidaGenel_n
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Range("I11") = "Sınıf içi korelasyon"
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Range("J11") = SSinificiKorelasyonOrani
            End If

            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Columns(1).EntireColumn.AutoFit()
            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Activate()
            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Cells.Select()
            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Cells.EntireColumn.AutoFit()
            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Cells(1, 1).Select()

        Catch ex As Exception
            ' Any failure above ends the routine here with a sound, a message box and a status
            ' note; GenelHata then tells the caller the results are incomplete, and sheet contents
            ' written before the failure are left as they are.
            System.Media.SystemSounds.Exclamation.Play()

            MyForm.SmartDoEvents()
            MsgBox("Matris Tersi veya Çarpımı işlemleri sırasında bir hata oluştu. İşlem başarısız oldu. Hata: " & ex.Message & " Aynı Faktör ögesi tekrarı veya Faktor çakışmalarından kaçının..., Excel ekrarınından yapılan işlemleri kontrol edin.")
            MyForm.Bildirim("Tarih ve metin tipli bir veri sayiya dönüştürülemez veya iki faktor de aynı şeyi temsil edebilir.")
            MyForm.SmartDoEvents()
            GenelHata = True
            Exit Sub
        End Try

        ' Reached only when the Try block finishes.
        MyForm.OlayMesajiEkle("En küçük kareler sabitleri bulundu.")
        MyForm.OlayMesajiEkle("Genel çevre faktörlerine yönelik ANOVA tamamlandı.")
        MyForm.ListBoxOlaylar.SelectedIndex = MyForm.ListBoxOlaylar.Items.Count - 1
    End Sub

End Module
