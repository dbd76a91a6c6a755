' Dark-theme styling, an event log, in-form and tray notifications, proportional layout scaling
' and an online version check for the main form. Log text flows through OlayMetniDonustur into
' ListBoxOlaylar via OlayMesajiEkle, which AnlikFormIciBildirim also uses after updating
' LblNotification. Both pump the message loop so messages show during long work. ApplyModernTheme
' and the scaling helpers touch only controls present at call time, so they must run after the
' controls exist.
Partial Public Class MyForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Restores the normal dark background when an editable box loses focus; read-only boxes keep
    ''' the lighter shade that ApplyModernTheme gives them.
    ''' </summary>
    Private Sub TextBox_Leave(sender As Object, e As EventArgs)
        Dim tb = CType(sender, TextBox)
        If Not tb.ReadOnly Then
            tb.BackColor = Color.FromArgb(38, 38, 41)       ' Normal arka plan
        End If
    End Sub


    ''' <summary>
    ''' Only direct children of the form are reached by the OfType loops; labels, check boxes and
    ''' text boxes inside Panel1 keep their own colours.
    ''' </summary>
    Private Sub ApplyModernTheme()
        Me.Font = New Font("Segoe UI", 9.0F)
        Me.BackColor = Color.FromArgb(32, 32, 36)

        Dim buttonMavi As Color = Color.FromArgb(0, 122, 204)
        Dim buttonYesil As Color = Color.FromArgb(56, 142, 60)
        Dim buttonTuruncu As Color = Color.FromArgb(230, 126, 34)

        If ButtonHesabiBaslat IsNot Nothing Then StylizeButton(ButtonHesabiBaslat, buttonMavi)
        If ButtonANOVA IsNot Nothing Then StylizeButton(ButtonANOVA, buttonYesil)
        If BtnTekYon IsNot Nothing Then StylizeButton(BtnTekYon, Color.FromArgb(106, 90, 205))
        If ButtonVeriyiDuzelt IsNot Nothing Then StylizeButton(ButtonVeriyiDuzelt, buttonTuruncu)
        If ButtonCalismaSayfasiniGetir IsNot Nothing Then StylizeButton(ButtonCalismaSayfasiniGetir, Color.FromArgb(0, 150, 136)) ' Turkuaz
        If ButtonVeriSayfasiOnayi IsNot Nothing Then StylizeButton(ButtonVeriSayfasiOnayi, Color.FromArgb(63, 81, 181)) ' Indigo
        If ButtonOzellikEkle IsNot Nothing Then StylizeButton(ButtonOzellikEkle, Color.FromArgb(233, 30, 99)) ' Pembe
        If ButtonFaktorEkle IsNot Nothing Then StylizeButton(ButtonFaktorEkle, Color.FromArgb(0, 188, 212)) ' Cyan
        If ButtonFaktorCikar IsNot Nothing Then StylizeButton(ButtonFaktorCikar, Color.FromArgb(255, 87, 34)) ' Derin Turuncu
        If BtnCovariate IsNot Nothing Then StylizeButton(BtnCovariate, Color.FromArgb(156, 39, 176)) ' Mor
        If BtnRandomFaktor IsNot Nothing Then StylizeButton(BtnRandomFaktor, Color.FromArgb(255, 193, 7))

        If ListBoxOlaylar IsNot Nothing Then StylizeListBox(ListBoxOlaylar)
        If ListBoxVeriSayfasiSutunlari IsNot Nothing Then StylizeListBox(ListBoxVeriSayfasiSutunlari)
        If ListBoxKaynakCalismaSayfalari IsNot Nothing Then StylizeListBox(ListBoxKaynakCalismaSayfalari)
        If ListBoxKategorikEtkenler IsNot Nothing Then StylizeListBox(ListBoxKategorikEtkenler)
        If Panel1 IsNot Nothing Then Panel1.BackColor = Color.FromArgb(55, 55, 60)

        ' Every label is set to Gainsboro first so the amber below can override the four heading
        ' labels; reversing the order would wipe the headings' colour.
        For Each lbl As Label In Me.Controls.OfType(Of Label)()
            lbl.ForeColor = Color.Gainsboro
        Next

        Dim labelRenk As Color = Color.FromArgb(255, 193, 7)
        LabelKaynakCalismaSayfasi.ForeColor = labelRenk
        LabelVeriSayfasiSutunlari.ForeColor = labelRenk
        LabelKategorikEtkenler.ForeColor = labelRenk
        OzellikLabel1.ForeColor = labelRenk

        For Each cb As CheckBox In Me.Controls.OfType(Of CheckBox)()
            cb.ForeColor = Color.Gainsboro
            cb.BackColor = Color.Transparent
        Next
        LblNotification.BackColor = Color.FromArgb(22, 22, 24)
        LblNotification.ForeColor = Color.Gainsboro
        ' StylizeTextBox runs first, then the next loop forces the read-only colours, so the
        ' read-only shade wins whatever StylizeTextBox chose.
        For Each tb As TextBox In Me.Controls.OfType(Of TextBox)()
            StylizeTextBox(tb, tb.ReadOnly)
        Next
        For Each tb As TextBox In Me.Controls.OfType(Of TextBox)()
            If tb.ReadOnly Then
                tb.BackColor = Color.FromArgb(58, 58, 61)
                tb.ForeColor = Color.FromArgb(200, 200, 200)
            End If
        Next
    End Sub

    ''' <summary>
    ''' A blank or whitespace factor name shows nothing. If showing the tray balloon throws, the
    ''' same text appears in a modal message box instead.
    ''' </summary>
    Private Sub FaktorDuzeltmeBalonuGoster(faktorAdi As String)
        If String.IsNullOrWhiteSpace(faktorAdi) Then Exit Sub
        Dim mesaj As String = faktorAdi & " faktörüne göre düzeltme yapıldı."
        Try
            NotifyIcon1.Icon = SystemIcons.Information
            NotifyIcon1.BalloonTipTitle = "Veri Arındırma"
            NotifyIcon1.BalloonTipText = mesaj
            NotifyIcon1.BalloonTipIcon = ToolTipIcon.Info
            NotifyIcon1.Visible = True
            NotifyIcon1.ShowBalloonTip(2000)
        Catch
            MessageBox.Show(mesaj, "Veri Arındırma", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    ''' <summary>
    ''' DoEvents lets the label and log repaint while a long calculation is still running on the UI
    ''' thread.
    ''' </summary>
    Private Sub AnlikFormIciBildirim(mesaj As String)
        LblNotification.Text = mesaj
        OlayMesajiEkle(mesaj)
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Replace is case-sensitive, so only these four exact spellings change; for example "Düşük
    ''' grup" becomes "İndirgenmiş grup". Null or empty input is returned unchanged.
    ''' </summary>
    Private Function OlayMetniDonustur(metin As String) As String
        If String.IsNullOrEmpty(metin) Then Return metin
        Dim sonuc As String = metin
        sonuc = sonuc.Replace("Düşük", "İndirgenmiş")
        sonuc = sonuc.Replace("düşük", "indirgenmiş")
        sonuc = sonuc.Replace("Dusuk", "İndirgenmiş")
        sonuc = sonuc.Replace("dusuk", "indirgenmiş")
        Return sonuc
    End Function

    Public Sub OlayMesajiEkle(mesaj As String)
        If ListBoxOlaylar Is Nothing Then Exit Sub

        Dim duzenlenmisMesaj As String = OlayMetniDonustur(mesaj)

        ' Selecting the current last row before adding keeps the view at the bottom; with 3 rows,
        ' index 2 is selected, the new row lands at 3 and is then selected, which scrolls it into
        ' view.
        Dim sonSatir As Integer = ListBoxOlaylar.Items.Count - 1
        If sonSatir >= 0 Then
            ListBoxOlaylar.SelectedIndex = sonSatir
            ListBoxOlaylar.TopIndex = sonSatir
            Application.DoEvents()
        End If
        ListBoxOlaylar.Items.Add(duzenlenmisMesaj)
        ListBoxOlaylar.SelectedIndex = ListBoxOlaylar.Items.Count - 1
        ListBoxOlaylar.Refresh()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Gives the rectangle from the origin to the largest Right and Bottom of the form's direct
    ''' children; with no controls it is 0 by 0.
    ''' </summary>
    Private Function FormIcerikSiniri() As Rectangle
        Dim maksSagX As Integer = 0
        Dim maksAltY As Integer = 0
        For Each kontrol As Control In Me.Controls
            maksSagX = Math.Max(maksSagX, kontrol.Right)
            maksAltY = Math.Max(maksAltY, kontrol.Bottom)
        Next
        Return New Rectangle(0, 0, maksSagX, maksAltY)
    End Function

    ''' <summary>
    ''' Scales from the current bounds, so each call compounds: a control at Left 100, Width 200
    ''' with oranX 1.5 moves to 150 and widens to 300. Sizes never fall below 24 by 20.
    ''' </summary>
    Private Sub KontrolleriMutlakOlcekle(ebeveyn As Control, oranX As Double, oranY As Double)
        ' The smaller ratio keeps text inside its box: with oranX 1.5 and oranY 1.2 a 9 pt font
        ' becomes 10.8 pt, never below 7 pt.
        Dim fontOranı As Double = Math.Min(oranX, oranY)
        For Each kontrol As Control In ebeveyn.Controls
            kontrol.Bounds = New Rectangle(
                CInt(kontrol.Left * oranX),
                CInt(kontrol.Top * oranY),
                CInt(Math.Max(24, kontrol.Width * oranX)),
                CInt(Math.Max(20, kontrol.Height * oranY))
            )
            Dim yeniFontBoyutu As Single = CSng(Math.Max(7, kontrol.Font.Size * fontOranı))
            kontrol.Font = New Font(kontrol.Font.FontFamily, yeniFontBoyutu, kontrol.Font.Style)
            ' Recursion applies the same ratios to nested controls, such as those inside Panel1.
            If kontrol.HasChildren Then
                KontrolleriMutlakOlcekle(kontrol, oranX, oranY)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Forces the four main action buttons to 200 by 45; calling it after scaling replaces their
    ''' scaled sizes.
    ''' </summary>
    Private Sub EsitButtonBoyutlari()
        Dim standartBoyut As New Size(200, 45)
        ButtonHesabiBaslat.Size = standartBoyut
        ButtonANOVA.Size = standartBoyut
        BtnTekYon.Size = standartBoyut
        ButtonVeriyiDuzelt.Size = standartBoyut
    End Sub


    Private Sub FrmGiris_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        e.Cancel = False
    End Sub
    Public Sub InternetKontrolu()
        Dim versiyonGuncelDosya As String
        Dim versiyonGuncel As Single
        Dim benimVersiyon As Single
        ' benimVersiyon is the local version number that the downloaded number is compared
        ' against.
        Dim Surum As New System.Net.WebClient
        benimVersiyon = 8

        ' TLS 1.2 is set process-wide before the download so HTTPS requests made later in the
        ' process use it too.
        System.Net.ServicePointManager.Expect100Continue = True
        System.Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Tls12

        Try
            versiyonGuncelDosya = ""
            versiyonGuncelDosya = Surum.DownloadString("http://guncelleme.example/DamizilikAsistaniVersion.txt")

            ' Invariant culture makes a dotted number like "8.5" parse the same under a Turkish
            ' locale, where the decimal separator is a comma. A remote number lower than the local
            ' one produces no message.
            versiyonGuncel = Convert.ToSingle(versiyonGuncelDosya.Trim(), System.Globalization.CultureInfo.InvariantCulture)
            If versiyonGuncel = benimVersiyon Then
                Bildirim("Güncel version kullanıyorsunuz.")
            ElseIf versiyonGuncel > benimVersiyon Then
                Bildirim("Daha Yeni bir version bulunmaktadır. İndirip kurabilirsiniz.")
                MsgBox("Daha yeni bir version var. İndirin.")
            End If
        Catch ex As Exception
            Bildirim("Internet Bağlantınızda sorun var. " & ex.Message)
        End Try
    End Sub


End Class
