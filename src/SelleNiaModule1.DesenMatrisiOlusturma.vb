' Builds the design matrix for a variance analysis on Excel sheets. DesenMatrisiOlusturma first
' checks the size of the data sheet and labels the mean term. It then collects each factor named
' on the VA sheet through FindFactorSubGroupNames, writes the collected level names across the top
' and down the left of DesenMatrisi, and calls DesenMatrisiniDoldurma and then
' DusukDesenMatrisiOlustur. The private GenelHata flag carries errors between these steps: it is
' cleared at the start, checked after each helper call, and set back to False before the function
' returns False. RangeToString joins a range's values with commas.
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.Data.OleDb
Imports Microsoft.Office.Interop.Excel

Partial Module SelleNiaModule1

    ''' <summary>
    ''' Returns True only when DesenMatrisiniDoldurma and DusukDesenMatrisiOlustur both finish
    ''' without setting GenelHata. The column-count check and a failed factor lookup jump to hata,
    ''' which leaves the result at its default of False.
    ''' </summary>
    Public Function DesenMatrisiOlusturma(ByRef MyForm As MyForm, AnovadanGel As Boolean) As Boolean
        ' Each array holds 65001 slots (0 to 65000) and is filled by FindFactorSubGroupNames.
        ' Ornekf, Ornekb, Ornekf2 and Ornekgozlem are read from 1 to trc, while Ornekv is read
        ' from 0 to trc-1.
        Dim Ornekv(65000) As String, Ornekb(65000) As String, Ornekf(65000) As String, Ornekf2(65000) As String, Ornekgozlem(65000) As String

        Dim sutbasla, satbasla, i, t As Integer
        Dim trc As Integer, Faktorsay As Integer
        Dim mySatirsay As Integer, ayr As Integer
        Dim zz As String, cel As String, ToplamSutun As Long
        Dim v As Long

        GenelHata = False
        ExcelKontrolBaslat()
        Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Activate()
        MyForm.SmartDoEvents()
        ' End(xlToRight) from A1 gives the last filled column of the header row before a gap. The
        ' limit of 26 matches the A1:Z1 range that factor names are searched in below.
        ToplamSutun = CLng(Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Range("A1").[End](Excel.XlDirection.xlToRight).column) ' 26
        If ToplamSutun > 26 Then
            MessageBox.Show("Sutun Sayısı: " & ToplamSutun & " görünmektedir. Bu 26 dan fazla olmamalıdır. Düşürüp yeniden deneyin.")
            GenelHata = True : GoTo hata
        End If
        ' Gives the last filled row of column B, found by searching upward from the sheet's last row.
        v = CLng(Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Cells(Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Rows.Count, 2).[End](Excel.XlDirection.xlUp).Row)
        If v > 65000 Then
            MessageBox.Show("Enfazla 65000 satırlık bir veri seti ile çalışabilirsiniz...")
            GenelHata = True : GoTo hata
        End If
        If MyForm.CheckBox1.Checked = False Then
            Globals.ThisAddIn.Application.ScreenUpdating = False
        Else
            Globals.ThisAddIn.Application.ScreenUpdating = True
        End If
        ' Reads A1 as text and writes it back, so the cell holds that text when it is read again
        ' as cel and passed to the helper steps.
        zz = CType(Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(1, 1).Value, String)
        Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(1, 1).Value = zz
        Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Activate()
        Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells.Select()
        Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells.EntireColumn.AutoFit()
        MyForm.SmartDoEvents()
        Faktorsay = 0
        satbasla = 3 : sutbasla = 3
        ' The mean term gets row labels in columns A and B of row 3 and column labels in rows 1
        ' and 2 of column C. Factor levels then continue across from column D and down from row 4.
        Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(satbasla, sutbasla - 2) = "mu"
        Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(satbasla, sutbasla - 1) = "mu"
        Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(satbasla - 1, sutbasla) = "mu"
        Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(satbasla - 2, sutbasla) = "mu"
        MyForm.SmartDoEvents()
        ' When called from the ANOVA step, collection and header writing are skipped. trc then
        ' keeps its default of 0, and that value is later passed as the factor count.
        If AnovadanGel = True Then GoTo diltaraf
        trc = 0
        t = 0
        ' VA!A1 holds the number of factors, and their names are listed below it starting at A2.
        Dim FaktorSayisi As Integer = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VA").Cells(1, 1).Value
        MyForm.OlayMesajiEkle("Desen matrisi için Faktor ve alt düzeyler hazırlanıyor.")
        MyForm.ListBoxOlaylar.SelectedIndex = MyForm.ListBoxOlaylar.Items.Count - 1
        Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VA").Activate()
        MyForm.SmartDoEvents()
        For t = 0 To FaktorSayisi - 1
            Dim FaktorBasligi As String = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VA").Cells(t + 2, 1).Value
            Dim BaslikSatiri As Excel.Range = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Range("A1", "Z1")
            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VA").Activate()
            MyForm.SmartDoEvents()
            ' An exact, whole-cell match is required. A name that is not found is skipped without
            ' a message.
            Dim FaktorHucresi As Excel.Range = BaslikSatiri.Find(FaktorBasligi, , Excel.XlFindLookIn.xlValues, Excel.XlLookAt.xlWhole, , Excel.XlSearchDirection.xlNext)
            If Not FaktorHucresi Is Nothing Then
                Dim FaktorSutunHarfi As String = ConvertToLetter(FaktorHucresi.Column) ' Excel sütun adı (ör. "A")
                ' trc is passed in and returned, so the level count accumulates across all factors
                ' into the same arrays.
                trc = FindFactorSubGroupNames(MyForm, FaktorSutunHarfi, trc, Ornekf, Ornekgozlem, Ornekb, Ornekf2, Ornekv)
                ' A return of -1 together with GenelHata marks failure. The flag is cleared before
                ' leaving so that the next run starts clean.
                If trc = -1 And GenelHata = True Then DesenMatrisiOlusturma = False : GenelHata = False : GoTo hata
            End If
        Next
        MyForm.SmartDoEvents()
        satbasla = 2 : sutbasla = 4
        For i = 1 To trc
            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Activate()
            MyForm.SmartDoEvents()
            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(satbasla, sutbasla).value = Ornekf(i)
            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(1, sutbasla).value = Ornekb(i)
            If BirinciKovaryet = True Then
                ' Places Ornekv below the column headers. For example, with trc = 3 it goes to row
                ' 10 when BirinciKovaryet is True and row 9 otherwise, in columns D to F.
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(satbasla + trc + 5, sutbasla).value = Ornekv(i - 1)
            Else
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(satbasla + trc + 4, sutbasla).value = Ornekv(i - 1)
            End If
            sutbasla = sutbasla + 1
        Next
        sutbasla = 2 : satbasla = 4
        For i = 1 To trc
            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(satbasla, sutbasla).value = Ornekgozlem(i)
            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(satbasla, 1).value = Ornekf2(i)
            If BirinciKovaryet = True Then
                ' Mirrors the row-2 loop: with trc = 3, Ornekv goes to column 10 or 9, in rows 4
                ' to 6.
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(satbasla, sutbasla + trc + 5).value = Ornekv(i - 1)
            Else
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(satbasla, sutbasla + trc + 4).value = Ornekv(i - 1)
            End If
            satbasla = satbasla + 1
        Next
        MyForm.SmartDoEvents()
        '//////////////////////////////////////////////////AKTARIMLAR
diltaraf:
        satbasla = 3 : sutbasla = 3
        cel = CType(Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(1, 1).value, String)
        Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Activate()
        Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells.Select()
        Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells.EntireColumn.AutoFit()
        MyForm.SmartDoEvents()
        MyForm.SmartDoEvents()
        DesenMatrisiniDoldurma(cel, MyForm)
        Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Activate()
        Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells.Select()
        Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells.EntireColumn.AutoFit()
        MyForm.SmartDoEvents()
        If GenelHata = True Then
            DesenMatrisiOlusturma = False : GenelHata = False
        Else
            Faktorsay = trc
            ' The reduced matrix starts one row below the last filled row of column A. For
            ' example, if that last row is 12, ayr is 13.
            mySatirsay = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Range("A65000").[End](Excel.XlDirection.xlUp).Row
            ayr = mySatirsay + 1
            DusukDesenMatrisiOlustur(Faktorsay, ayr, cel, MyForm)
            If GenelHata = True Then
                DesenMatrisiOlusturma = False : GenelHata = False : GoTo hata
            End If
            DesenMatrisiOlusturma = True
        End If
hata:
        ExcelKontrolBitir()
    End Function

    ''' <summary>
    ''' Clears GenelHata as a side effect. A Nothing range returns "".
    ''' </summary>
    Public Function RangeToString(ByVal myRange As Excel.Range) As String
        Dim cell As Excel.Range
        RangeToString = ""
        GenelHata = False
        If Not myRange Is Nothing Then

            ' Builds a string with a leading comma and then drops that comma. For example, cells
            ' 5, a, 7 give ",5,a,7" and then "5,a,7".
            For Each cell In myRange
                RangeToString = RangeToString & "," & cell.Value
            Next cell

            'ilk virgülü sildim
            RangeToString = Right(RangeToString, Len(RangeToString) - 1)
        End If
    End Function


End Module
