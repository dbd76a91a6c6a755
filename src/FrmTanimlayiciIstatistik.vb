' Fills a list with the active sheet's row-1 headings when the form is shown, and the chosen list
' position becomes a 1-based column number in SutunKodu. The orange button then either computes
' Excel worksheet statistics over that column from row 2 down and adds one summary line, or, when
' the factor box is ticked, counts each distinct value through AltDuzeyBul. The export button
' joins every result line and copies it to the clipboard. SutunKodu and the MetinSatiri buffer are
' shared by these handlers, so the heading list must be filled and a heading selected before
' either analysis runs.
Imports Microsoft.Office.Interop

Public Class FrmTanimlayiciIstatistik


    ''' <summary>
    ''' Column number equals list index + 1, which holds only because headings are read from column
    ''' 1 onward with no gaps.
    ''' </summary>
    Private SutunKodu As Integer
    ''' <summary>
    ''' Shared by the statistics line and the clipboard export; each of them clears it before use.
    ''' </summary>
    Private MetinSatiri As New Text.StringBuilder
    Private FrmAnaForm As New MyForm


    Private Sub FrmTanimlayiciIstatistik_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        MaximizeBox = False
        MinimizeBox = False


    End Sub

    ''' <summary>
    ''' Computes the summary for the selected column, or hands off to AltDuzeyBul for a factor
    ''' column.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles ButtonTanimlayici.Click
        Dim SatirSayisi, SonSatir As Long
        Dim Toplam, Ortalama As Double
        Dim Maksimum, Minimum As Double
        Dim StandartSapma, StandartHata As Double
        Dim VaryasyonKatsayisi As Double

        Dim AktifSatirlar = Globals.ThisAddIn.Application.ActiveSheet.Rows
        SatirSayisi = AktifSatirlar.Count - 1

        Dim Aktifsayfa As Excel.Worksheet = Globals.ThisAddIn.Application.ActiveSheet
        ' The last row is found by going up from the bottom of column 1, whatever column is
        ' selected; if column 1 is filled to row 11, rows 2–11 are used and the count shown is 10.
        SonSatir = Aktifsayfa.Cells(AktifSatirlar.Count, 1).End(Excel.XlDirection.xlUp).Row
        SatirSayisi = SonSatir - 1  'Başlıkdan dolayı

        ' Needs a selected heading; the Shown handler selects the first one, unless row 1 is empty.
        If LstBoxKaynakCalismaSayfasi.SelectedIndex < 0 Then
            MessageBox.Show("Lütfen bir sütun seçin!")
            Exit Sub
        End If
        TextBoxVeriSutunu.Text = LstBoxKaynakCalismaSayfasi.Items(LstBoxKaynakCalismaSayfasi.SelectedIndex)
        SutunKodu = LstBoxKaynakCalismaSayfasi.SelectedIndex + 1
        lblSutunKodu.Text = "Sutun Kodu: " & SutunKodu.ToString

        Dim Veri As Excel.Range = Aktifsayfa.Range(Aktifsayfa.Cells(2, SutunKodu), Aktifsayfa.Cells(SonSatir, SutunKodu))
        ' Selecting the range highlights in Excel the cells being summarised.
        Veri.Select()



        If CheckBox1.Checked Then
            AltDuzeyBul()
            Exit Sub
        Else

            ' Any worksheet function that fails, for example StDev with fewer than two numbers,
            ' raises an exception here; a message is shown and no line is added.
            Try
                Toplam = Globals.ThisAddIn.Application.WorksheetFunction.Sum(Veri)
                Ortalama = Globals.ThisAddIn.Application.WorksheetFunction.Average(Veri)
                Minimum = Globals.ThisAddIn.Application.WorksheetFunction.Min(Veri)
                Maksimum = Globals.ThisAddIn.Application.WorksheetFunction.Max(Veri)
                StandartSapma = Globals.ThisAddIn.Application.WorksheetFunction.StDev(Veri)
                ' Uses the row count, not the count of numeric cells: with SS=4 over 16 rows,
                ' SH=4/4=1.
                StandartHata = StandartSapma / Math.Sqrt(SatirSayisi)
                ' Coefficient of variation as a percentage: SS=5 and mean 20 give 25.
                VaryasyonKatsayisi = (StandartSapma / Ortalama) * 100

            Catch ex As Exception
                MessageBox.Show("Hesapta hata var. Veriler kategorik ya da onarım gerektiyor." & ex.Message)
                Exit Sub
            End Try
            MetinSatiri.Clear()
            MetinSatiri.Append(TextBoxVeriSutunu.Text & " ")
            ' The # pattern drops a leading zero, so 0.25 is shown as ".25".
            MetinSatiri.Append("(" & SatirSayisi & ") " & "Toplam=" & Format(Toplam, "######.###"))
            MetinSatiri.Append(" Ortalama=" & Format(Ortalama, "######.###"))

            MetinSatiri.Append(" Minimum=" & Format(Minimum, "#####.###"))
            MetinSatiri.Append(" Maximum=" & Format(Maksimum, "#####.###"))
            MetinSatiri.Append(" SS=" & Format(StandartSapma, "######.###"))
            MetinSatiri.Append(" SH=" & Format(StandartHata, "#####.###"))
            MetinSatiri.Append(" VK=" & Format(VaryasyonKatsayisi, "#####.###"))
            ListBoxIstatistikler.Items.Add(MetinSatiri.ToString)
            ListBoxIstatistikler.SelectedItem = ListBoxIstatistikler.SelectedIndex
            Application.DoEvents()
        End If

    End Sub

    Private Sub ButtonCalismaSayfasiniGetir_Click(sender As Object, e As EventArgs) Handles ButtonCalismaSayfasiniGetir.Click
        If LstBoxKaynakCalismaSayfasi.SelectedIndex < 0 Then Exit Sub
        TextBoxVeriSutunu.Text = LstBoxKaynakCalismaSayfasi.Items(LstBoxKaynakCalismaSayfasi.SelectedIndex)
        SutunKodu = LstBoxKaynakCalismaSayfasi.SelectedIndex + 1
        lblSutunKodu.Text = "Sutun Kodu: " & SutunKodu.ToString

    End Sub


    Private Sub LstBoxKaynakCalismaSayfasi_SelectedIndexChanged(sender As Object, e As EventArgs) Handles LstBoxKaynakCalismaSayfasi.SelectedIndexChanged
        If LstBoxKaynakCalismaSayfasi.SelectedIndex < 0 Then Exit Sub
        TextBoxVeriSutunu.Text = LstBoxKaynakCalismaSayfasi.Items(LstBoxKaynakCalismaSayfasi.SelectedIndex).ToString
        SutunKodu = LstBoxKaynakCalismaSayfasi.SelectedIndex + 1
        lblSutunKodu.Text = "Sutun Kodu: " & SutunKodu.ToString
    End Sub

    Private Sub FrmTanimlayiciIstatistik_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        Dim Sutun As Integer = 1
        Dim KutucukIcerigi As String

        Do
            ' An empty cell comes back as Nothing, which compares equal to "" in VB, so the first
            ' blank heading ends the list and any columns after it are never offered.
            KutucukIcerigi = Globals.ThisAddIn.Application.ActiveSheet.Cells(1, Sutun).Value
            If KutucukIcerigi = "" Then Exit Do
            LstBoxKaynakCalismaSayfasi.Items.Add(KutucukIcerigi)
            LstBoxKaynakCalismaSayfasi.SelectedIndex = 0
            Sutun = Sutun + 1
            ' Hard cap on columns scanned.
            If Sutun > 6500 Then Exit Do
        Loop

        'İş Sayfasındaki her sütunun başlığını Kaynak çalışma Listebox'ına ata...
        ' Listbox'ta daha kolay deegerlendirme için

        MinimizeBox = False
        MaximizeBox = False

    End Sub

    ''' <summary>
    ''' Copies every result line, including factor-level lines, as one text block.
    ''' </summary>
    Private Sub ButtonAktar_Click(sender As Object, e As EventArgs) Handles ButtonAktar.Click
        Dim ListeSatirIndex As Integer

        MetinSatiri.Clear()
        For ListeSatirIndex = 0 To ListBoxIstatistikler.Items.Count - 1
            ' Lines are separated by a carriage return and line feed, with a trailing space on each.
            MetinSatiri.Append(ListBoxIstatistikler.Items(ListeSatirIndex) & " " & vbCrLf)

        Next
        Clipboard.SetDataObject(MetinSatiri.ToString)
        FrmAnaForm.Bildirim("Veriler panoya Aktarıldı...")
    End Sub

    Private Sub FrmTanimlayiciIstatistik_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Escape reaches the form even while a child control has focus, because KeyPreview is set
        ' on the form.
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    ''' <summary>
    ''' Counts how often each distinct non-blank value occurs in the selected column, from row 2 to
    ''' that column's own last filled row.
    ''' </summary>
    Private Sub AltDuzeyBul()

        Dim Aktifsayfa As Excel.Worksheet = Globals.ThisAddIn.Application.ActiveSheet
        Dim SonSatir As Long = Aktifsayfa.Cells(Aktifsayfa.Rows.Count, SutunKodu).End(Excel.XlDirection.xlUp).Row

        ' En az 2 satır olmalı (başlık + veri)
        If SonSatir < 2 Then
            FrmAnaForm.Bildirim("Alt düzey analizi için veri bulunamadı.")
            Exit Sub
        End If

        ' Case-insensitive in the current culture: "Holstein" and "holstein" are one level, and
        ' the key keeps the first spelling seen.
        Dim AltDuzeyDict As New Dictionary(Of String, Integer)(StringComparer.CurrentCultureIgnoreCase)

        For i As Long = 2 To SonSatir
            Dim hucreDegeri As Object = Aktifsayfa.Cells(i, SutunKodu).Value
            ' Values are trimmed, so " A" and "A" also merge; blank cells are skipped. Example: A,
            ' a, B, blank gives A:2 and B:1.
            Dim altDuzey As String = If(hucreDegeri Is Nothing, "", hucreDegeri.ToString().Trim())
            If altDuzey = "" Then Continue For

            If AltDuzeyDict.ContainsKey(altDuzey) Then
                AltDuzeyDict(altDuzey) += 1
            Else
                AltDuzeyDict.Add(altDuzey, 1)
            End If
        Next

        If AltDuzeyDict.Count = 0 Then
            FrmAnaForm.Bildirim("Boş olmayan alt düzey değeri bulunamadı.")
            Exit Sub
        End If

        ListBoxIstatistikler.Items.Add("---- Alt Düzey Dağılımı ----")

        ' Keys are copied and sorted so the level lines come out alphabetically under one header
        ' line.
        Dim AnahtarListe As New List(Of String)(AltDuzeyDict.Keys)
        AnahtarListe.Sort(StringComparer.CurrentCultureIgnoreCase)

        For Each DuzeyAdi As String In AnahtarListe
            ListBoxIstatistikler.Items.Add(TextBoxVeriSutunu.Text & " | " & DuzeyAdi & " : n=" & AltDuzeyDict(DuzeyAdi).ToString)
        Next
    End Sub

    ''' <summary>
    ''' Only relabels the button; the branch taken is decided by the box state at click time.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked Then
            ButtonTanimlayici.Text = "Alt Düzeyleri Analiz Et"
        Else
            ButtonTanimlayici.Text = "İstatistik Hesapla"
        End If

    End Sub
End Class
