' Builds the level list for one factor column of the VeriSayfasi sheet and writes factor and
' factor-level labels into caller-owned arrays that index the design matrix. Rows 2 to the last
' used row are scanned. The first null, empty or blank cell makes the function return -1 and sets
' the module flag GenelHata. Each distinct level is kept after all normal and non-breaking spaces
' are removed. The levels are sorted as text and written to the arrays after the caller's index
' sira, whose new value is returned so the next factor call can continue from it.
Imports System.Media

Partial Module SelleNiaModule1
    ''' <summary>
    ''' Returns the last array index filled for this factor, or -1 on failure. Example: with
    ''' sira = 3 and levels X, Y, Z under factor Irk, indexes 4 to 6 receive IrkX, IrkY and
    ''' IrkZ, and 6 is returned. FaktorIsmiDizisiSutun is passed ByVal, but it is an array
    ''' reference, so writes to its elements still reach the caller.
    ''' </summary>
    Function FindFactorSubGroupNames(MyForm As MyForm, ByVal ColumnName As String, ByVal sira As Integer, _
                                     ByRef FaktorDuzeyiSatiriDizisi() As String, _
                                     ByRef FaktorDuzeyiSutunuDizisi() As String, _
                                     ByRef FaktorIsmiDizisiSatir() As String, _
                                     ByVal FaktorIsmiDizisiSutun() As String, _
                                     ByRef FaktorDuzeyiIsareti() As String) As Integer
        ' The HashSet uses its default ordinal, case-sensitive test, so A and a count as two
        ' levels; the list keeps one cleaned copy of each level for sorting.
        Dim mySortStrings As New List(Of String)
        Dim mySeenStrings As New HashSet(Of String)
        ' The Siralama sheet is created on first use and emptied on later calls; wsExists
        ' decides which.
        If wsExists("Siralama") = False Then
            MyForm.SmartDoEvents()
            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets.Add().Name = "Siralama"
            MyForm.SmartDoEvents()
        Else
            MyForm.SmartDoEvents()
            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("Siralama").Cells.Clear()
            MyForm.SmartDoEvents()
        End If
        '----------------------------------------------------------------------
        Dim GroupNames(1000000) As String
        Dim FaktorIsmi As String
        Dim j, FaktorIsmiUzunluk, LastRowNumber As Long
        'Hatanın Önceden Varlığını Sorguluyor.
        GenelHata = False
        '-----------------------------------------------------------------------  
        FaktorIsmi = RangeToString(Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Range(ColumnName & 1))
        ' The last row is found from column A, not from ColumnName, by searching up from row
        ' 65000; rows of the factor column below that point are not read.
        LastRowNumber = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Range("A65000").End(Microsoft.Office.Interop.Excel.XlDirection.xlUp).Row

        MyForm.ProgressBar1.Visible = True
        MyForm.ProgressBar1.Minimum = 0
        MyForm.ProgressBar1.Maximum = LastRowNumber
        MyForm.ProgressBar1.Value = 0
        '----------------------------------------------------------------------
        Dim CounterOfGroup As Long = 0
        With CType(Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Range(ColumnName & 2, ColumnName & LastRowNumber), Microsoft.Office.Interop.Excel.Range)
            MyForm.ProgressBar1.Visible = True
            ' j is the worksheet row; the With range starts at row 2, so .Rows(j - 1) is that
            ' same row.
            For j = 2 To LastRowNumber
                Dim ColumnData As String
                MyForm.ProgressBar1.Value = j - 1
                MyForm.ProgressBar1.Increment(1)
                Dim NameOfGroupsJ1 As Object = .Rows(j - 1).Value
                Dim NameOfGroupsJ2 As String
                'kullanıcıdan boş hücre kontrolü
                If NameOfGroupsJ1 Is Nothing OrElse NameOfGroupsJ1 Is DBNull.Value Then
                    ' boş ise → uyarı ver, kod durdur.
                    ColumnData = "VeriSayfasi " & ColumnName & j & " hücresinde faktör düzeyi boş/null olamaz. İşlem durduruldu."
                    Try
                        ' CallByName calls the form's Bildirim method by name; if that call
                        ' fails, a message box shows the text instead, and the message is
                        ' added to the event list either way.
                        CallByName(MyForm, "Bildirim", CallType.Method, ColumnData)
                    Catch
                        Windows.Forms.MessageBox.Show(ColumnData)
                    End Try
                    MyForm.OlayMesajiEkle(ColumnData)
                    GenelHata = True
                    Return -1
                End If
                'Range dizisini kontrol et. Eğer hücre boşluk tuşuysa veya görünmeyen bir karakter (NBSP) varsa de ki bu hücrede bir hata var kontrol et ve tekrar dene.
                NameOfGroupsJ2 = NameOfGroupsJ1
                NameOfGroupsJ2 = NameOfGroupsJ2.Replace(ChrW(160), " ") 'görünmez boşluğu temsil eden karakteri bir normal boşluk karakteriyle değiştirir.
                ' Every space is removed, not only leading and trailing ones, so "Holstein 1"
                ' and "Holstein1" become one level.
                NameOfGroupsJ2 = NameOfGroupsJ2.Replace(" ", "") 'boş veriyi siler.
                If NameOfGroupsJ2 = "" Then 'Eğer NameOfGroupsJ2 değeri boşluk veya NBSP karakteri ise ve bunlar silindikten sonra "" halini aldıysa...
                    ColumnData = "VeriSayfasi " & ColumnName & j & " hücresindeki faktör düzeyi yalnızca boşluk içeriyor. İşlem durduruldu."
                    Try
                        CallByName(MyForm, "Bildirim", CallType.Method, ColumnData)
                    Catch
                        Windows.Forms.MessageBox.Show(ColumnData)
                    End Try
                    MyForm.OlayMesajiEkle(ColumnData)
                    GenelHata = True
                    Return -1
                End If
                GroupNames(0) = ""
                ' Only the first appearance of each cleaned level is counted and stored.
                If Not mySeenStrings.Contains(NameOfGroupsJ2) Then
                    'excel verilerini hashgrotuna ekle 
                    ' yeni: bizim stringimiz (boşluklardan arındırılmış)
                    CounterOfGroup += 1
                    mySeenStrings.Add(NameOfGroupsJ2)

                    '2) Orijinal değer:
                    Dim OrijinalDeger As String = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Range(ColumnName & j, ColumnName & j).Value
                    OrijinalDeger = OrijinalDeger.Replace(ChrW(160), " ")
                    OrijinalDeger = OrijinalDeger.Replace(" ", "")

                    '3) Arındırılmış string:
                    Dim F As String = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Range(ColumnName & j, ColumnName & j).Value
                    ' önce ChrW(160), sonra normal boşluk düzelt:
                    F = F.Replace(ChrW(160), " ")
                    F = F.Replace(" ", "")

                    '4) Diziye, orijinal numeric/temizlenmiş halini koyuyoruz:
                    GroupNames(CounterOfGroup) = OrijinalDeger
                    ' Sıralama listesine de arındırılmış stringi ekliyoruz:
                    mySortStrings.Add(F)

                End If
            Next j
        End With

        ' Sort uses the default string comparison, so numeric levels are ordered as text: 1,
        ' 10, 2.
        mySortStrings.Sort()
        ' ReDim without Preserve discards the values stored during the scan, so the final
        ' names come only from the sorted list, 1-based with index 0 unused.
        ReDim GroupNames(CounterOfGroup)
        For j = 1 To CounterOfGroup
            GroupNames(j) = mySortStrings(j - 1)
        Next j
        '-----------------------------------------------------------------------------------
        For FaktorIsmiUzunluk = 1 To CounterOfGroup
            Try
                ' sira advances once per level, so this factor's labels fill consecutive slots
                ' right after the caller's starting index.
                sira += 1

                FaktorIsmiDizisiSatir(sira) = FaktorIsmi
                FaktorIsmiDizisiSutun(sira) = FaktorIsmi
                FaktorDuzeyiSatiriDizisi(sira) = FaktorIsmi & GroupNames(FaktorIsmiUzunluk)
                FaktorDuzeyiSutunuDizisi(sira) = FaktorIsmi & GroupNames(FaktorIsmiUzunluk)

                ' A factor with a single level fails here after its labels are written to the
                ' first slot, and the catch returns -1.
                If CounterOfGroup = 1 Then
                    Throw New Exception("*** " & FaktorIsmi & " *** Faktorunde sadece ** BIR ** altgurp var. Bu durumda analize devam etmek uygun olmayacak.")
                End If

                ' This matches when the level part of the label is empty after trimming.
                If Trim(FaktorIsmi).ToString = Trim(FaktorDuzeyiSatiriDizisi(sira)).ToString Then
                    Throw New Exception("Asistan Verisayfasında Boş bir faktor düzeyi tespit etti. Giriş sayfanızda (sayfa1) satırlarda boşluk olup olmadığına bakınız.")
                End If
            Catch ex As Exception
                SystemSounds.Exclamation.Play()
                MsgBox("İlk Satırda Faktör isimlerinde ya da son satırın sayısının tespitinde Hata  oluştu. AltGrup belirleme başarısız oldu. Hata Mesajı: " & ex.Message)
                GenelHata = True
                Return -1
            End Try
        Next FaktorIsmiUzunluk
        ' The DesenMatrisi sheet must already exist; three of its header cells are cleared
        ' after it is activated.
        Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Activate()
        MyForm.SmartDoEvents()
        Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(2, 1).value = ""
        Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(1, 2).value = ""
        Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(2, 2).value = ""

        FindFactorSubGroupNames = sira
        MyForm.ProgressBar1.Visible = False
        MyForm.OlayMesajiEkle(sira.ToString & " sirasına kadar " & FaktorIsmi & " ve " & CounterOfGroup & " duzeyi hazirlandı.")
        MyForm.SmartDoEvents()
        ' The level count is stored on the form only when a random factor is named.
        If MyForm.TxtBoxRandomFaktor.Text <> "" Then
            MyForm.NumberOfGroups_k = CounterOfGroup
        End If
        ' Marks the slot just before this factor's block. Example: sira ends at 6 with 3
        ' levels, so slot 3 gets Giris-3. With no data rows the count is 0, so slot sira
        ' itself gets Giris-0.
        FaktorDuzeyiIsareti((sira) - CounterOfGroup) = "Giris-" & CounterOfGroup
        ' Selecting the last entry keeps the newest event message visible.
        MyForm.ListBoxOlaylar.SelectedIndex = MyForm.ListBoxOlaylar.Items.Count - 1

    End Function
End Module
