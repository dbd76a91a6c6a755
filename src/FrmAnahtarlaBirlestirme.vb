' Lists the active workbook's sheets, reads row 1 of each chosen sheet as headers, and copies one
' source field into target rows whose key column matches. Picking a sheet refreshes its header
' lists through SelectedIndexChanged, so sheets must be chosen before keys and fields. Preview and
' merge use the same steps: resolve headers to column numbers, index source rows by key (first
' occurrence wins, case-insensitive), then walk the target rows. Preview only fills two DataTables
' for the grids. Merge writes the values into the target sheet, appending a new header column if
' the typed name is absent, and then runs the preview again.
Imports System.Drawing
Imports System.Windows.Forms
Imports Excel = Microsoft.Office.Interop.Excel

Public Class FrmAnahtarlaBirlestirme

    ''' <summary>
    ''' Holds the result table of the latest preview or merge; set by btnOnizle_Click and
    ''' btnBirlestir_Click and reset to Nothing by btnTemizle_Click.
    ''' </summary>
    Private _sonOnizleme As DataTable = Nothing

    Private Sub FrmAnahtarlaBirlestirme_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        BaslangicGorunumuHazirla()

        ' Combo’nın üstüne yukarıdan pay bırak
        cmbHedefYazmaSutunu.Margin = New Padding(3, 10, 3, 3)

        ' Label’i de biraz aşağı alıp yan yana hizala
        lblHedefYazmaSutunu.Margin = New Padding(3, 12, 3, 3)

        ' With KeyPreview the form sees KeyDown before the focused control, so Escape closes the
        ' window from any combo, list or grid.
        KeyPreview = True
    End Sub

    Private Sub FrmAnahtarlaBirlestirme_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Filling the sheet combos and setting SelectedIndex to 0 raises SelectedIndexChanged, which
    ''' already refreshes the column lists. The explicit calls below rebuild them once more, and
    ''' each refresh clears its lists first, so no entries are duplicated.
    ''' </summary>
    Private Sub BaslangicGorunumuHazirla()
        cmbKaynakSayfa.Items.Clear()
        cmbHedefSayfa.Items.Clear()
        cmbKaynakAnahtar.Items.Clear()
        cmbHedefAnahtar.Items.Clear()
        cmbHedefYazmaSutunu.Items.Clear()
        clbAlanlar.Items.Clear()

        Dim etkinKitap As Excel.Workbook = Globals.ThisAddIn.Application.ActiveWorkbook
        ' With no active workbook every list stays empty and the status labels keep their previous
        ' text.
        If etkinKitap Is Nothing Then
            MessageBox.Show("Aktif bir çalışma kitabı bulunamadı.", "Uyarı", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If

        ' Both combos get the same names in the same order, so one sheet can be both source and
        ' target.
        For Each sayfa As Excel.Worksheet In etkinKitap.Worksheets
            cmbKaynakSayfa.Items.Add(sayfa.Name)
            cmbHedefSayfa.Items.Add(sayfa.Name)
        Next

        If cmbKaynakSayfa.Items.Count > 0 Then
            cmbKaynakSayfa.SelectedIndex = 0
        End If
        If cmbHedefSayfa.Items.Count > 0 Then
            cmbHedefSayfa.SelectedIndex = 0
        End If

        YenileKaynakKolonlari()
        YenileHedefKolonlari()

        lblToplam.Text = "Toplam: 0"
        lblEslesen.Text = "Eşleşen: 0"
        lblEslmeyen.Text = "Eşleşmeyen: 0"
    End Sub

    Private Sub cmbKaynakSayfa_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbKaynakSayfa.SelectedIndexChanged
        YenileKaynakKolonlari()
    End Sub

    Private Sub cmbHedefSayfa_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbHedefSayfa.SelectedIndexChanged
        YenileHedefKolonlari()
    End Sub

    ''' <summary>
    ''' Source headers fill both the key combo and the field checklist, with nothing checked.
    ''' Because the key header also appears in the checklist, SeciliAlanlariGetir removes it again
    ''' before validation.
    ''' </summary>
    Private Sub YenileKaynakKolonlari()
        cmbKaynakAnahtar.Items.Clear()
        clbAlanlar.Items.Clear()

        Dim kaynakSayfa As Excel.Worksheet = SeciliSayfayiGetir(cmbKaynakSayfa)
        If kaynakSayfa Is Nothing Then Return

        Dim basliklar As List(Of String) = SayfaBasliklariniGetir(kaynakSayfa)
        For Each baslik As String In basliklar
            cmbKaynakAnahtar.Items.Add(baslik)
            clbAlanlar.Items.Add(baslik, False)
        Next

        If cmbKaynakAnahtar.Items.Count > 0 Then
            cmbKaynakAnahtar.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' The write-column combo is not a DropDownList, so the user can type a header that does not
    ''' exist yet. btnBirlestir_Click then creates it as a new column.
    ''' </summary>
    Private Sub YenileHedefKolonlari()
        cmbHedefAnahtar.Items.Clear()
        cmbHedefYazmaSutunu.Items.Clear()

        Dim hedefSayfa As Excel.Worksheet = SeciliSayfayiGetir(cmbHedefSayfa)
        If hedefSayfa Is Nothing Then Return

        Dim basliklar As List(Of String) = SayfaBasliklariniGetir(hedefSayfa)
        For Each baslik As String In basliklar
            cmbHedefAnahtar.Items.Add(baslik)
            cmbHedefYazmaSutunu.Items.Add(baslik)
        Next

        If cmbHedefAnahtar.Items.Count > 0 Then
            cmbHedefAnahtar.SelectedIndex = 0
        End If
        If cmbHedefYazmaSutunu.Items.Count > 0 Then
            cmbHedefYazmaSutunu.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' The sheet is looked up by name in whatever workbook is active at call time, not the one that
    ''' was active when the combos were filled.
    ''' </summary>
    Private Function SeciliSayfayiGetir(combo As ComboBox) As Excel.Worksheet
        If combo.SelectedIndex < 0 Then Return Nothing
        Dim sayfaAdi As String = combo.SelectedItem.ToString()
        Return CType(Globals.ThisAddIn.Application.ActiveWorkbook.Worksheets(sayfaAdi), Excel.Worksheet)
    End Function

    ''' <summary>
    ''' Blank header cells are skipped, so a list position does not equal a column number. For
    ''' example, headers "Küpe" in A, nothing in B and "Ağırlık" in C give two items. Repeated
    ''' header names are all listed here, while SutunHaritasiniGetir keeps only the first.
    ''' </summary>
    Private Function SayfaBasliklariniGetir(sayfa As Excel.Worksheet) As List(Of String)
        Dim basliklar As New List(Of String)
        Dim sonSutun As Integer = SonDoluSutun(sayfa)

        For sutun As Integer = 1 To sonSutun
            Dim deger As String = HucreyiMetneCevir(sayfa.Cells(1, sutun).Value)
            If deger <> "" Then
                basliklar.Add(deger)
            End If
        Next

        Return basliklar
    End Function

    ''' <summary>
    ''' Moves left from the sheet's last column in row 1 to the rightmost filled header cell. When
    ''' row 1 is entirely empty, this lands on column 1.
    ''' </summary>
    Private Function SonDoluSutun(sayfa As Excel.Worksheet) As Integer
        Return CInt(sayfa.Cells(1, sayfa.Columns.Count).End(Excel.XlDirection.xlToLeft).Column)
    End Function

    ''' <summary>
    ''' Only the key column sets the row range, so data rows below the last filled key cell are
    ''' never read. For an empty key column the result is 1, and the loops from row 2 then run zero
    ''' times.
    ''' </summary>
    Private Function SonDoluSatir(sayfa As Excel.Worksheet, sutunNo As Integer) As Integer
        Return CInt(sayfa.Cells(sayfa.Rows.Count, sutunNo).End(Excel.XlDirection.xlUp).Row)
    End Function

    ''' <summary>
    ''' An empty cell gives "". Other values go through ToString and Trim, so a numeric key 1001 in
    ''' the source and the text "1001" in the target produce the same key and match.
    ''' </summary>
    Private Function HucreyiMetneCevir(deger As Object) As String
        If deger Is Nothing Then Return ""
        Return deger.ToString().Trim()
    End Function

    Private Sub btnOnizle_Click(sender As Object, e As EventArgs) Handles btnOnizle.Click
        Dim sonuc As EslesmeSonucu = EslesmeOnizlemesiniHazirla()
        ' A Nothing result means validation already showed its own message, so the grids keep
        ' their previous content.
        If sonuc Is Nothing Then Return

        dgvKaynak.DataSource = sonuc.KaynakTablo
        dgvSonuc.DataSource = sonuc.SonucTablo
        _sonOnizleme = sonuc.SonucTablo

        ' Colouring runs after binding because the grid rows exist only once DataSource is set.
        SonucSatirlariniRenklendir()
        DurumBilgisiGuncelle(sonuc.SonucTablo)
    End Sub

    ''' <summary>
    ''' Checks run in this order: sheets, keys, exactly one field, then a write column. Header names
    ''' taken from the combos are then resolved again against the sheets as they are now, because
    ''' the sheets may have changed since the combos were filled.
    ''' </summary>
    Private Function EslesmeOnizlemesiniHazirla() As EslesmeSonucu
        Dim kaynakSayfa As Excel.Worksheet = SeciliSayfayiGetir(cmbKaynakSayfa)
        Dim hedefSayfa As Excel.Worksheet = SeciliSayfayiGetir(cmbHedefSayfa)

        If kaynakSayfa Is Nothing OrElse hedefSayfa Is Nothing Then
            MessageBox.Show("Kaynak ve hedef sayfaları seçiniz.", "Uyarı", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return Nothing
        End If

        If cmbKaynakAnahtar.SelectedIndex < 0 OrElse cmbHedefAnahtar.SelectedIndex < 0 Then
            MessageBox.Show("Kaynak ve hedef anahtar sütunlarını seçiniz.", "Uyarı", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return Nothing
        End If

        Dim kaynakAnahtarKolon As String = cmbKaynakAnahtar.SelectedItem.ToString()
        Dim hedefAnahtarKolon As String = cmbHedefAnahtar.SelectedItem.ToString()

        Dim seciliAlanlar As List(Of String) = SeciliAlanlariGetir()
        ' Exactly one field must remain once the key column is removed. Checking nothing, only the
        ' key, or two fields all stop here.
        If seciliAlanlar.Count <> 1 Then
            MessageBox.Show("Lütfen kaynaktan aktarılacak tek bir alan seçiniz.", "Uyarı", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return Nothing
        End If

        Dim kaynakAlan As String = seciliAlanlar(0)
        Dim hedefYazmaSutunu As String = HedefYazmaSutununuGetir()
        ' An empty name has already raised a warning inside HedefYazmaSutununuGetir.
        If hedefYazmaSutunu = "" Then Return Nothing

        Dim kaynakKolonHaritasi As Dictionary(Of String, Integer) = SutunHaritasiniGetir(kaynakSayfa)
        Dim hedefKolonHaritasi As Dictionary(Of String, Integer) = SutunHaritasiniGetir(hedefSayfa)

        If Not kaynakKolonHaritasi.ContainsKey(kaynakAnahtarKolon) OrElse Not hedefKolonHaritasi.ContainsKey(hedefAnahtarKolon) Then
            MessageBox.Show("Seçilen anahtar başlıklarından biri sayfada bulunamadı.", "Hata", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If

        Dim kaynakTablo As New DataTable("Kaynak")
        kaynakTablo.Columns.Add("KaynakSatir", GetType(Integer))
        kaynakTablo.Columns.Add("Anahtar", GetType(String))
        ' A field named like a fixed column, such as "Anahtar", gets the suffix " (Kaynak)".
        Dim kaynakAlanKolonu As DataColumn = kaynakTablo.Columns.Add(If(kaynakTablo.Columns.Contains(kaynakAlan), kaynakAlan & " (Kaynak)", kaynakAlan), GetType(String))

        Dim sonucTablo As New DataTable("Sonuc")
        sonucTablo.Columns.Add("HedefSatir", GetType(Integer))
        sonucTablo.Columns.Add("Anahtar", GetType(String))
        sonucTablo.Columns.Add("Durum", GetType(String))
        ' The result grid shows the text that would be written under the chosen or typed column
        ' name, even when that column does not yet exist in the sheet; a name taken by a fixed
        ' column, such as "Durum", gets the suffix " (Hedef)".
        Dim yazmaKolonu As DataColumn = sonucTablo.Columns.Add(If(sonucTablo.Columns.Contains(hedefYazmaSutunu), hedefYazmaSutunu & " (Hedef)", hedefYazmaSutunu), GetType(String))

        Dim kaynakAnahtarIndex As Integer = kaynakKolonHaritasi(kaynakAnahtarKolon)
        Dim hedefAnahtarIndex As Integer = hedefKolonHaritasi(hedefAnahtarKolon)

        Dim kaynakSonSatir As Integer = SonDoluSatir(kaynakSayfa, kaynakAnahtarIndex)
        Dim hedefSonSatir As Integer = SonDoluSatir(hedefSayfa, hedefAnahtarIndex)

        ' Keys are compared case-insensitively under the current culture, so "tr100" and "TR100"
        ' are the same animal.
        Dim kaynakVeri As New Dictionary(Of String, Dictionary(Of String, String))(StringComparer.CurrentCultureIgnoreCase)

        ' Row 1 holds the headers, so data starts at row 2.
        For kaynakSatir As Integer = 2 To kaynakSonSatir
            Dim anahtar As String = HucreyiMetneCevir(kaynakSayfa.Cells(kaynakSatir, kaynakAnahtarIndex).Value)
            If anahtar = "" Then Continue For

            Dim satir As DataRow = kaynakTablo.NewRow()
            satir("KaynakSatir") = kaynakSatir
            satir("Anahtar") = anahtar

            Dim alanDegerleri As New Dictionary(Of String, String)(StringComparer.CurrentCultureIgnoreCase)

            ' Sadece seçili kaynak alanını aktarıyoruz
            If kaynakKolonHaritasi.ContainsKey(kaynakAlan) Then
                Dim alanDegeri As String = HucreyiMetneCevir(kaynakSayfa.Cells(kaynakSatir, kaynakKolonHaritasi(kaynakAlan)).Value)
                alanDegerleri(kaynakAlan) = alanDegeri
                satir(kaynakAlanKolonu) = alanDegeri
            End If

            kaynakTablo.Rows.Add(satir)

            ' Every source row appears in the source grid, but only the first row with a given key
            ' supplies the value. For example, if rows 2 and 5 both hold "TR100", row 2's value is
            ' used.
            If Not kaynakVeri.ContainsKey(anahtar) Then
                kaynakVeri.Add(anahtar, alanDegerleri)
            End If
        Next

        Dim eslesen As Integer = 0
        Dim eslesmeyen As Integer = 0

        For hedefSatir As Integer = 2 To hedefSonSatir
            Dim anahtar As String = HucreyiMetneCevir(hedefSayfa.Cells(hedefSatir, hedefAnahtarIndex).Value)
            If anahtar = "" Then Continue For

            Dim sonucSatiri As DataRow = sonucTablo.NewRow()
            sonucSatiri("HedefSatir") = hedefSatir
            sonucSatiri("Anahtar") = anahtar

            ' A matched key with an empty source cell still writes "", because HucreyiMetneCevir
            ' maps empty cells to "".
            If kaynakVeri.ContainsKey(anahtar) Then
                sonucSatiri("Durum") = "Eşleşti"
                If kaynakVeri(anahtar).ContainsKey(kaynakAlan) Then
                    sonucSatiri(yazmaKolonu) = kaynakVeri(anahtar)(kaynakAlan)
                End If
                eslesen += 1
            Else
                sonucSatiri("Durum") = "Eşleşmedi"
                eslesmeyen += 1
            End If

            sonucTablo.Rows.Add(sonucSatiri)
        Next

        ' Both counts repeat what DurumBilgisiGuncelle recounts from the table, since both come
        ' from the same loop.
        Dim sonuc As New EslesmeSonucu()
        sonuc.KaynakTablo = kaynakTablo
        sonuc.SonucTablo = sonucTablo
        sonuc.Eslesen = eslesen
        sonuc.Eslesmeyen = eslesmeyen

        Return sonuc
    End Function

    ''' <summary>
    ''' Returns the checked headers minus the current source key, compared case-insensitively under
    ''' the current culture.
    ''' </summary>
    Private Function SeciliAlanlariGetir() As List(Of String)
        Dim filtrelenmis As New List(Of String)
        For Each item As Object In clbAlanlar.CheckedItems
            filtrelenmis.Add(item.ToString())
        Next
        Dim kaynakAnahtar As String = If(cmbKaynakAnahtar.SelectedItem Is Nothing, "", cmbKaynakAnahtar.SelectedItem.ToString())
        Return filtrelenmis.Where(Function(alan) Not String.Equals(alan, kaynakAnahtar, StringComparison.CurrentCultureIgnoreCase)).ToList()
    End Function

    ''' <summary>
    ''' Reads Text rather than SelectedItem, so a typed name is accepted. An empty result shows the
    ''' warning here and returns "", which both callers treat as a signal to stop.
    ''' </summary>
    Private Function HedefYazmaSutununuGetir() As String
        Dim hedefSutun As String = cmbHedefYazmaSutunu.Text.Trim()
        If hedefSutun = "" Then
            MessageBox.Show("Eşleşen değerin yazılacağı hedef sütunu seçiniz veya adını yazınız.", "Uyarı", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
        Return hedefSutun
    End Function

    ''' <summary>
    ''' Maps each non-blank header to its column number. Duplicates keep the leftmost column, so
    ''' "Ağırlık" in both C and F maps to C, and lookups ignore case.
    ''' </summary>
    Private Function SutunHaritasiniGetir(sayfa As Excel.Worksheet) As Dictionary(Of String, Integer)
        Dim harita As New Dictionary(Of String, Integer)(StringComparer.CurrentCultureIgnoreCase)
        Dim sonSutun As Integer = SonDoluSutun(sayfa)

        For sutun As Integer = 1 To sonSutun
            Dim baslik As String = HucreyiMetneCevir(sayfa.Cells(1, sutun).Value)
            If baslik = "" Then Continue For
            If Not harita.ContainsKey(baslik) Then
                harita.Add(baslik, sutun)
            End If
        Next

        Return harita
    End Function

    ''' <summary>
    ''' Rows whose Durum is "Eşleşti" turn Honeydew; every other row, which here means "Eşleşmedi",
    ''' turns MistyRose.
    ''' </summary>
    Private Sub SonucSatirlariniRenklendir()
        If dgvSonuc.Rows.Count = 0 Then Return

        For Each satir As DataGridViewRow In dgvSonuc.Rows
            Dim durum As String = satir.Cells("Durum").Value.ToString()
            If String.Equals(durum, "Eşleşti", StringComparison.CurrentCultureIgnoreCase) Then
                satir.DefaultCellStyle.BackColor = Color.Honeydew
            Else
                satir.DefaultCellStyle.BackColor = Color.MistyRose
            End If
        Next
    End Sub

    ''' <summary>
    ''' Counts matched rows by their Durum text in the bound table. Unmatched rows are the
    ''' remainder, so 10 rows with 7 matched give 3 unmatched.
    ''' </summary>
    Private Sub DurumBilgisiGuncelle(sonucTablo As DataTable)
        Dim toplam As Integer = sonucTablo.Rows.Count
        Dim eslesen As Integer = 0

        For Each satir As DataRow In sonucTablo.Rows
            If satir("Durum").ToString() = "Eşleşti" Then
                eslesen += 1
            End If
        Next

        Dim eslesmeyen As Integer = toplam - eslesen

        lblToplam.Text = "Toplam: " & toplam.ToString()
        lblEslesen.Text = "Eşleşen: " & eslesen.ToString()
        lblEslmeyen.Text = "Eşleşmeyen: " & eslesmeyen.ToString()
    End Sub

    ''' <summary>
    ''' Clears only the grids and the counts; the sheet, key and field selections stay as they are.
    ''' </summary>
    Private Sub btnTemizle_Click(sender As Object, e As EventArgs) Handles btnTemizle.Click
        dgvKaynak.DataSource = Nothing
        dgvSonuc.DataSource = Nothing
        _sonOnizleme = Nothing
        lblToplam.Text = "Toplam: 0"
        lblEslesen.Text = "Eşleşen: 0"
        lblEslmeyen.Text = "Eşleşmeyen: 0"
    End Sub

    ''' <summary>
    ''' Repeats the preview's validation on its own, so a merge does not need a prior preview and
    ''' always reads the sheets afresh.
    ''' </summary>
    Private Sub btnBirlestir_Click(sender As Object, e As EventArgs) Handles btnBirlestir.Click
        Dim kaynakSayfa As Excel.Worksheet = SeciliSayfayiGetir(cmbKaynakSayfa)
        Dim hedefSayfa As Excel.Worksheet = SeciliSayfayiGetir(cmbHedefSayfa)

        If kaynakSayfa Is Nothing OrElse hedefSayfa Is Nothing Then
            MessageBox.Show("Kaynak ve hedef sayfaları seçiniz.", "Uyarı", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If

        If cmbKaynakAnahtar.SelectedIndex < 0 OrElse cmbHedefAnahtar.SelectedIndex < 0 Then
            MessageBox.Show("Kaynak ve hedef anahtar sütunlarını seçiniz.", "Uyarı", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If

        Dim seciliAlanlar As List(Of String) = SeciliAlanlariGetir()
        If seciliAlanlar.Count <> 1 Then
            MessageBox.Show("Lütfen kaynaktan aktarılacak tek bir alan seçiniz.", "Uyarı", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If

        Dim kaynakAlan As String = seciliAlanlar(0)
        Dim hedefYazmaSutununda As String = HedefYazmaSutununuGetir()
        If hedefYazmaSutununda = "" Then Return

        Dim kaynakKolonHaritasi As Dictionary(Of String, Integer) = SutunHaritasiniGetir(kaynakSayfa)
        Dim hedefKolonHaritasi As Dictionary(Of String, Integer) = SutunHaritasiniGetir(hedefSayfa)

        Dim kaynakAnahtarKolon As String = cmbKaynakAnahtar.SelectedItem.ToString()
        Dim hedefAnahtarKolon As String = cmbHedefAnahtar.SelectedItem.ToString()

        If Not kaynakKolonHaritasi.ContainsKey(kaynakAnahtarKolon) OrElse Not hedefKolonHaritasi.ContainsKey(hedefAnahtarKolon) Then
            MessageBox.Show("Seçilen anahtar başlıklarından biri sayfada bulunamadı.", "Hata", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If

        ' An unknown write-column name becomes a new header just past the last filled header. With
        ' headers in A to D it is written to E1 and added to the map for the row loop below.
        If Not hedefKolonHaritasi.ContainsKey(hedefYazmaSutununda) Then
            Dim yeniKolon As Integer = SonDoluSutun(hedefSayfa) + 1
            hedefSayfa.Cells(1, yeniKolon).Value = hedefYazmaSutununda
            hedefKolonHaritasi(hedefYazmaSutununda) = yeniKolon
        End If

        Dim kaynakAnahtarIndex As Integer = kaynakKolonHaritasi(kaynakAnahtarKolon)
        Dim hedefAnahtarIndex As Integer = hedefKolonHaritasi(hedefAnahtarKolon)

        Dim kaynakSonSatir As Integer = SonDoluSatir(kaynakSayfa, kaynakAnahtarIndex)
        Dim hedefSonSatir As Integer = SonDoluSatir(hedefSayfa, hedefAnahtarIndex)

        Dim kaynakVeri As New Dictionary(Of String, Dictionary(Of String, String))(StringComparer.CurrentCultureIgnoreCase)

        For kaynakSatir As Integer = 2 To kaynakSonSatir
            Dim anahtar As String = HucreyiMetneCevir(kaynakSayfa.Cells(kaynakSatir, kaynakAnahtarIndex).Value)
            If anahtar = "" Then Continue For

            ' As in the preview, only the first source row for each key is kept.
            If Not kaynakVeri.ContainsKey(anahtar) Then
                Dim alanDegerleri As New Dictionary(Of String, String)(StringComparer.CurrentCultureIgnoreCase)
                If kaynakKolonHaritasi.ContainsKey(kaynakAlan) Then
                    alanDegerleri(kaynakAlan) = HucreyiMetneCevir(kaynakSayfa.Cells(kaynakSatir, kaynakKolonHaritasi(kaynakAlan)).Value)
                End If
                kaynakVeri.Add(anahtar, alanDegerleri)
            End If
        Next

        Dim guncellenen As Integer = 0
        Dim eslesmeyen As Integer = 0

        For hedefSatir As Integer = 2 To hedefSonSatir
            Dim anahtar As String = HucreyiMetneCevir(hedefSayfa.Cells(hedefSatir, hedefAnahtarIndex).Value)
            If anahtar = "" Then Continue For

            If kaynakVeri.ContainsKey(anahtar) Then
                ' A matched row counts as updated even when nothing is written because the source
                ' sheet lacks the field header.
                If hedefKolonHaritasi.ContainsKey(hedefYazmaSutununda) AndAlso kaynakVeri(anahtar).ContainsKey(kaynakAlan) Then
                    Dim deger As String = kaynakVeri(anahtar)(kaynakAlan)
                    Dim hedefHucre As Excel.Range = CType(hedefSayfa.Cells(hedefSatir, hedefKolonHaritasi(hedefYazmaSutununda)), Excel.Range)

                    ' Hücre biçimini genele çevir; böylece "5,3" 5.3 gibi okunur, "5.3" da kayıpsız sayı olur
                    hedefHucre.NumberFormat = "General"

                    ' Yerel ayara göre metni sayıya çevirmeyi dene
                    Dim sayi As Double
                    ' The value is first parsed with the current culture, without thousands
                    ' separators, so a "." that groups thousands there does not turn "5.3" into 53.
                    ' Only if that fails is it parsed again with commas turned into dots under the
                    ' invariant culture. Text that fails both, such as "12 kg", is written
                    ' unchanged as text.
                    If Double.TryParse(deger, Globalization.NumberStyles.Any And Not Globalization.NumberStyles.AllowThousands, Globalization.CultureInfo.CurrentCulture, sayi) Then
                        ' Assigning a Double through Value2 stores a real number, so Excel can sum
                        ' and sort the column.
                        hedefHucre.Value2 = sayi
                    ElseIf Double.TryParse(deger.Replace(",", "."), Globalization.NumberStyles.Any, Globalization.CultureInfo.InvariantCulture, sayi) Then
                        ' Nokta ayracı geldiyse yine sayıya çevir
                        hedefHucre.Value2 = sayi
                    Else
                        ' Sayı değilse metin olarak yaz
                        hedefHucre.Value2 = deger
                    End If
                End If
                guncellenen += 1
            Else
                eslesmeyen += 1
            End If
        Next

        MessageBox.Show("Birleştirme tamamlandı. Güncellenen satır: " & guncellenen.ToString() & " | Eşleşmeyen satır: " & eslesmeyen.ToString(), "Bilgi", MessageBoxButtons.OK, MessageBoxIcon.Information)

        ' After writing, the preview is rebuilt from the updated sheets. Its value column still
        ' shows the source text, not the numbers now stored in the target cells.
        Dim sonOnizleme As EslesmeSonucu = EslesmeOnizlemesiniHazirla()
        If sonOnizleme IsNot Nothing Then
            dgvKaynak.DataSource = sonOnizleme.KaynakTablo
            dgvSonuc.DataSource = sonOnizleme.SonucTablo
            _sonOnizleme = sonOnizleme.SonucTablo
            SonucSatirlariniRenklendir()
            DurumBilgisiGuncelle(sonOnizleme.SonucTablo)
        End If
    End Sub

    ''' <summary>
    ''' Carries the two preview tables and the match counts from EslesmeOnizlemesiniHazirla back to
    ''' the button handlers.
    ''' </summary>
    Private Class EslesmeSonucu
        Public Property KaynakTablo As DataTable
        Public Property SonucTablo As DataTable
        Public Property Eslesen As Integer
        Public Property Eslesmeyen As Integer
    End Class
End Class
