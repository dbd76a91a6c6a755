' Sets up a fixed, centered dialog whose list shows static text that cannot be selected, restating
' in the Load handler the styling the designer already assigns. A private routine joins the same
' kind of details, line by line, into one text and shows it in a separate information message box.
Public Class FrmEnformasyon

    ''' <summary>
    ''' Every value set here equals one InitializeComponent already assigns, so a change made only
    ''' in the designer is overwritten when the form loads.
    ''' </summary>
    Private Sub FrmEnformasyon_Load(sender As Object, e As EventArgs) Handles Me.Load

        FormBorderStyle = FormBorderStyle.FixedDialog         ' Boyutlandırma kapalı
        MaximizeBox = False                                    ' Büyütme butonunu kaldır
        MinimizeBox = False                                    ' Küçültme butonunu kaldır
        StartPosition = FormStartPosition.CenterScreen        ' Ekranın ortasına yerleştir
        ' With SelectionMode.None, clicks cannot highlight any item, so the list reads as plain
        ' text.
        ListBoxEnformasyon.SelectionMode = SelectionMode.None  ' Seçim modunu kapat
        ListBoxEnformasyon.BorderStyle = BorderStyle.FixedSingle
        ListBoxEnformasyon.BackColor = Color.WhiteSmoke
        ListBoxEnformasyon.ForeColor = Color.DarkBlue
    End Sub

    ' Proje Bilgisi - İsteğe bağlı kullanım
    Private Sub BilgiGoster()
        ' A double Environment.NewLine leaves a blank line between groups in the message box.
        Dim bilgi As String = "WelbeZo Damızlık Seçim Asistanı" & Environment.NewLine & Environment.NewLine &
                              "Versiyon: 2.0 (2026)" & Environment.NewLine & Environment.NewLine &
                              "ANOVA ve Çevre Faktörlerinin Eliminasyonu Yazılımı" & Environment.NewLine & Environment.NewLine &
                              "Geliştirici: Deniz Örnekoğlu" & Environment.NewLine &
                              "Kurum: Örnekkent Akademisi" & Environment.NewLine &
                              "Fakülte: Veteriner Fakültesi" & Environment.NewLine &
                              "Anabilim Dalı: Zootekni ABD" & Environment.NewLine & Environment.NewLine &
                              "© 2019-2026 Tüm hakları saklıdır."
        ' The box is modal, so this call returns only after the user presses OK.
        MessageBox.Show(bilgi, "Hakkında", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub ListBoxEnformasyon_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListBoxEnformasyon.SelectedIndexChanged
        ' Bu fonksiyon kullanılmıyor, özelleştirme için bırakıldı
    End Sub

    
End Class
