' Builds a reduced copy of the design matrix by finding row numbers to drop from the
' "DesenMatrisi" sheet and then copying every cell whose row and column are both kept into the
' "DusukDesenMatrisi" sheet. The drop list is built from the labels in column 1, and the same list
' filters both rows and columns, so the result stays square. DiziIcindeBuVarmi does the membership
' test for each row and column. After a successful copy, the size of the reduced matrix goes on to
' DusukDesenMatrisiTersiVeKatSayilar, and if an exception occurs that call is skipped.
Imports Microsoft.Office.Interop


Partial Module SelleNiaModule1


    Public Sub DusukDesenMatrisiOlustur(DesenMatrisiSaltBoyutu As Integer,
                                  DesenMatrisiToplamBoyutu As Integer,
                                    OzellikAdi As String,
                                    MyForm As MyForm)

        ' Drop list filled from index 1 to BulunanNumara, with index 0 unused; recording more than
        ' 10000 numbers throws an index error, which the Catch below reports.
        Dim AtilacakSatirlar(10000) As Integer 'Numara buraya kaydedilecek.
        Dim BuNumaralarVar As Boolean

        Dim i As Integer
        Dim m As Integer

        Dim BaslangicNo As Integer
        Dim BitisNo As Integer
        Dim Hucre As Object

        Dim DusukDesenMatrisiDuzey1 As Integer
        Dim DusukDesenMatrisiDuzey2 As Integer
        Dim SeriNo As Integer
        Dim BulunanNumara As Integer

        ' The checkbox decides whether Excel redraws while the cells are copied one by one.
        If MyForm.CheckBox1.Checked = False Then
            Globals.ThisAddIn.Application.ScreenUpdating = False
        Else
            Globals.ThisAddIn.Application.ScreenUpdating = True
        End If


        Try
            GenelHata = False

            ' The whole target sheet is cleared so that values from an earlier, larger run don't
            ' remain beside the new result.
            Globals.ThisAddIn.Application.ActiveWorkbook.Worksheets("DusukDesenMatrisi").Activate()
            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DusukDesenMatrisi").Cells.Select()
            Globals.ThisAddIn.Application.Application.Selection.Clear()
            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DusukDesenMatrisi").Cells(1, 1).Select()

            MyForm.SmartDoEvents()

            BaslangicNo = 1
            BitisNo = DesenMatrisiToplamBoyutu
            BulunanNumara = 0

            'KOVARYET NUMARASI İLE İLGİLİ NUMARALARI BULUYORUM
            MyForm.ProgressBar1.Visible = True
            MyForm.ProgressBar1.Minimum = 0
            MyForm.ProgressBar1.Maximum = BitisNo
            MyForm.ProgressBar1.Value = 0

            Globals.ThisAddIn.Application.ActiveWorkbook.Worksheets("DesenMatrisi").Activate()
            MyForm.SmartDoEvents()

            ' Rows 1 to 3 and the last row are never recorded; for example, with BitisNo = 7 and
            ' labels "A","A","B" in rows 4 to 6, AtilacakSatirlar becomes {4, 6}.
            For SeriNo = 4 To BitisNo
                MyForm.ProgressBar1.Visible = True
                MyForm.ProgressBar1.Value = SeriNo
                If SeriNo = BitisNo Then
                    GoTo Atla
                End If

                If BirinciKovaryet And
                   Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(SeriNo, 1).Value = "Kovaryet" Then
                    GoTo Atla
                End If

                ' Row 4 is recorded even when it matches row 3; any later row with the same label
                ' as the row above is kept.
                If Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(SeriNo, 1).Value = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(SeriNo - 1, 1).Value And SeriNo <> 4 Then
                    GoTo Atla
                End If

                If BirinciKovaryet = True Then
                    If Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(SeriNo, 1).Value = "Kovaryet" Then
                        GoTo Atla
                    End If
                End If

                'Numara ilk bulunduğu seri numarasından itibaren kullanılmaya başlayacaktır.
                BulunanNumara = BulunanNumara + 1
                ' A recorded number is later removed both as a row and as a column.
                AtilacakSatirlar(BulunanNumara) = SeriNo

