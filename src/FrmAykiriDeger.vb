' Lets the user pick a column of the active Excel sheet by its row-1 header, then flags values in
' the rows below whose Z-score goes beyond a chosen threshold. When the form is shown, headers are
' read left to right into the column list. Selecting one stores its 1-based column number in
' SutunKodu. The analysis button uses that number to find the data range, get the mean and sample
' standard deviation from Excel, recolour cells and write a report into the results list. The copy
' button sends that report to the clipboard, and the StringBuilder field is reused by both the
' analysis and the copy.
Imports System.Text
Imports ZalnoRio.MyForm
Imports Microsoft.Office.Interop

Public Class FrmAykiriDeger
    ''' <summary>
    ''' 1-based worksheet column of the selected header. It holds only because headers are listed
    ''' from column 1 with no gaps, so list index 0 maps to column 1 (A) and index 2 maps to column
    ''' 3 (C).
    ''' </summary>
    Private SutunKodu As Integer
    ''' <summary>
    ''' Scratch buffer shared by the analysis, which builds one outlier line at a time, and the
    ''' clipboard copy. Each user clears it before appending.
    ''' </summary>
    Private MetinSatiri As New StringBuilder
    ''' <summary>
    ''' MyForm instance created along with this form; it is used only to call Bildirim after
    ''' copying.
    ''' </summary>
    Dim FrmAnaForm As New MyForm

    Private Sub FrmAykiriDeger_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        MaximizeBox = False
        MinimizeBox = False
    End Sub

    Private Sub FrmAykiriDeger_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Dim i%, Deger$
        i = 1
        Do
            ' An empty cell yields Nothing, which becomes an empty string here, so the loop stops
            ' at the first blank header. Columns after a gap are never listed, which keeps list
            ' index and column number aligned.
            Deger = Globals.ThisAddIn.Application.ActiveSheet.Cells(1, i).Value
            If Deger = "" Then Exit Do
            LstBoxKaynakCalismaSayfasi.Items.Add(Deger)
            ' Selecting the first item on the first pass raises SelectedIndexChanged, which fills
            ' the text box and column code before the user does anything; later passes only
            ' reassign the same index.
            LstBoxKaynakCalismaSayfasi.SelectedIndex = 0
            i = i + 1
        Loop Until i > 6500

        MinimizeBox = False
        MaximizeBox = False
    End Sub

    Private Sub FrmAykiriDeger_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' KeyPreview is set on the form, so Escape closes it even while a child control has focus.
        If e.KeyCode = Keys.Escape Then Close()
    End Sub

    Private Sub LstBoxKaynakCalismaSayfasi_SelectedIndexChanged(sender As Object, e As EventArgs) Handles LstBoxKaynakCalismaSayfasi.SelectedIndexChanged

        ' SelectedIndex is -1 when nothing is selected, and indexing Items with it would fail.
        If LstBoxKaynakCalismaSayfasi.SelectedIndex < 0 Then
            Exit Sub
        End If

        TextBoxVeriSutunu.Text = LstBoxKaynakCalismaSayfasi.Items(LstBoxKaynakCalismaSayfasi.SelectedIndex).ToString()
        SutunKodu = LstBoxKaynakCalismaSayfasi.SelectedIndex + 1
        lblSutunKodu.Text = "Sutun Kodu: " & SutunKodu.ToString()

    End Sub

    Private Sub ButtonCalismaSayfasiniGetir_Click(sender As Object, e As EventArgs) Handles ButtonCalismaSayfasiniGetir.Click
        If LstBoxKaynakCalismaSayfasi.SelectedIndex < 0 Then
            Exit Sub
        End If
        ' Repeats the selection handler's update so the current choice can be re-applied
        ' explicitly.
        TextBoxVeriSutunu.Text = LstBoxKaynakCalismaSayfasi.Items(LstBoxKaynakCalismaSayfasi.SelectedIndex)
        SutunKodu = LstBoxKaynakCalismaSayfasi.SelectedIndex + 1
        lblSutunKodu.Text = "Sutun Kodu: " & SutunKodu.ToString()
    End Sub

    Private Sub ButtonAnaliz_Click(sender As Object, e As EventArgs) Handles ButtonAnaliz.Click
        Dim Veriler
        Dim b As Long
        Dim HucreDegeri, VeriAraligi As Excel.Range
        Dim Adet As Integer = 0

        ' Kullanıcıdan Z-Score eşiğini al
        Dim ZEsik As Double = Convert.ToDouble(NumericUpDownZEsik.Value)

        ' Eski sonuçları temizle
        ListBoxSonuclar.Items.Clear()

        ' Seçim kontrolü
        If LstBoxKaynakCalismaSayfasi.SelectedIndex < 0 Then
            ' Without a selection there is no column to analyse; the old results were already
            ' cleared above.
            MessageBox.Show("Lütfen bir sütun seçin!")
            Exit Sub
        End If

        ' Sütun bilgilerini güncelle
        TextBoxVeriSutunu.Text = LstBoxKaynakCalismaSayfasi.Items(LstBoxKaynakCalismaSayfasi.SelectedIndex)
        SutunKodu = LstBoxKaynakCalismaSayfasi.SelectedIndex + 1
        lblSutunKodu.Text = "Sutun Kodu: " & SutunKodu.ToString()

        ' Satır sayısını bul
        Veriler = Globals.ThisAddIn.Application.ActiveSheet.Rows
        ' Starts at the sheet's last row and jumps up to the last non-empty cell of the column, so
        ' b is the last data row even when blanks lie in between. A result of b <= 1 means the
        ' column holds only the header or nothing.
        b = Globals.ThisAddIn.Application.ActiveSheet.Cells(Veriler.Count, SutunKodu).End(Excel.XlDirection.xlUp).Row

        ' Veri kontrolü
        If b <= 1 Then
            MessageBox.Show("Sütunda veri bulunamadı!")
            Exit Sub
        End If

        Dim ws As Excel.Worksheet = CType(Globals.ThisAddIn.Application.ActiveSheet, Excel.Worksheet)
        ' The data range runs from row 2 to row b, which skips the header row.
        VeriAraligi = CType(ws.Range(ws.Cells(2, SutunKodu), ws.Cells(b, SutunKodu)), Excel.Range)

        Try
            ' Ortalama ve Standart Sapma Hesapla
            Dim Ortalama As Double = Globals.ThisAddIn.Application.WorksheetFunction.Average(VeriAraligi)
            Dim StandartSapma As Double = Globals.ThisAddIn.Application.WorksheetFunction.StDev(VeriAraligi)

            ' Sonuç bilgilerini göster
            ListBoxSonuclar.Items.Add("=== AYKIRI DEĞER ANALİZİ (Z-SCORE) ===")
            ListBoxSonuclar.Items.Add("Sütun: " & TextBoxVeriSutunu.Text)
            ListBoxSonuclar.Items.Add("Ortalama: " & Format(Ortalama, "######.###"))
            ListBoxSonuclar.Items.Add("Standart Sapma: " & Format(StandartSapma, "######.###"))
            ListBoxSonuclar.Items.Add("Z-Score Eşik Değeri: ±" & ZEsik.ToString())
            ListBoxSonuclar.Items.Add("-------------------------------------------")

            ' Her hücreyi kontrol et ve aykırı değerleri tespit et
            Dim Satir As Long = 0
            ' Counts the numeric cells, the only ones that are tested.
            Dim VeriSayisi As Long = 0
            ' Each cell is handled on its own. Numeric cells beyond the threshold are painted and
            ' listed, other numeric cells have any fill removed (which also clears colours from
            ' earlier runs), and blank or text cells are left untouched.
            For Each HucreDegeri In VeriAraligi
                Try
                    ' The row is captured first so the Catch below can name the row that failed.
                    Satir = HucreDegeri.Row

                    ' Değer kontrolü - boş veya sayı olmayan hücreleri atla
                    If Not IsNothing(HucreDegeri.Value) AndAlso IsNumeric(HucreDegeri.Value) Then
                        ' Example: with mean 50 and deviation 10, a value of 85 gives Z = 3.5,
                        ' which is beyond a threshold of 3, so it is painted and labelled high. A
                        ' value of 25 gives -2.5 and only has its fill cleared. If every number is
                        ' equal, the deviation is 0, each Z is 0/0 (NaN), no comparison succeeds
                        ' and nothing is flagged.
                        Dim YeniVeri As Double = HucreDegeri.Value
                        VeriSayisi = VeriSayisi + 1

                        ' Z-Score hesapla
                        Dim ZScore As Double = (YeniVeri - Ortalama) / StandartSapma

                        ' Aykırı değer kontrolü
                        If Math.Abs(ZScore) > ZEsik Then
                            ' Turuncuya boya
                            HucreDegeri.Interior.Color = RGB(255, 165, 0)

                            ' Detaylı bilgiyi listeye ekle
                            MetinSatiri.Clear()
                            MetinSatiri.Append("Satır " & HucreDegeri.Row & ": ")
                            MetinSatiri.Append("Değer=" & Format(YeniVeri, "######.###"))
                            MetinSatiri.Append(" | Z-Score=" & Format(ZScore, "####.###"))

                            If ZScore > 0 Then
                                MetinSatiri.Append(" (Çok Yüksek)")
                            Else
                                MetinSatiri.Append(" (Çok Düşük)")
                            End If

                            ListBoxSonuclar.Items.Add(MetinSatiri.ToString())
                            Adet = Adet + 1
                        Else
                            ' Aykırı değer değilse dolguyu kaldır
                            HucreDegeri.Interior.ColorIndex = Excel.XlColorIndex.xlColorIndexNone
                        End If
                    End If
                Catch ex As Exception
                    ' Hatalı hücreyi bildir ve devam et
                    MessageBox.Show("Satır " & Satir & " işlenirken hata oluştu:" & vbCrLf &
                                    "Hücre Değeri: " & If(Not IsNothing(HucreDegeri.Value), HucreDegeri.Value.ToString(), "BOŞ") & vbCrLf &
                                    "Hata: " & ex.Message, "Hata", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    ' A failing cell is reported in its own dialog, and the scan moves on to the
                    ' next cell.
                    Continue For
                End Try
            Next

            ' Özet bilgiler
            ListBoxSonuclar.Items.Add("-------------------------------------------")
            ' The total counts the numeric values only, so blanks and text do not lower the ratio:
            ' 100 numbers with 5 outliers give 5%.
            ListBoxSonuclar.Items.Add("Toplam Veri Sayısı: " & VeriSayisi)
            ListBoxSonuclar.Items.Add("Aykırı Değer Sayısı: " & Adet)
            ListBoxSonuclar.Items.Add("Aykırı Değer Oranı: %" & Format((Adet / VeriSayisi) * 100, "##.##"))

            If Adet = 0 Then
                MessageBox.Show("Aykırı değer tespit edilmedi!", "Bilgi", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show(Adet & " adet aykırı değer tespit edildi ve turuncuya boyandı!", "Tamamlandı", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            MessageBox.Show("Hesaplamada hata oluştu: " & ex.Message, "Hata", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub ButtonAktar_Click(sender As Object, e As EventArgs) Handles ButtonAktar.Click
        Dim i As Integer
        MetinSatiri.Clear()

        ' ListBox'taki tüm bilgileri birleştir
        For i = 0 To ListBoxSonuclar.Items.Count - 1
            ' Each item ends with a space and a carriage return and line feed (vbCrLf).
            MetinSatiri.Append(ListBoxSonuclar.Items.Item(i) & " " & vbCrLf)
        Next

        ' Panoya kopyala
        Clipboard.SetDataObject(MetinSatiri.ToString)
        FrmAnaForm.Bildirim("Sonuçlar panoya aktarıldı...")
        MessageBox.Show("Sonuçlar panoya kopyalandı!", "Bilgi", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub ButtonZScoreBilgi_Click(sender As Object, e As EventArgs) Handles ButtonZScoreBilgi.Click
        ' Fixed help text; it uses neither the data nor the current threshold.
        Dim bilgiMetni As New StringBuilder
        bilgiMetni.AppendLine("═══ Z-SCORE NEDİR? ═══")
        bilgiMetni.AppendLine()
        bilgiMetni.AppendLine("Z-Score (Standart Sapma Puanı), bir verinin ortalamadan ne kadar uzakta olduğunu ölçer.")
        bilgiMetni.AppendLine()
        bilgiMetni.AppendLine("📐 FORMÜL:")
        bilgiMetni.AppendLine("Z = (X - μ) / σ")
        bilgiMetni.AppendLine("X = Veri değeri")
        bilgiMetni.AppendLine("μ = Ortalama")
        bilgiMetni.AppendLine("σ = Standart Sapma")
        bilgiMetni.AppendLine()
        bilgiMetni.AppendLine("📊 YORUMLAMA:")
        bilgiMetni.AppendLine("• |Z| < 1.5  →  Normal değer")
        bilgiMetni.AppendLine("• |Z| = 2.0  →  Ortalamadan 2 standart sapma uzakta")
        bilgiMetni.AppendLine("• |Z| = 3.0  →  Ortalamadan 3 standart sapma uzakta")
        bilgiMetni.AppendLine("• |Z| > 3.0  →  Çok güçlü aykırı değer")
        bilgiMetni.AppendLine()
        bilgiMetni.AppendLine("⚠️ AYKIRI DEĞER TESPİTİ:")
        bilgiMetni.AppendLine("Genellikle |Z| > 2 veya |Z| > 3 olan değerler aykırı kabul edilir.")
        bilgiMetni.AppendLine()
        bilgiMetni.AppendLine("💡 ÖNERİ:")
        bilgiMetni.AppendLine("• Normal veriler için: Z eşiği = 2.5 - 3.0")
        bilgiMetni.AppendLine("• Hassas analizler için: Z eşiği = 2.0")
        bilgiMetni.AppendLine("• Toleranslı veriler için: Z eşiği = 3.5+")

        MessageBox.Show(bilgiMetni.ToString(), "Z-Score Bilgilendirme", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub
End Class
