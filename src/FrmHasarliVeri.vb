' Lets the user pick a header from row 1 of the active Excel sheet and scan that column downward
' for the first cell whose value does not fit the chosen type. The Shown handler fills the header
' list, and picking a header sets SutunKodu and resets the row box. The start button scans from
' the row after TextBoxSatirNo down to the last filled row of column A. On a mismatch it logs the
' row, writes it back to TextBoxSatirNo, colors that row and stops. The resume button sets
' BurdanDevamEttenGel and calls the start handler, which reads that flag once and clears it.
Imports System.Media

Public Class FrmHasarliVeri
    ''' <summary>
    ''' 1-based worksheet column of the chosen header: list index 0 maps to column 1, because the
    ''' list is filled from column 1 onward.
    ''' </summary>
    Dim SutunKodu As Integer
    ''' <summary>
    ''' First row to scan; it is always set to the row box value plus one before the loop runs.
    ''' </summary>
    Dim SatirKodu As Long
    ''' <summary>
    ''' Set only by the resume button and cleared inside the start handler, so it affects a single
    ''' scan.
    ''' </summary>
    Dim BurdanDevamEttenGel As Boolean = False


    Private Sub FrmHasarliVeri_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        ' The start handler adds one to this value, so a fresh scan begins at row 2 and skips the
        ' header row.
        TextBoxSatirNo.Text = 1
        ProgressBar1.Visible = False

    End Sub

    ''' <summary>
    ''' KeyPreview is on in the designer, so Escape reaches this handler even when a child control
    ''' has focus.
    ''' </summary>
    Private Sub FrmHasarliVeri_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    Private Sub ButtonCalismaSayfasiniGetir_Click(sender As Object, e As EventArgs) Handles ButtonCalismaSayfasiniGetir.Click

        If LstBoxKanakCalismaSayfasi.SelectedIndex < 0 Then Exit Sub
        ' Unlike the selection handler, this leaves TextBoxSatirNo as it is, so the next scan
        ' still starts after the last flagged row.
        TextBoxVeriSayfasi.Text = LstBoxKanakCalismaSayfasi.Items(LstBoxKanakCalismaSayfasi.SelectedIndex)
        SutunKodu = LstBoxKanakCalismaSayfasi.SelectedIndex + 1
        lblSutunKodu.Text = "Sutun Kodu: " & SutunKodu.ToString

    End Sub

    Private Sub LstBoxKanakCalismaSayfasi_SelectedIndexChanged(sender As Object, e As EventArgs) Handles LstBoxKanakCalismaSayfasi.SelectedIndexChanged

        If LstBoxKanakCalismaSayfasi.SelectedIndex < 0 Then Exit Sub
        TextBoxVeriSayfasi.Text = LstBoxKanakCalismaSayfasi.Items(LstBoxKanakCalismaSayfasi.SelectedIndex).ToString
        SutunKodu = LstBoxKanakCalismaSayfasi.SelectedIndex + 1
        lblSutunKodu.Text = "Sutun Kodu: " & SutunKodu.ToString
        ' Picking another column restarts the scan at row 2, because the start handler scans from
        ' this value plus one.
        TextBoxSatirNo.Text = "1"
    End Sub

    Private Sub FrmHasarliVeri_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Reads headers left to right and stops at the first empty cell, so columns after a gap
        ' never appear in the list and list index plus one stays equal to the column number.
        For i As Integer = 1 To 65000
            Dim vb As String = Globals.ThisAddIn.Application.ActiveSheet.Cells(1, i).Value

            ' An empty cell yields Nothing, which VB treats as equal to an empty string, so this
            ' ends the loop.
            If vb = "" Then Exit For
            LstBoxKanakCalismaSayfasi.Items.Add(vb)
            ' The first assignment fires SelectedIndexChanged, which sets SutunKodu and the text
            ' box, and that in turn shows the combo box through TextChanged.
            LstBoxKanakCalismaSayfasi.SelectedIndex = 0
        Next
        ComboBoxVeriTipi.SelectedIndex = 0
        ' Runs after the loop, so the combo stays hidden until the header text box changes again,
        ' that is, until the user picks a different header.
        ComboBoxVeriTipi.Visible = False
    End Sub

    Private Sub ButtonSayfaOnayi_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub TextBoxVeriSayfasi_TextChanged(sender As Object, e As EventArgs) Handles TextBoxVeriSayfasi.TextChanged

        ComboBoxVeriTipi.Visible = True

    End Sub

    Private Sub ButtonIncelemeBaslat_Click(sender As Object, e As EventArgs) Handles ButtonIncelemeBaslat.Click
        'Seçilen sütün taranmaya baslayacak ve uyumsuz görülen bir veri bulundugunda
        'uyarı yapılacak.
        'Seçilen sütündeki veriler scriptteki kosullara uygunluk baglamında taranacak.

        Dim MesajKutusu As New MyForm
        ' Resets the color that a previous mismatch left on the form.
        Me.BackColor = Color.Gainsboro

        ' "YOK" means no type is chosen. Returning here comes before the resume flag is cleared,
        ' so a pending resume stays set for the next start.
        If ComboBoxVeriTipi.Text = "YOK" Then
            MesajKutusu.Bildirim("Veri tipini seçerek yeniden deneyin...")
            Exit Sub
        End If
        ' The scan starts after the row in the row box, so that box must hold a whole number.
        If Not Long.TryParse(TextBoxSatirNo.Text, Nothing) Then
            MesajKutusu.Bildirim("Satır numarasını girerek yeniden deneyin...")
            Exit Sub
        End If

        'Tarama burada baslıyor.

        If CheckBoxEkranKontrolu.Checked Then
            'Evet kontrol et
            Globals.ThisAddIn.Application.ScreenUpdating = False 'Arkaplan degisiklikleri görüntüleme
            System.Windows.Forms.Application.DoEvents()

        Else   'Hayır kontrol etme
            Globals.ThisAddIn.Application.ScreenUpdating = True 'Arkaplan degisiklikleri görüntüleme
            System.Windows.Forms.Application.DoEvents()
        End If
        Dim EnSonSatir As Long
        Dim SatirNo As Long
        Dim HucreIcerigi As Object

        Dim SeciliSutunVeriTipi As String
        Dim KontrolSonucu As Boolean
        Dim satiranlikveri As String
        Dim sh = DirectCast(Globals.ThisAddIn.Application.ActiveSheet, Microsoft.Office.Interop.Excel.Worksheet)
        ' The last row comes from column A, not from the chosen column, so rows below the last
        ' filled cell of column A are never scanned.
        EnSonSatir = Globals.ThisAddIn.Application.ActiveSheet.Cells(Globals.ThisAddIn.Application.ActiveSheet.Rows.Count, 1).End(Microsoft.Office.Interop.Excel.XlDirection.xlUp).Row
        SeciliSutunVeriTipi = ComboBoxVeriTipi.Text
        If BurdanDevamEttenGel = True Then
            SatirKodu = Convert.ToInt64(TextBoxSatirNo.Text) + 1
            BurdanDevamEttenGel = False 'Tekrar girilmesi için false duruma geri alınıyor
        Else
            ' Uses the old SatirKodu, before it is updated below: 0 on the first run, or the
            ' previous run's start row later. A resumed scan keeps the existing bar range.
            ProgressBar1.Minimum = SatirKodu
            ProgressBar1.Maximum = EnSonSatir
            ' Both paths use the same start row. If a mismatch was logged at row 57, the box holds
            ' 57 and the next scan begins at 58, past the flagged row.
            SatirKodu = Convert.ToInt64(TextBoxSatirNo.Text) + 1
        End If

        ProgressBar1.Visible = True

        ' After a full pass SatirNo ends at EnSonSatir + 1; after Exit For it holds the flagged
        ' row.
        For SatirNo = SatirKodu To EnSonSatir
            ' Only values strictly inside the range are assigned, which keeps Value within Minimum
            ' and Maximum so the progress bar accepts it.
            If SatirNo < ProgressBar1.Maximum And SatirNo > ProgressBar1.Minimum Then
                ProgressBar1.Value = SatirNo
            End If

            ' Moving Excel's active cell row by row shows the scan position whenever screen
            ' updating is on.
            sh.Cells(SatirNo, 1).Activate()
            System.Windows.Forms.Application.DoEvents() 'ekran surekli olsun diye.

            If SeciliSutunVeriTipi = "Sayısal" Then
                ' Value2 returns date cells as serial numbers, so a date passes the numeric test.
                HucreIcerigi = sh.Cells(SatirNo, SutunKodu).Value2
                KontrolSonucu = IsNumeric(HucreIcerigi)
                If KontrolSonucu = False Then
                    MesajKutusu.Bildirim("Burada Sayısal olmayan veri var.")
                    satiranlikveri = "Satir: " & SatirNo & " Sutun: " & SutunKodu & " Sayısal olmayan veri."
                    LstBoxMesajlar.Items.Add(satiranlikveri)
                    TextBoxSatirNo.Text = SatirNo
                    LstBoxMesajlar.SelectedIndex = LstBoxMesajlar.Items.Count - 1
                    sh.Cells(SatirNo, SutunKodu).Select()
                    sh.Cells(SatirNo, 1).EntireRow.Interior.Color = ColorTranslator.ToOle(Color.Aqua)
                    ' Screen updating is turned back on so the user can see the selected cell and
                    ' the colored row.
                    Globals.ThisAddIn.Application.ScreenUpdating = True 'Arkaplan degisiklikleri görüntüleme
                    System.Windows.Forms.Application.DoEvents()
                    'Ses yapılandırması başla
                    Dim assembly = System.Reflection.Assembly.GetExecutingAssembly()

                    ' Get the name for the embedded resource file by name.
                    Dim wavName As String = "ObtaRix.tada.wav"
                    ' The result is checked because the stream is Nothing when no resource with
                    ' that name is embedded; in that case no sound plays.
                    Dim s As IO.Stream = assembly.GetManifestResourceStream(wavName)
                    If Not (s Is Nothing) Then
                        Dim player = New SoundPlayer(s)
                        player.Play()
                    End If
                    'Ses yapılandırması biter
                    sh.Cells(SatirNo, 1).EntireRow.Interior.Color = ColorTranslator.ToOle(Color.Aqua)
                    ' The changed form color signals a hit; the next start sets it back to
                    ' Gainsboro.
                    Me.TransparencyKey = Color.LightBlue
                    Me.BackColor = Color.DarkGoldenrod
                    Exit For

                End If
            End If
            If SeciliSutunVeriTipi = "AlfaSayısal" Then
                HucreIcerigi = sh.Cells(SatirNo, SutunKodu).Value2
                ' Blank or whitespace-only cells are caught before the numeric test, so they get
                ' their own log text.
                If HucreIcerigi Is Nothing OrElse Trim(HucreIcerigi.ToString) = "" Then
                    'bir boşluk var
                    MesajKutusu.Bildirim("Burada ALFASAYISAL veri ararken bir boşluk bulundu...")
                    satiranlikveri = "Satir: " & SatirNo & " Sutun: " & SutunKodu & " Boşluk var."
                    LstBoxMesajlar.Items.Add(satiranlikveri)
                    TextBoxSatirNo.Text = SatirNo
                    LstBoxMesajlar.SelectedIndex = LstBoxMesajlar.Items.Count - 1
                    sh.Cells(SatirNo, SutunKodu).Select()
                    Globals.ThisAddIn.Application.ScreenUpdating = True 'Arkaplan degisiklikleri görüntüleme
                    System.Windows.Forms.Application.DoEvents() 'ekran surekli olsun diye.
                    'Ses yapılandırması başla
                    Dim assembly = System.Reflection.Assembly.GetExecutingAssembly()

                    ' Get the name for the embedded resource file by name.
                    Dim wavName As String = "ObtaRix.tada.wav"
                    Dim s As IO.Stream = assembly.GetManifestResourceStream(wavName)
                    If Not (s Is Nothing) Then
                        Dim player = New SoundPlayer(s)
                        player.Play()
                    End If
                    'Ses yapılandırması biter
                    sh.Cells(SatirNo, 1).EntireRow.Interior.Color = ColorTranslator.ToOle(Color.Aqua)
                    Me.TransparencyKey = Color.LightBlue
                    Me.BackColor = Color.DarkGoldenrod
                    Exit For
                End If
                ' IsNumeric also accepts numeric text, so "12" stored as text is flagged while
                ' "A12" passes.
                KontrolSonucu = IsNumeric(HucreIcerigi)
                If KontrolSonucu = True Then

                    MesajKutusu.Bildirim("Burada AlfaSayısal olmayan bir veri var.")
                    satiranlikveri = "Satir: " & SatirNo & " Sutun: " & SutunKodu & " Sayısal veri."
                    LstBoxMesajlar.Items.Add(satiranlikveri)
                    TextBoxSatirNo.Text = SatirNo
                    LstBoxMesajlar.SelectedIndex = LstBoxMesajlar.Items.Count - 1
                    sh.Cells(SatirNo, SutunKodu).Select()
                    Globals.ThisAddIn.Application.ScreenUpdating = True 'Arkaplan degisiklikleri görüntüleme
                    System.Windows.Forms.Application.DoEvents() 'ekran surekli olsun diye.
                    'Ses yapılandırması başla
                    Dim assembly = System.Reflection.Assembly.GetExecutingAssembly()

                    ' Get the name for the embedded resource file by name.
                    Dim wavName As String = "ObtaRix.tada.wav"
                    Dim s As IO.Stream = assembly.GetManifestResourceStream(wavName)
                    If Not (s Is Nothing) Then
                        Dim player = New SoundPlayer(s)
                        player.Play()
                    End If
                    'Ses yapılandırması biter
                    sh.Cells(SatirNo, 1).EntireRow.Interior.Color = ColorTranslator.ToOle(Color.Aqua)
                    Me.TransparencyKey = Color.LightBlue
                    Me.BackColor = Color.DarkGoldenrod
                    Exit For


                End If


            End If
            If SeciliSutunVeriTipi = "Tarih" Then
                ' Value, not Value2, is read here so that date cells arrive as dates and their
                ' text passes IsDate; a plain number such as 45000 becomes "45000" and is flagged.
                HucreIcerigi = sh.Cells(SatirNo, SutunKodu).Value
                If HucreIcerigi Is Nothing OrElse Trim(HucreIcerigi.ToString) = "" Then
                    'bir boşluk var
                    MesajKutusu.Bildirim("Burada tarih ararken bir boşluk bulundu...")
                    satiranlikveri = "Satir: " & SatirNo & " Sutun: " & SutunKodu & " Boşluk ."
                    LstBoxMesajlar.Items.Add(satiranlikveri)
                    TextBoxSatirNo.Text = SatirNo
                    LstBoxMesajlar.SelectedIndex = LstBoxMesajlar.Items.Count - 1
                    sh.Cells(SatirNo, SutunKodu).Select()
                    Globals.ThisAddIn.Application.ScreenUpdating = True 'Arkaplan degisiklikleri görüntüleme
                    System.Windows.Forms.Application.DoEvents() 'ekran surekli olsun diye.

                    sh.Cells(SatirNo, 1).EntireRow.Interior.Color = ColorTranslator.ToOle(Color.Aqua)
                    Me.TransparencyKey = Color.LightBlue
                    Me.BackColor = Color.DarkGoldenrod
                    Exit For
                Else
                    Dim VeriTipi As String
                    VeriTipi = HucreIcerigi.ToString()
                    ' IsDate parses according to the current culture, so the same text can pass or
                    ' fail on different systems.
                    KontrolSonucu = IsDate(VeriTipi)
                    If KontrolSonucu = False Then
                        'Burada tarih formatında olmayan bir veri bulundu.
                        MesajKutusu.Bildirim("Burada Tarih olmayan bir veri var.")
                        satiranlikveri = "Satir: " & SatirNo & " Sutun: " & SutunKodu & " Tarih değil."
                        LstBoxMesajlar.Items.Add(satiranlikveri)
                        TextBoxSatirNo.Text = SatirNo
                        LstBoxMesajlar.SelectedIndex = LstBoxMesajlar.Items.Count - 1
                        sh.Cells(SatirNo, SutunKodu).Select()
                        Globals.ThisAddIn.Application.ScreenUpdating = True 'Arkaplan degisiklikleri görüntüleme
                        System.Windows.Forms.Application.DoEvents() 'ekran surekli olsun diye.

                        sh.Cells(SatirNo, 1).EntireRow.Interior.Color = ColorTranslator.ToOle(Color.Aqua)
                        Me.TransparencyKey = Color.LightBlue
                        Me.BackColor = Color.DarkGoldenrod
                        Exit For
                    End If
                End If

            End If
        Next
        ProgressBar1.Visible = False
        ' A scan that found nothing turns screen updating back on here, as a hit does above.
        Globals.ThisAddIn.Application.ScreenUpdating = True
        ' This also holds when the loop never runs because the start row is past EnSonSatir, and
        ' when a mismatch is found on the last row itself.
        If SatirNo >= EnSonSatir Then
            MesajKutusu.Bildirim("Tarama tamamlandı...")
        End If
    End Sub

    Private Sub ButtonHatalıVeridenDevam_Click(sender As Object, e As EventArgs) Handles ButtonHatalıVeridenDevam.Click
        ' The start handler sees this flag, keeps the current progress bar range and clears the
        ' flag.
        BurdanDevamEttenGel = True
        Call ButtonIncelemeBaslat_Click(Me, e)
    End Sub

    Private Sub ComboBoxVeriTipi_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxVeriTipi.SelectedIndexChanged

    End Sub

    Private Sub LabelSatirNo_Click(sender As Object, e As EventArgs) Handles LabelSatirNo.Click

    End Sub
End Class
