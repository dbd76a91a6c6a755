' Copies a chosen worksheet into a rebuilt working sheet named "VeriSayfasi" and loads its row-1
' headers into ListBoxVeriSayfasiSutunlari. The other handlers then move header names between
' three places: the available-columns list, the single response box TextBoxCevap and the factor
' list ListBoxKategorikEtkenler. Each name sits in only one of them, so every move adds to one
' place and removes from another. A factor can only be added after a response is chosen.
' ListBoxOlaylar collects status messages.
Imports Excel = Microsoft.Office.Interop.Excel


Partial Public Class MyForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the working sheet from the sheet named in TextBoxVeriSayfasi, checks its size and
    ''' resets all three selection lists from its headers.
    ''' </summary>
    Private Sub ButtonVeriSayfasiOnayi_Click(sender As Object, e As EventArgs) Handles ButtonVeriSayfasiOnayi.Click
        Dim VeriSayfasiAdi As String
        Dim SutunIndeksi As Long
        Dim SatirIndeksi As Long
        Dim ArrayIndex As Long

        ListBoxOlaylar.Items.Clear()

        'VeriSayfasi nesnesinin olup olmadığını kontrol et.            
        Try
            ' Delete throws when the sheet does not exist yet, so the first run falls through to
            ' the empty Catch.
            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Delete()
        Catch exX As Exception
            'Sayfa yoksa devam et.
        End Try

        ' The fixed name lets every later step find the paste target by name.
        Globals.ThisAddIn.Application.ActiveWorkbook.Sheets.Add().Name = "VeriSayfasi"

        VeriSayfasiAdi = TextBoxVeriSayfasi.Text

        If VeriSayfasiAdi = "" Then
            MsgBox("Uygun bir sayfa seçin..")
        Else
            Call FiltreyiKaldirEgerVarsa(VeriSayfasiAdi)

            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets(VeriSayfasiAdi).Activate

            ' Select needs the sheet to be active. Cells.Select then takes the whole sheet, so the
            ' copy includes every used cell.
            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets(VeriSayfasiAdi).Select
            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets(VeriSayfasiAdi).Cells.Select

            Globals.ThisAddIn.Application.Application.Selection.Copy

            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Activate
            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Select
            ' Paste goes to the active cell of the new sheet, which is A1, so the layout keeps its
            ' original addresses.
            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Paste

            'Satır yüksekliklerini normal hale getir.
            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Rows.RowHeight = 15

            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Cells(1, 1).Select
            ' Counts contiguous headers from A1. If A1:E1 are filled and F1 is empty, this gives
            ' 5. A gap in the header row stops the count at the gap.
            SutunIndeksi = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Range("A1").End(Excel.XlDirection.xlToRight).Column
            ' Last filled row is found by looking upward from the sheet's last row in column B.
            SatirIndeksi = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Cells(Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Rows.Count, 2).End(Excel.XlDirection.xlUp).Row

            ' 26 is the width of the A1:Z1 range read below, so a wider header row would index
            ' past it.
            If SutunIndeksi > 26 Then
                Bildirim("Enfazla 26 sütünlük bir veri seti ile çalışabilirsiniz...")
                OlayMesajiEkle("Enfazla 26 sütünlük bir veri seti ile çalışabilirsiniz...")
                Exit Sub
            ElseIf SatirIndeksi > 65000 Then
                Bildirim("Enfazla 65000 satırlık bir veri seti ile çalışabilirsiniz...")
                OlayMesajiEkle("Enfazla 65000 satırlık bir veri seti ile çalışabilirsiniz...")
                Exit Sub
            End If

            ListBoxVeriSayfasiSutunlari.Items.Clear()
            ListBoxKategorikEtkenler.Items.Clear()
            TextBoxCevap.Text = ""

            With CType(Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Range("A1", "Z1"), Excel.Range)
                Try
                    For ArrayIndex = 1 To SutunIndeksi
                        ' Item(k) is 1-based within A1:Z1, so k=1 is A1. An empty header yields
                        ' Nothing, ListBox.Items.Add throws on null, and the Catch reports the
                        ' sheet as empty or wrong.
                        ListBoxVeriSayfasiSutunlari.Items.Add(.Item(ArrayIndex).Value)
                    Next ArrayIndex
                Catch exB As Exception
                    MsgBox("Boş veya yanlış bir sayfa seçtiniz. Düzelterek tekrar deneyiniz.")
                    ListBoxOlaylar.Items.Clear()
                    Exit Sub
                End Try
            End With

            OlayMesajiEkle("Sayfa seçimi tamam. Analiz özellik ve faktörlerini secin.")

            ' Selecting the last log entry keeps the newest message in view.
            ListBoxOlaylar.SelectedIndex = ListBoxOlaylar.Items.Count - 1
            SmartDoEvents()
        End If
    End Sub

    ''' <summary>
    ''' Makes the selected column the response and returns any previous response to the available
    ''' list.
    ''' </summary>
    Private Sub ButtonOzellikEkle_Click(sender As Object, e As EventArgs) Handles ButtonOzellikEkle.Click
        Dim SecilenSIra As Integer
        Dim SecilenOge As String
        Dim AktifElemanSec As String

        TxtBoxRandomFaktor.Text = ""

        ' ListBox'ta seçili öğenin bulunduğu satır dizinini al
        SecilenSIra = ListBoxVeriSayfasiSutunlari.SelectedIndex

        ' Seçili satır dizini geçerli değilse (herhangi bir öğe seçilmemişse) uyarı gönder
        If SecilenSIra < 0 Then
            MsgBox("Lütfen listeden bir öğe seçin.")
            Exit Sub
        End If

        TxtBoxRandomFaktor.Text = ""
        ' Seçilen sıradaki öğeyi al

        SecilenOge = ListBoxVeriSayfasiSutunlari.Items(ListBoxVeriSayfasiSutunlari.SelectedIndex)

        Dim i As Integer, AktifEleman As String

        ' Added factors leave the column list, so this matches only when a factor shares the
        ' selected header name.
        For i = 0 To ListBoxKategorikEtkenler.Items.Count - 1
            AktifEleman = ListBoxKategorikEtkenler.Items(i)
            If SecilenOge = AktifEleman Then
                MsgBox("Faktor Cevap Özellik Olamaz.")
                Exit Sub
            End If
        Next

        ' The old response is appended to the end, which leaves the selected item's index
        ' unchanged for the next two lines.
        If TextBoxCevap.Text <> "" Then
            AktifElemanSec = TextBoxCevap.Text
            If Not ListBoxVeriSayfasiSutunlari.Items.Contains(AktifElemanSec) Then
                ListBoxVeriSayfasiSutunlari.Items.Add(AktifElemanSec)
            End If
        End If

        ' If the list is [A,B,C] with B selected and the old response is D, the list becomes
        ' [A,B,C,D]. B becomes the response and is removed, leaving [A,C,D].
        TextBoxCevap.Text = ListBoxVeriSayfasiSutunlari.Items(ListBoxVeriSayfasiSutunlari.SelectedIndex)
        ListBoxVeriSayfasiSutunlari.Items.RemoveAt(ListBoxVeriSayfasiSutunlari.SelectedIndex)

        ListBoxOlaylar.SelectedIndex = ListBoxOlaylar.Items.Count - 1

    End Sub

    ''' <summary>
    ''' Moves the selected column into the factor list. A response must be chosen first.
    ''' </summary>
    Private Sub ButtonFaktorEkle_Click(sender As Object, e As EventArgs) Handles ButtonFaktorEkle.Click
        Dim SecilenSIra As Integer
        Dim AktifEleman As String
        Dim i As Integer

        If TextBoxCevap.Text = "" Then
            Bildirim("Öncelikle analizi yapılacak özelliği belirleyin...")
            Exit Sub
        End If

        TxtBoxRandomFaktor.Text = ""
        ' ListBox'ta seçili öğenin bulunduğu satır dizinini al
        SecilenSIra = ListBoxVeriSayfasiSutunlari.SelectedIndex

        ' Seçili satır dizini geçerli değilse (herhangi bir öğe seçilmemişse) uyarı gönder
        If SecilenSIra < 0 Then
            MsgBox("Lütfen listeden bir öğe seçin.")
            Exit Sub
        End If

        ' Seçilen sıradaki öğeyi al
        AktifEleman = ListBoxVeriSayfasiSutunlari.Items(ListBoxVeriSayfasiSutunlari.SelectedIndex)

        For i = 0 To ListBoxKategorikEtkenler.Items.Count - 1
            If AktifEleman = ListBoxKategorikEtkenler.Items(i) Then
                MsgBox("Bu faktor listede var. Eklenemez.")
                ' A duplicate leaves the handler through label x1 without adding anything.
                GoTo x1
            End If
        Next

        ' Seçilen öğeyi listelere ekle


        If AktifEleman = TextBoxCevap.Text Then
            MsgBox("Cevap değişken faktor olmaz.")
        Else
            ' The item is read before RemoveAt, while SelectedIndex still points at it.
            ListBoxKategorikEtkenler.Items.Add(ListBoxVeriSayfasiSutunlari.Items(ListBoxVeriSayfasiSutunlari.SelectedIndex))
            ListBoxVeriSayfasiSutunlari.Items.RemoveAt(ListBoxVeriSayfasiSutunlari.SelectedIndex)
        End If
' Jump target for the duplicate-factor case.
x1:
    End Sub

    ''' <summary>
    ''' Returns the selected factor to the end of the column list. An empty list or no selection is
    ''' rejected first.
    ''' </summary>
    Private Sub ButtonFaktorCikar_Click(sender As Object, e As EventArgs) Handles ButtonFaktorCikar.Click
        Dim FaktorAdedi As Integer

        FaktorAdedi = ListBoxKategorikEtkenler.Items.Count

        If (FaktorAdedi <= 0) Or ListBoxKategorikEtkenler.SelectedIndex < 0 Then
            MsgBox("Faktor çıkarılamadı, seçilmedi veya yok.")
            Exit Sub
        End If

        ListBoxVeriSayfasiSutunlari.Items.Add(ListBoxKategorikEtkenler.Items(ListBoxKategorikEtkenler.SelectedIndex))
        ListBoxKategorikEtkenler.Items.RemoveAt(ListBoxKategorikEtkenler.SelectedIndex)
    End Sub

    Private Sub ButtonFaktorleriTemizle_Click(sender As Object, e As EventArgs) Handles ButtonFaktorleriTemizle.Click
        Dim Adet As Integer, ArrayIndex As Integer

        Adet = ListBoxKategorikEtkenler.Items.Count

        If (Adet <= 0) Then
            MsgBox("Temizlenecek faktor yok.")
            Exit Sub
        End If

        ' Moves every factor back in its listed order and clears the factor list only after all
        ' are copied.
        For ArrayIndex = 0 To Adet - 1
            ListBoxVeriSayfasiSutunlari.Items.Add(ListBoxKategorikEtkenler.Items(ArrayIndex))
        Next

        ListBoxKategorikEtkenler.Items.Clear()
        ' Clears the random-factor box whenever the factor set changes, as the add handlers also
        ' do.
        TxtBoxRandomFaktor.Text = ""
    End Sub

End Class
