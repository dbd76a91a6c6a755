' Drives a two-stage Excel analysis window. On load it shrinks every control when the laid-out
' content would not fit the screen's working area, then centers the form. It then hides everything
' except the worksheet and data-sheet pickers and cuts the height to a compact strip. Resize
' events rescale controls only after the layout has been saved and while the detailed view is
' open, with a guard against re-entry. The random-factor button copies the selected categorical
' factor into its box, but refuses when that box already equals the response.
Partial Public Class MyForm
    Inherits System.Windows.Forms.Form

    Private Sub MyForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Call ApplyModernTheme()

        TextBoxCevap.ReadOnly = True
        TextBoxVeriSayfasi.ReadOnly = True

        Call EsitButtonBoyutlari()

        Dim ekran As Rectangle = Screen.FromControl(Me).WorkingArea
        Dim icerik As Rectangle = FormIcerikSiniri()

        ' The 20-pixel margin pads the right and bottom edges past the furthest control.
        Dim iliskiliGenislik As Integer = icerik.Right + 20
        Dim iliskiliYukseklik As Integer = icerik.Bottom + 20

        ' Math.Max(1, …) prevents division by zero. Example: a 1280x720 work area and 1400x800
        ' padded content give 0.914 and 0.9, so every control scales by 0.9.
        Dim yatayOran As Double = ekran.Width / Math.Max(1, iliskiliGenislik)
        Dim dikeyOran As Double = ekran.Height / Math.Max(1, iliskiliYukseklik)
        ' Capping at 1.0 means controls are only ever shrunk, never enlarged on large screens.
        Dim oran As Double = Math.Min(1.0, Math.Min(yatayOran, dikeyOran))

        If oran < 1.0 Then
            Call KontrolleriMutlakOlcekle(Me, oran, oran)
            ' Bounds are measured again because scaling moved and resized the controls.
            icerik = FormIcerikSiniri()
            iliskiliGenislik = icerik.Right + 20
            iliskiliYukseklik = icerik.Bottom + 20
        End If

        Me.ClientSize = New Size(Math.Min(iliskiliGenislik, ekran.Width),
                                Math.Min(iliskiliYukseklik, ekran.Height))
        ' Centering uses the outer Width and Height, which include borders, with integer division.
        Me.Location = New Point(ekran.Left + (ekran.Width - Me.Width) \ 2,
                               ekran.Top + (ekran.Height - Me.Height) \ 2)

        ' The full size is recorded after the layout is saved and before any control is hidden, so
        ' it reflects the complete view.
        Call YerlesimiKaydet()
        TamFormBoyutu = Me.ClientSize

        ' Only direct children of the form are recorded and hidden; controls nested inside
        ' containers follow their parent.
        For Each kontrol As Control In Me.Controls
            KontrolGorunurlukleri(kontrol) = kontrol.Visible

            If kontrol IsNot LabelKaynakCalismaSayfasi _
               AndAlso kontrol IsNot LabelHedefVeriSayfasi _
               AndAlso kontrol IsNot ListBoxKaynakCalismaSayfalari _
               AndAlso kontrol IsNot ButtonCalismaSayfasiniGetir _
               AndAlso kontrol IsNot TextBoxVeriSayfasi _
               AndAlso kontrol IsNot ButtonVeriSayfasiOnayi Then
                kontrol.Visible = False
            End If
        Next
        ' Width stays full while height becomes at most 150, leaving only the two pickers and
        ' their buttons in view.
        Me.ClientSize = New Size(TamFormBoyutu.Width, Math.Min(150, TamFormBoyutu.Height))

    End Sub

    Private Sub MyForm_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Scaling is skipped before the layout is saved, while a scale is already running, or in
        ' compact view.
        If Not YerlesimKaydedildi OrElse YenidenBoyutlandiriliyor OrElse Not DetayliGorunumAcik Then
            Exit Sub
        End If

        YenidenBoyutlandiriliyor = True
        Try
            ' Suspending layout batches the control moves so intermediate sizes do not trigger
            ' extra layout passes.
            Me.SuspendLayout()
            KontrolleriOransalOlcekle(Me)
        Finally
            Me.ResumeLayout()
            YenidenBoyutlandiriliyor = False
        End Try
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        TextBoxZaman1.Text = Date.Now
    End Sub

    Private Sub ButtonANOVA_ClientSizeChanged(sender As Object, e As EventArgs) Handles ButtonANOVA.ClientSizeChanged

    End Sub

    Private Sub BtnRandomFaktor_Click(sender As Object, e As EventArgs) Handles BtnRandomFaktor.Click

        ' Plain text comparison; two empty boxes also count as equal and are rejected.
        If TextBoxCevap.Text = TxtBoxRandomFaktor.Text Then
            Bildirim("Random Faktor ile Cevap özellik aynı olmamalıdır...")
            OlayMesajiEkle("Random Faktor ile Cevap özellik aynı olmamalıdır...")
        Else

            If ListBoxKategorikEtkenler.SelectedIndex = -1 Then

                Bildirim("Kategorik Etkenler kutusundan bir faktor seçiniz...")
                OlayMesajiEkle("Kategorik Etkenler kutusundan bir faktor seçiniz...")
            Else

                Dim i As Integer
                Dim Secim As String
                Dim EleStr As String

                ' The selected entry is read back as text so it can be compared with each listed
                ' item.
                Secim = ListBoxKategorikEtkenler.Items(ListBoxKategorikEtkenler.SelectedIndex)

                For i = 0 To ListBoxKategorikEtkenler.Items.Count - 1

                    EleStr = ListBoxKategorikEtkenler.Items(i)
                    If Secim = EleStr Then
                        Bildirim("Bu faktor random ise diğerlerine göre düzeltme yapılmış varsayıyorum...")
                        OlayMesajiEkle("Bu faktor random ise diğerlerine göre düzeltme yapılmış varsayıyorum...")
                        ' On the first matching item, the selection is copied into the
                        ' random-factor box and the method stops.
                        TxtBoxRandomFaktor.Text = ListBoxKategorikEtkenler.Items(ListBoxKategorikEtkenler.SelectedIndex)
                        Exit Sub
                    End If
                Next i

                If TextBoxCevap.Text = TxtBoxRandomFaktor.Text Then
                    Bildirim("Random Faktor ile Cevap özellik aynı olmamalıdır...")
                    OlayMesajiEkle("Random Faktor ile Cevap özellik aynı olmamalıdır...")
                    TxtBoxRandomFaktor.Text = ""
                Else
                    Bildirim("Bu öge etkenler kutusunda yok. Kullanılamıyor...")
                    OlayMesajiEkle("Bu öge etkenler kutusunda yok. Kullanılamıyor...")
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' This fires for keys pressed inside child controls only when the form previews keys.
    ''' </summary>
    Private Sub MyForm_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Close()
    End Sub

End Class
