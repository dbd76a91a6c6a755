' Corrects trait values on the VeriSayfasi worksheet using the estimated coefficients on the
' KatsayilarVektoru sheet, and keeps the form's controls scaled to its size. The correction
' handler freezes the header row, then walks the coefficient rows from row 4 down. Each row either
' subtracts a level's coefficient from matching data rows or applies a covariate regression
' adjustment. It then offers to delete the intermediate sheets and closes the form.
' YerlesimiKaydet records every control's original bounds and font size, and
' KontrolleriOransalOlcekle rescales them from those records.
Imports Microsoft.Office.Interop
Partial Public Class MyForm
    Inherits Form

    Private Sub ButtonVeriyiDuzelt_Click(sender As Object, e As EventArgs) Handles ButtonVeriyiDuzelt.Click

        Dim IslenmisFaktorler As New HashSet(Of String)

        ' The form is hidden while the sheet is edited cell by cell, and shown again on the early
        ' exit and after the loop.
        Me.Hide()
        Globals.ThisAddIn.Application.ActiveWorkbook.Worksheets("VeriSayfasi").Activate
        Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Cells.Select
        Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Cells(1, 1).Select
        Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Cells(1, 1).Select
        ' Selecting row 1 and splitting at row 1, column 0 freezes only the header row.
        Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Rows("1:1").Select
        Globals.ThisAddIn.Application.Application.ActiveWindow.SplitColumn = 0
        Globals.ThisAddIn.Application.Application.ActiveWindow.SplitRow = 1
        Globals.ThisAddIn.Application.Application.ActiveWindow.FreezePanes = True
        SmartDoEvents()

        System.Windows.Forms.Application.DoEvents()
        Dim SonKullanilanSutun As Integer = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Cells(1, Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Columns.Count).End(Excel.XlDirection.xlToLeft).Column

        ' If VA!G1 still holds the "Varyans Analizi" text, coefficients are treated as not yet
        ' calculated: the user is warned, the form reappears and nothing is changed.
        If Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VA").Range("G1").Value = "Varyans Analizi" Then
            Bildirim("Katsayı Hesabı yapılmadan düzeltme gerçekleştirilemez.")
            OlayMesajiEkle("Katsayı Hesabı yapılmadan düzeltme gerçekleştirilemez.")
            Me.Show()
            System.Media.SystemSounds.Exclamation.Play()
            Exit Sub
        End If
        Dim i As Integer, j As Integer
        Dim Birinci_Sutun, Birinci_Satiri As Integer
        Dim Birinci_Sutun_Adi, Birinci_Satiri_Adi, Birinci_Satiri_Duzeyi As String
        Dim Birinci_Sutun_Ilk_Deger, Birinci_Sutun_Ikinci_Deger, Birinci_Satiri_Katsayi As Double
        Dim Birinci_Sutunun_Ilk_Kosesi, Birinci_Sutunun_Ikinci_Kosesi As Double
        Dim Birinci_Bulundugu_Sutun As Integer
        Dim Birinci_Bulundugu_Satir As Integer

        ' Last used row in column B of KatsayilarVektoru, found by jumping up from B65000;
        ' coefficient rows run from row 4 to this row.
        Birinci_Satiri = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Range("B65000").End(Excel.XlDirection.xlUp).Row

        Dim Veri_Sayfasinin_Son_Sutunu As Integer
        ' Last used row in column B of VeriSayfasi; data rows are 2 to this row, below the header.
        Veri_Sayfasinin_Son_Sutunu = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Range("B65000").End(Excel.XlDirection.xlUp).Row
        SmartDoEvents()
        ' Each coefficient row holds the factor name in A, the level label in B and the
        ' coefficient in D; A1 holds the trait's header.
        For i = 4 To Birinci_Satiri
            Birinci_Satiri_Adi = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Cells(i, 1).value
            Birinci_Satiri_Duzeyi = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Cells(i, 2).value
            Birinci_Satiri_Katsayi = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Cells(i, 4).value
            Birinci_Sutun_Adi = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Cells(1, 1).Value
            ' A "Kovaryet" row is redirected to the covariate's real header, taken from
            ' KatsayilarVektoru!B1.
            If BirinciKovaryet And Birinci_Satiri_Adi = "Kovaryet" Then
                Birinci_Satiri_Adi = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Cells(1, 2).Value
            End If

            ' The factor's and the trait's columns are found by scanning the first 100 header
            ' cells; the last match wins.
            For j = 1 To 100
                If Birinci_Satiri_Adi = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Cells(1, j).value Then
                    Birinci_Bulundugu_Sutun = j
                End If
            Next j
            For j = 1 To 100
                If Birinci_Sutun_Adi = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Cells(1, j).Value Then
                    Birinci_Bulundugu_Satir = j
                End If
            Next j
            For Birinci_Sutun = 2 To Veri_Sayfasinin_Son_Sutunu
                ' When BirinciKovaryet is set, the last coefficient row is handled as the
                ' covariate. Example: b = 0.2, covariate 30, mean in F1 = 25, giving an adjustment
                ' of -0.2 × 5 = -1, so a trait of 10 becomes 9.
                If BirinciKovaryet And i = Birinci_Satiri Then
                    Birinci_Sutunun_Ilk_Kosesi = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Cells(Birinci_Sutun, Birinci_Bulundugu_Sutun).Value
                    Birinci_Sutun_Ilk_Deger = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Cells(1, 6).Value
                    Birinci_Sutunun_Ikinci_Kosesi = -1 * (BirinciKovaryetKaysayisi_b * (Birinci_Sutunun_Ilk_Kosesi - Birinci_Sutun_Ilk_Deger))
                    Birinci_Sutun_Ikinci_Deger = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Cells(Birinci_Sutun, Birinci_Bulundugu_Satir).Value
                    Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Cells(Birinci_Sutun, Birinci_Bulundugu_Satir).Value = Birinci_Sutunun_Ikinci_Kosesi + Birinci_Sutun_Ikinci_Deger
                    SmartDoEvents()
                Else
                    Dim veriler_arasindaki_Birinci_Birlesim As String
                    ' Level labels are header text joined to the cell value. For example, header
                    ' "Mevsim" with value 2 gives "Mevsim2", so a match ties a row to this exact
                    ' factor level.
                    veriler_arasindaki_Birinci_Birlesim = CStr(Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Cells(1, Birinci_Bulundugu_Sutun).Value) & CStr(Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Cells(Birinci_Sutun, Birinci_Bulundugu_Sutun).Value)
                    If veriler_arasindaki_Birinci_Birlesim = Birinci_Satiri_Duzeyi Then
                        ' The level's coefficient is subtracted from the trait. Example: a trait
                        ' of 10 with a coefficient of 1.5 becomes 8.5.
                        Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Cells(Birinci_Sutun, Birinci_Bulundugu_Satir).Value = -1 * Birinci_Satiri_Katsayi + Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Cells(Birinci_Sutun, Birinci_Bulundugu_Satir).Value
                        SmartDoEvents()
                    End If
                End If
            Next Birinci_Sutun
            ModernBildirim(Birinci_Satiri_Duzeyi & " için işlem tamamlandı...", "warning")
            ' A factor spans several level rows, so the set ensures its in-form notice and balloon
            ' appear once, not once per level.
            If Not IslenmisFaktorler.Contains(Birinci_Satiri_Adi) Then
                AnlikFormIciBildirim(Birinci_Satiri_Adi & " faktörüne göre düzeltme yapıldı.")
                FaktorDuzeltmeBalonuGoster(Birinci_Satiri_Adi)
                IslenmisFaktorler.Add(Birinci_Satiri_Adi)
            End If

            SmartDoEvents()
        Next i
        SmartDoEvents()
        Me.Show()
        ModernBildirim("İŞLEM BİTTİ...", "warning")
        SmartDoEvents()
        OlayMesajiEkle("Veri arılaştırma tamamlandı.")
        ' Selecting the last entry scrolls the event list to the newest message.
        ListBoxOlaylar.SelectedIndex = ListBoxOlaylar.Items.Count - 1
        SmartDoEvents()


        Dim Silinsinmi As DialogResult
        Silinsinmi = MessageBox.Show("Katsayılar Vektörü ve VeriSayfasi harici işlem sayfalarını silmek ister misiniz ? ", "Çıkış", MessageBoxButtons.YesNo)
        If Silinsinmi = DialogResult.Yes Then
            Try
                ' Alerts are switched off so Excel's confirmation prompt does not stop each
                ' Delete. Any of the six named sheets that is absent makes Delete throw, and the
                ' Catch branch runs and turns alerts back on. Sheets deleted before that point stay
                ' deleted.
                Globals.ThisAddIn.Application.DisplayAlerts = False
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VA").Delete
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Delete
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DusukDesenMatrisi").Delete
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DusukDesenMatrisiTersi").Delete
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("Karalama").Delete
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisiKopyasi").Delete

                ' Only Siralama is checked first, so its absence alone does not cause an error.
                If wsExists("Siralama") Then Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("Siralama").Delete
                Globals.ThisAddIn.Application.DisplayAlerts = True
                SmartDoEvents()
            Catch ex As Exception
                System.Media.SystemSounds.Asterisk.Play()
                Globals.ThisAddIn.Application.DisplayAlerts = True
                Me.Show()
                Bildirim("Sadece Sayfa1 kalacak şekilde, eski sayfaları temizleyin ve asistanı yeniden başlatın.")
                OlayMesajiEkle("Sadece Sayfa1 kalacak şekilde, eski sayfaları temizleyin ve asistanı yeniden başlatın.")
                Exit Sub
            End Try
        End If

        ' Excel's display settings are restored before the final message and closing.
        Globals.ThisAddIn.Application.ScreenUpdating = True
        Globals.ThisAddIn.Application.DisplayStatusBar = True
        Globals.ThisAddIn.Application.DisplayAlerts = True

        MsgBox("Veri Arılaştırma Tamamlandı. Asistan ayrılıyor.")
        Me.Close()
    End Sub

    Private Sub ButtonEnformasyon_Click(sender As Object, e As EventArgs) Handles ButtonEnformasyon.Click
        Dim FrmEnformasyon As New FrmEnformasyon
        FrmEnformasyon.ShowDialog()
    End Sub

    ''' <summary>
    ''' Must run before any scaling, because KontrolleriOransalOlcekle skips containers that have no
    ''' recorded size. Clearing first discards records of controls from an earlier layout.
    ''' </summary>
    Private Sub YerlesimiKaydet()
        KontrolYerlesimleri.Clear()
        KonteynerBoyutlari.Clear()

        KonteynerBoyutlari(Me) = ClientSize
        KontrolleriKaydet(Me)

        YerlesimKaydedildi = True
    End Sub

    ''' <summary>
    ''' Recurses into every control that has children, so nested panels and group boxes get their
    ''' own size entries.
    ''' </summary>
    Private Sub KontrolleriKaydet(ebeveyn As Control)
        KonteynerBoyutlari(ebeveyn) = ebeveyn.ClientSize

        For Each kontrol As Control In ebeveyn.Controls
            KontrolYerlesimleri(kontrol) = New ControlLayoutInfo With {
                .Bounds = kontrol.Bounds,
                .FontSize = kontrol.Font.Size
            }

            If kontrol.HasChildren Then
                KontrolleriKaydet(kontrol)
            End If
        Next
    End Sub

    Private Sub KontrolleriOransalOlcekle(ebeveyn As Control)
        If Not KonteynerBoyutlari.ContainsKey(ebeveyn) Then Exit Sub

        Dim orijinalBoyut As Size = KonteynerBoyutlari(ebeveyn)
        ' A zero recorded width or height would cause division by zero, so such containers are
        ' left untouched.
        If orijinalBoyut.Width = 0 OrElse orijinalBoyut.Height = 0 Then Exit Sub

        Dim guncelBoyut As Size = ebeveyn.ClientSize
        Dim yatayOran As Double = guncelBoyut.Width / orijinalBoyut.Width
        Dim dikeyOran As Double = guncelBoyut.Height / orijinalBoyut.Height
        ' Fonts follow the smaller of the two ratios so text still fits when the form is stretched
        ' in only one direction. Example: 800×600 resized to 1000×600 gives 1.25 and 1.0, so fonts
        ' keep their size.
        Dim fontOrani As Double = Math.Min(yatayOran, dikeyOran)

        For Each kontrol As Control In ebeveyn.Controls
            If KontrolYerlesimleri.ContainsKey(kontrol) Then
                Dim orijinal As ControlLayoutInfo = KontrolYerlesimleri(kontrol)
                ' Position and size scale by their own axes. With a ratio of 1.25, X = 100 and
                ' width 200 become 125 and 250; width never drops below 24 and height never below
                ' 20.
                Dim yeniAlan As New Rectangle(
                    CInt(orijinal.Bounds.X * yatayOran),
                    CInt(orijinal.Bounds.Y * dikeyOran),
                    CInt(Math.Max(24, orijinal.Bounds.Width * yatayOran)),
                    CInt(Math.Max(20, orijinal.Bounds.Height * dikeyOran))
                )
                kontrol.Bounds = yeniAlan

                ' Font size has a floor of 7 points. A new Font is created only when the size
                ' changes by more than 0.1, which avoids rebuilding fonts on tiny resizes.
                Dim yeniFontBoyu As Single = CSng(Math.Max(7, orijinal.FontSize * fontOrani))
                If Math.Abs(kontrol.Font.Size - yeniFontBoyu) > 0.1F Then
                    kontrol.Font = New Font(kontrol.Font.FontFamily, yeniFontBoyu, kontrol.Font.Style)
                End If
            End If

            ' Children are scaled after their container's new bounds are set, so the container's
            ' current ClientSize is compared with its own recorded size.
            If kontrol.HasChildren Then
                KontrolleriOransalOlcekle(kontrol)
            End If
        Next

    End Sub
End Class