Atla:
            Next


            DusukDesenMatrisiDuzey1 = 0
            DusukDesenMatrisiDuzey2 = 0


            'NUMARALARI KULLANMADAN İNDİRGENMİŞ MATRİSİ OLUŞTURUYORUM
            MyForm.ProgressBar1.Visible = True
            MyForm.ProgressBar1.Minimum = 0
            MyForm.ProgressBar1.Maximum = BitisNo
            MyForm.ProgressBar1.Value = 0

            Globals.ThisAddIn.Application.ActiveWorkbook.Worksheets("DusukDesenMatrisi").Activate()
            MyForm.SmartDoEvents()

            ' Continuing the example, rows and columns 1, 2, 3, 5 and 7 survive and give a 5 x 5
            ' matrix.
            For i = BaslangicNo To BitisNo
                MyForm.ProgressBar1.Value = i
                BuNumaralarVar = DiziIcindeBuVarmi(AtilacakSatirlar, BulunanNumara, i)

                If BuNumaralarVar = True Then
                    GoTo Gec
                End If

                DusukDesenMatrisiDuzey2 = DusukDesenMatrisiDuzey2 + 1


                ' Rows are filtered with the same list as columns, so the output has BitisNo -
                ' BulunanNumara rows and columns.
                For m = BaslangicNo To BitisNo
                    Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Activate()
                    MyForm.SmartDoEvents()
                    Hucre = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(m, i)
                    BuNumaralarVar = DiziIcindeBuVarmi(AtilacakSatirlar, BulunanNumara, m)
                    If BuNumaralarVar = True Then
                        GoTo Atla2
                    End If

                    DusukDesenMatrisiDuzey1 = DusukDesenMatrisiDuzey1 + 1

                    Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DusukDesenMatrisi").Activate()
                    MyForm.SmartDoEvents()
                    ' Cells are written one at a time through Interop, so the run time grows with
                    ' the square of BitisNo.
                    Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DusukDesenMatrisi").Cells(DusukDesenMatrisiDuzey1, DusukDesenMatrisiDuzey2).Value = Hucre.Value

Atla2:

                Next
Gec:
                ' The row counter restarts for each output column; skipped columns also come here
                ' and don't advance DusukDesenMatrisiDuzey2.
                DusukDesenMatrisiDuzey1 = 0

            Next

            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DusukDesenMatrisi").Activate()
            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DusukDesenMatrisi").Cells.Select()
            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DusukDesenMatrisi").Cells.EntireColumn.AutoFit()
            MyForm.SmartDoEvents()

            MyForm.OlayMesajiEkle("Desen matrisinin çözüm için boyutları düşürüldü. (Bekleyin..)")
            MyForm.ListBoxOlaylar.SelectedIndex = MyForm.ListBoxOlaylar.Items.Count - 1

        Catch ex As Exception
            Media.SystemSounds.Exclamation.Play()
            MsgBox("İndirgenmiş Desen Matrisi oluşturulurken bir hata oldu. Giriş sayfanızdaki (sayfa1) verileri kontrol ediniz. Hata Kodu: " & ex.Message)
            GenelHata = True

            ' Jumping to Hata skips the downstream inversion, so it never runs on a partial
            ' matrix.
            GoTo Hata

        End Try

        MyForm.SmartDoEvents()
        MyForm.OlayMesajiEkle("İndirgenmiş desen matrisi ile ilgili işlemler yapılıyor. (Bekleyin..)")
        MyForm.SmartDoEvents()
        ' DusukDesenMatrisiDuzey2 is the number of kept columns, which is the size of the square
        ' reduced matrix.
        DusukDesenMatrisiTersiVeKatSayilar(BaslangicNo, DusukDesenMatrisiDuzey2, DesenMatrisiToplamBoyutu, OzellikAdi, MyForm)
        MyForm.SmartDoEvents()

        MyForm.ListBoxOlaylar.SelectedIndex = MyForm.ListBoxOlaylar.Items.Count - 1
        MyForm.SmartDoEvents()

        If GenelHata = True Then
            GenelHata = True
            Exit Sub
        End If


Hata:

    End Sub

    ''' <summary>
    ''' Linear search over Dizi(1) to Dizi(DizidekiElemanSayisi), with a late-bound equality test.
    ''' </summary>
    Public Function DiziIcindeBuVarmi(
                                  ByRef Dizi As Object,
                                 ByVal DizidekiElemanSayisi As Integer,
                                 ByVal Deger As Object) As Boolean

        Dim m As Integer
        ' A count of zero returns False without reading the array, and element 0 is never
        ' compared.
        For m = 1 To DizidekiElemanSayisi
            If Deger = Dizi(m) Then
                DiziIcindeBuVarmi = True
                Exit Function
            End If
        Next
        DiziIcindeBuVarmi = False


    End Function


End Module
