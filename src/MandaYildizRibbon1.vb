' Connects each ribbon button to a tool window: a click builds a new form and shows it modelessly
' with Show, so Excel stays usable and repeated clicks open separate windows. The handlers share
' no state, and the forms they create are not kept in any field.
Imports Microsoft.Office.Tools.Ribbon

Public Class MandaYildizRibbon1
    Private Sub MandaYildizRibbon1_Load(sender As Object, e As RibbonUIEventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' MyForm is the type whose TextBoxVeriTabani RegistryControl fills with the stored database
    ''' path.
    ''' </summary>
    Private Sub BtnHesaplar1_Click(sender As Object, e As RibbonControlEventArgs) Handles BtnHesaplar1.Click
        Dim form = New MyForm()

        form.Show()
    End Sub

    Private Sub Button1_Click(sender As Object, e As RibbonControlEventArgs) Handles Button1.Click
        Dim form = New MyForm()

        Dim hasarliVeriFormu = New FrmHasarliVeri()
        hasarliVeriFormu.Show()
    End Sub

    Private Sub Button2_Click(sender As Object, e As RibbonControlEventArgs) Handles Button2.Click
        Dim form = New FrmTanimlayiciIstatistik()
        form.Show()
    End Sub

    Private Sub BtnAykiriDegerler_Click(sender As Object, e As RibbonControlEventArgs) Handles BtnAykiriDegerler.Click
        Dim form As FrmAykiriDeger = New FrmAykiriDeger()
        form.Show()
    End Sub

    Private Sub BtnAnahtarlaBirleştir_Click(sender As Object, e As RibbonControlEventArgs) Handles BtnAnahtarlaBirleştir.Click
        Dim form As New FrmAnahtarlaBirlestirme
        form.Show()
    End Sub
End Class
