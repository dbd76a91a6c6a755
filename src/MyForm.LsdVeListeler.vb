' Lets the user place worksheet column names into roles and runs the pairwise comparison of group
' means after the analysis of variance. The list handlers move names between the pool list, the
' response box, the categorical-factor list and the covariate box, and some of them reset the
' random-factor box. LSD reads levels, means and counts from given rows and columns of the
' KatsayilarVektoru sheet and copies two coefficient columns to U and V. It then writes each
' unordered pair of levels once, with its absolute mean difference, threshold and verdict. A
' checkbox switches Excel screen updating and alerts, and ModernBildirim and LblNotification show
' short-lived messages.
Imports Excel = Microsoft.Office.Interop.Excel
Imports Microsoft.TeamFoundation.Build.Workflow.Activities
Partial Public Class MyForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each pair's threshold is tCrit * Sqrt(HataKarelerOrtalaması * (1/n_i + 1/n_j)), where tCrit
    ''' is the two-tailed 5% t value with HSD degrees of freedom. Example: error mean square 4 with
    ''' n_i = n_j = 8 gives Sqrt(4 * 0.25) = 1. With HSD = 20, tCrit is about 2.086, so a difference
    ''' of 2.5 is written as FARK VAR and 1.9 as FARK YOK.
    ''' </summary>
    Public Sub LSD(HSD As Double, HataKarelerOrtalaması As Double, OrtalamalarSatirBasi As Long, OrtalamalarSatirSonu As Long, OrtalamalarSutunu As String, DuzeylerSutunu As String, NSayisiSutunu As String, FarklarSatirBasi As Long, IkililerSutunBasi As String, FarkSutunu As String, tDegeriSutunu As String, OnemSutunu As String, GercekKatsayilarSutunu As String, EKOSutunu As String)
        Dim sheet As Excel.Worksheet
        ' The sheet is looked up by name, so it must already exist; every row and column argument
        ' below refers to this sheet.
        sheet = Globals.ThisAddIn.Application.Worksheets("KatsayilarVektoru")
        sheet.Activate()
        SmartDoEvents()

        ''LEAST SIGNIFICANT DIFFERENCE (Fisher's Protected Least Significant Difference)
        Dim OrtalamalarOrt As Double = Globals.ThisAddIn.Application.WorksheetFunction.Average(sheet.Range(OrtalamalarSutunu & OrtalamalarSatirBasi & ":" & OrtalamalarSutunu & OrtalamalarSatirSonu)) ''Ortalamaların ortalaması
        Dim tCrit As Double ''t-kritik değer için

        ''Ikililer icin mesafe katsayilari degerler matrisin üst üçgenini satır satır tarayarak sutunda hazirlandi
        Dim i, j As Long
        Dim IkiliKarsilastirma As Double
        Dim Ortalamaİ, Ortalamaj As Double
        Dim NSayisiİ, NSayisij As Double
        Dim t_Degeri As Double
        Dim CiktiSatiri As Long

        Dim birincisi As String
        Dim ikincisi As String
        Dim Duzey1 As String
        Dim Duzey2 As String

        ' Alpha is fixed at 0.05 and split over both tails. HSD must be a positive
        ' degrees-of-freedom count or the worksheet function raises an error.
        tCrit = Globals.ThisAddIn.Application.WorksheetFunction.T_Inv_2T(0.05, HSD) ''Kritik T Tablo Degeri DT Degeridir ve excel modulu ile alindi
        ' Rows 2 and 3 of the pair column hold the headers. Pair rows start at
        ' OrtalamalarSatirBasi, so a start row of 3 or less writes over them.
        sheet.Range(IkililerSutunBasi & 2).Value2 = "Kritik t-değeri=" & tCrit.ToString
        sheet.Range(IkililerSutunBasi & 3).Font.Color = ColorTranslator.ToOle(Color.DarkBlue)
        sheet.Range(IkililerSutunBasi & 3).Value2 = "H0 = Ort. arası fark yoktur."

        ''Ilk Cikti Tablosunun Kopyalanması...
        sheet.Range(GercekKatsayilarSutunu & ":" & GercekKatsayilarSutunu).Select()
        ' The whole column is copied and pasted with default PasteSpecial settings, which keeps
        ' both the values and the formats in column U.
        sheet.Range(GercekKatsayilarSutunu & ":" & GercekKatsayilarSutunu).Copy()
        Dim KatsayilarVektoruNoktaKatsayilarSutunu As String = "U"
        sheet.Range(KatsayilarVektoruNoktaKatsayilarSutunu & ":" & KatsayilarVektoruNoktaKatsayilarSutunu).PasteSpecial()

        sheet.Range(EKOSutunu & ":" & EKOSutunu).Select()
        sheet.Range(EKOSutunu & ":" & EKOSutunu).Copy()
        Dim KatsayilarVektoruMerkezlenmisNoktaKatsayilarSutunu As String = "V"
        sheet.Range(KatsayilarVektoruMerkezlenmisNoktaKatsayilarSutunu & ":" & KatsayilarVektoruMerkezlenmisNoktaKatsayilarSutunu).PasteSpecial()

        ' The output row advances only when a new pair is written, so k distinct levels fill
        ' k(k-1)/2 rows from the first mean row; for example, 4 levels fill 6 rows.
        CiktiSatiri = OrtalamalarSatirBasi

        ' Holds each pair already written as "a < - > b". Both orders are checked, so B-A is
        ' skipped once A-B exists.
        Dim kntrlListe As New StringList
        kntrlListe.Clear()

        ' Both loops cover the full range, and the upper triangle comes from the pair check
        ' instead of from the loop bounds. For levels A, B and C the written order is A-B, A-C,
        ' B-C.
        For i = OrtalamalarSatirBasi To OrtalamalarSatirSonu ''Fark tablosunu matrisin alt üçgeni seklinde doldurmaya goreceksek
            For j = OrtalamalarSatirBasi To OrtalamalarSatirSonu ''i + 1 seklinde yazmali idik
                ''Tekrar Etmemesi ICIN BENZER BIR UST UCGEN KISMI KONTROL EDILMELI...
                Duzey1 = sheet.Range(DuzeylerSutunu & i).Value
                Duzey2 = sheet.Range(DuzeylerSutunu & j).Value
                ' A level is never compared with itself. Two rows that carry the same level label
                ' are also treated as one level here.
                If Duzey1 = Duzey2 Then Continue For
                birincisi = Duzey1 & " < - > " & Duzey2
                ikincisi = Duzey2 & " < - > " & Duzey1
                If Not kntrlListe.Contains(birincisi) And Not kntrlListe.Contains(ikincisi) Then
                    kntrlListe.Add(birincisi)
                    ''Ikili adlari ekleniyor...
                    sheet.Range(IkililerSutunBasi & CiktiSatiri).Value = birincisi
                    sheet.Range(IkililerSutunBasi & CiktiSatiri).Font.Color = ColorTranslator.ToOle(Color.DarkBlue)
                    sheet.Range(IkililerSutunBasi & CiktiSatiri).HorizontalAlignment = Excel.XlHAlign.xlHAlignCenter
                    sheet.Range(IkililerSutunBasi & CiktiSatiri).VerticalAlignment = Excel.XlVAlign.xlVAlignBottom
                    SmartDoEvents()
                    ' Value2 of an empty cell converts to 0. A count of 0 makes 1/n infinite, so
                    ' the threshold becomes infinite and the verdict is FARK YOK.
                    Ortalamaİ = sheet.Range(OrtalamalarSutunu & i).Value2
                    Ortalamaj = sheet.Range(OrtalamalarSutunu & j).Value2
                    NSayisiİ = sheet.Range(NSayisiSutunu & i).Value2
                    NSayisij = sheet.Range(NSayisiSutunu & j).Value2
                    ' The absolute value makes the difference independent of which level is listed
                    ' first in the pair name.
                    IkiliKarsilastirma = Ortalamaİ - Ortalamaj
                    IkiliKarsilastirma = Math.Abs(IkiliKarsilastirma)
                    Dim EstVar_Basi As Double = 1 / NSayisiİ
                    Dim EstVar_Sonu As Double = 1 / NSayisij
                    Dim EstVar_Ikili_Toplami As Double = EstVar_Basi + EstVar_Sonu
                    Dim VaryansCarpimimizinIfadesi As Double = HataKarelerOrtalaması * EstVar_Ikili_Toplami
                    ''Kökten Varyans Carpimi alinirsa Standart Hata sOrtalama bulunmus olur
                    Dim StdErrorOrt As Double = Math.Sqrt(VaryansCarpimimizinIfadesi)
                    ''Degerlendirmeye Hazir hale gelen t_Degerine Bakıyoruz
                    t_Degeri = tCrit * StdErrorOrt
                    sheet.Range(FarkSutunu & CiktiSatiri).Value2 = IkiliKarsilastirma
                    sheet.Range(tDegeriSutunu & CiktiSatiri).Value2 = t_Degeri
                    ' A difference exactly equal to the threshold still counts as significant.
                    If IkiliKarsilastirma >= t_Degeri Then
                        sheet.Range(OnemSutunu & CiktiSatiri).Font.Color = ColorTranslator.ToOle(Color.Red)
                        sheet.Range(OnemSutunu & CiktiSatiri).Value2 = "FARK VAR"
                    Else
                        sheet.Range(OnemSutunu & CiktiSatiri).Font.Color = ColorTranslator.ToOle(Color.Green)
                        sheet.Range(OnemSutunu & CiktiSatiri).Value2 = "FARK YOK"
                    End If
                    CiktiSatiri += 1
                End If
                SmartDoEvents()
            Next j
        Next i

        sheet.Activate()
        ' The sheet is reactivated and zoomed out after the writes, so the pair table is visible
        ' when the method ends.
        Globals.ThisAddIn.Application.ActiveWindow.Zoom = 75
        SmartDoEvents()
    End Sub
    Private Sub Label2_Click(sender As Object, e As EventArgs) Handles Label2.Click

    End Sub


    Private Sub ButtonOzellikGeriGonder_Click(sender As Object, e As EventArgs) Handles ButtonOzellikGeriGonder.Click
        ' Returns the response column to the end of the pool list, not to its earlier position.
        If TextBoxCevap.Text = "" Then
            MsgBox("Seçili öğe bulunmuyor. Öncelikle bir özellik belirleyin.")
            Exit Sub
        End If
        ListBoxVeriSayfasiSutunlari.Items.Add(TextBoxCevap.Text)
        TextBoxCevap.Text = ""
    End Sub

    Private Sub ButtonRndFaktorGeriGonder_Click(sender As Object, e As EventArgs) Handles ButtonRndFaktorGeriGonder.Click
        TxtBoxRandomFaktor.Text = ""
        ' Every categorical factor goes back to the pool before the factor list is emptied.
        For i As Integer = 0 To ListBoxKategorikEtkenler.Items.Count - 1
            ListBoxVeriSayfasiSutunlari.Items.Add(ListBoxKategorikEtkenler.Items(i))
        Next
        ButtonFaktorCikar.PerformClick()
        ListBoxKategorikEtkenler.Items.Clear()

        ' The pool is rebuilt from a set, because a returned factor can already be in the list.
        ' The loop casts each item to String, so the pool must hold strings only.
        Dim kntrlListe As New HashSet(Of String)
        For Each itm As String In ListBoxVeriSayfasiSutunlari.Items
            If Not kntrlListe.Contains(itm) Then
                kntrlListe.Add(itm)
            End If
        Next
        ListBoxVeriSayfasiSutunlari.Items.Clear()
        For Each item As String In kntrlListe
            ListBoxVeriSayfasiSutunlari.Items.Add(item)
        Next
    End Sub

    Private Sub MyForm_MouseMove(sender As Object, e As MouseEventArgs) Handles Me.MouseMove
        ' The early exit stops every mouse move from resetting the label. Only the first move
        ' after a message clears it and restores the black-on-white colours.
        If LblNotification.Text = "" Then Exit Sub
        LblNotification.Text = ""
        LblNotification.BackColor = Color.Black
        LblNotification.ForeColor = Color.White
    End Sub

    Private Sub BtnCariateGeriGonder_Click(sender As Object, e As EventArgs) Handles BtnCariateGeriGonder.Click
        If TextBoxCovariate.Text = "" Then
            MsgBox("Seçili öğe bulunmuyor. Öncelikle bir kovaryet belirleyin.")
            Exit Sub
        End If
        ListBoxVeriSayfasiSutunlari.Items.Add(TextBoxCovariate.Text)
        TextBoxCovariate.Text = ""
        ' Clearing the flag marks that no covariate is held. BtnCovariate_Click sets it again.
        BirinciKovaryet = False
    End Sub

    Private Sub BtnCovariate_Click(sender As Object, e As EventArgs) Handles BtnCovariate.Click
        ' Two empty boxes also count as equal. A covariate can therefore be taken only after a
        ' response is set, or while a covariate is already shown. The selected column must not be
        ' the response either.
        If TextBoxCevap.Text = TextBoxCovariate.Text OrElse TextBoxCevap.Text.Equals(ListBoxVeriSayfasiSutunlari.SelectedItem) Then
            Bildirim("Kovaryet ile Cevap özellik aynı olmamalıdır...")
            OlayMesajiEkle("Kovaryet ile Cevap özellik aynı olmamalıdır...")
            Exit Sub
        End If
        If ListBoxVeriSayfasiSutunlari.SelectedItem Is Nothing Then
            MsgBox("Lütfen bir kovaryet özellik seçiniz.")
            Exit Sub
        End If
        ' The selected name leaves the pool and is shown in the covariate box. Any covariate
        ' already in the box is replaced without being returned to the pool.
        BirinciKovaryet = True
        TextBoxCovariate.Text = ListBoxVeriSayfasiSutunlari.SelectedItem.ToString()
        ListBoxVeriSayfasiSutunlari.Items.Remove(ListBoxVeriSayfasiSutunlari.SelectedItem)
    End Sub
    Private Sub ListBoxVeriSayfasiSutunlari_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles ListBoxVeriSayfasiSutunlari.MouseDoubleClick
        If ListBoxVeriSayfasiSutunlari.SelectedIndex < 0 Then Exit Sub
        Dim yedekFaktor As String = ListBoxVeriSayfasiSutunlari.Items(ListBoxVeriSayfasiSutunlari.SelectedIndex).ToString()
        ''Double tıklamasına göre Seçilen Özgelliğimizi Cevap ya da değişken faktölerden birine ekleyebiliriz...
        If ListBoxVeriSayfasiSutunlari.SelectedIndex < 0 Or TextBoxCevap.Text = "" Then
            ''Cevap faktör filan kısmına tıklanırsa bir şey yapılmayacak...
            ''Eğer Cevap'a ait bir veri girişi yapılmamışsa kullanıcı çift tıklayarak bir Cevap sütununu seçebilir.
            If TextBoxCevap.Text = "" And ListBoxKategorikEtkenler.Items.Count = 0 Then
                TextBoxCevap.Text = yedekFaktor
                ListBoxVeriSayfasiSutunlari.Items.Remove(yedekFaktor)
            End If
            Exit Sub ''GEREKSIZ KAPISI
        End If
        ''Cevap Özelligi aynı zamanda Değişken faktör olamaz
        If yedekFaktor = TextBoxCevap.Text Then
            MsgBox("Cevap değişken faktör olamaz.")
            Exit Sub
        End If
        ' Factor names are compared as text, so the same column cannot be added twice.
        For i As Integer = 0 To ListBoxKategorikEtkenler.Items.Count - 1
            If ListBoxKategorikEtkenler.Items(i).ToString() = yedekFaktor Then
                MsgBox("Bu faktör listede zaten var. Eklenemez.")
                Exit Sub
            End If
        Next
        ListBoxKategorikEtkenler.Items.Add(yedekFaktor)
        ListBoxVeriSayfasiSutunlari.Items.RemoveAt(ListBoxVeriSayfasiSutunlari.SelectedIndex)

        ' Adding a factor empties the random-factor box, so a random factor has to be chosen again
        ' after the factor list changes.
        TxtBoxRandomFaktor.Text = ""
    End Sub
    Private Sub ListBoxKaynakCalismaSayfalari_DoubleClick(sender As Object, e As EventArgs) Handles ListBoxKaynakCalismaSayfalari.DoubleClick
        If ListBoxKaynakCalismaSayfalari.SelectedIndex < 0 Then Exit Sub
        ' The order matters: the sheet is loaded by the first button before the second confirms it
        ' as the data sheet.
        ButtonCalismaSayfasiniGetir.PerformClick() ''Manual yapmıyoruz
        ButtonVeriSayfasiOnayi.PerformClick()
    End Sub
    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        ' These are Excel application-wide settings. They stay in force after the form closes,
        ' until they are changed again.
        If CheckBox1.Checked Then ''Öntanımlı olarak işaretli olarak geliyor...
            Globals.ThisAddIn.Application.ScreenUpdating = True
            Globals.ThisAddIn.Application.DisplayAlerts = True
        Else ''Hesaplamalar anında işlem yapılmasın deniliyor.
            Globals.ThisAddIn.Application.ScreenUpdating = False
            Globals.ThisAddIn.Application.DisplayAlerts = False
        End If
    End Sub
    Private Sub ListBoxVeriSayfasiSutunlari_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListBoxVeriSayfasiSutunlari.SelectedIndexChanged

    End Sub

    Private Class ControlLayoutInfo
        Public Property Bounds As Rectangle
        Public Property FontSize As Single
    End Class

    ''' <summary>
    ''' The panel sits near the top-right of the form. "success" gives green, "warning" gives orange
    ''' and any other value gives red. Await lets the form keep responding during the 3 seconds, and
    ''' the panel is removed and disposed on the UI thread afterwards.
    ''' </summary>
    Public Async Sub ModernBildirim(mesaj As String, tip As String)
        Dim bildirimPaneli As New Panel With {
            .Size = New Size(400, 60),
            .Location = New Point(Me.Width - 420, 20),
            .BackColor = If(tip = "success", Color.FromArgb(76, 175, 80), If(tip = "warning", Color.FromArgb(255, 152, 0), Color.FromArgb(244, 67, 54)))
        }
        Dim bildirimEtiketi As New Label With {
            .Text = mesaj,
            .ForeColor = Color.White,
            .Font = New Font("Segoe UI", 10, FontStyle.Bold),
            .AutoSize = False,
            .Size = New Size(380, 40),
            .Location = New Point(10, 10),
            .TextAlign = ContentAlignment.MiddleLeft
        }
        bildirimPaneli.Controls.Add(bildirimEtiketi)
        Me.Controls.Add(bildirimPaneli)
        bildirimPaneli.BringToFront()
        Await Task.Delay(3000)
        Me.Controls.Remove(bildirimPaneli)
        bildirimPaneli.Dispose()
        bildirimEtiketi.Font.Dispose()
    End Sub
End Class
