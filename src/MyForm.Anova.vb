' Runs an analysis of variance from a Windows Forms dialog inside Excel, using the trait typed in
' TextBoxCevap and the factors listed in ListBoxKategorikEtkenler. The button handler checks these
' inputs, then deletes and re-adds a fixed set of work sheets in the active workbook. It writes
' the factor list to VA and the trait name to DesenMatrisi, then passes the form to
' SelleNiaModule1.DesenMatrisiOlusturma to build the design matrix. Excel's screen updating,
' status bar and alerts are changed for the run and restored before the final message.
Imports Microsoft.Office.Interop.Excel
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.Threading

Partial Public Class MyForm
    Inherits System.Windows.Forms.Form


    Private Sub ButtonHesabiBaslat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonHesabiBaslat.Click
        AnovaHesapla(False, False)
    End Sub

    ''' <summary>
    ''' The run behind the three analysis buttons; True when the design matrix was built and solved.
    ''' </summary>
    Private Function AnovaHesapla(TekYonlu As Boolean, CokYonlu As Boolean) As Boolean

        Toplam_ni = 0
        Toplam_ni2 = 0
        NumberOfGroups_k = 0
        EsitOlmayanAltSinifSayilarindaGenel_N = 0

        ' These flags choose the one-way, the multi-way or else the general ANOVA with
        ' adjustment coefficients for this run.
        TekYonluANOVA = TekYonlu
        CokYonluANOVA = CokYonlu
        GenelANOVAveAritmaKatsayilari = Not (TekYonlu Or CokYonlu)

        Dim i As Integer
        Dim Cevap As String

        Dim SonKullanma_Tarihi As String
        Dim Suan As Date
        Dim KutuklenmisEkleIzin As Boolean

        ' Convert.ToDateTime reads this string using the current culture's date format.
        SonKullanma_Tarihi = "01.01.2055" 'dd.mm.yyyy formatındadır...
        Suan = Now

        TextBoxZaman1.Text = Suan

        ' Once the current time is past the parsed date, the handler stops here, before any sheet
        ' or Excel setting has been changed.
        If Suan > Convert.ToDateTime(SonKullanma_Tarihi) Then
            MsgBox("Bir Yapısal arıza oluştu. Arıza kodu 001. Bize Başvurun.")
            Exit Function

        Else

            ' With an empty trait box, nothing else runs.
            If Me.TextBoxCevap.Text = "" Then
                Bildirim("Özellik Seçimi Yapın.") : Exit Function
            End If


            '' Eğer veri yapısında olmayan bir faktör seçilirse uyar
            If Me.ListBoxKategorikEtkenler.Items.Count = 0 Then
                MsgBox("Seçtiğiniz Faktorleri Kontrol Ediniz. Yeni Faktor seçiniz.") : Exit Function
            End If




            ' A ticked CheckBox1 lets the user watch the sheets being filled; unticked hides
            ' redrawing, which is faster.
            If Me.CheckBox1.Checked = True Then
                Globals.ThisAddIn.Application.ScreenUpdating = True
            Else
                Globals.ThisAddIn.Application.ScreenUpdating = False
            End If

            GenelZamanSayaci = 0
            Me.Timer1.Start()


            If Me.CheckBox1.Checked = False Then
                Globals.ThisAddIn.Application.ScreenUpdating = False
            Else
                Globals.ThisAddIn.Application.ScreenUpdating = True
            End If

            ' Alerts must be off before the deletes below, otherwise Excel asks the user to
            ' confirm each sheet deletion.
            Globals.ThisAddIn.Application.DisplayAlerts = False


            ' Each old work sheet is removed if present, so the Add calls below can reuse the same
            ' names without a naming clash. Siralama is removed but not re-added here.
            If wsExists("DesenMatrisi") Then
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Delete
            End If

            If wsExists("DusukDesenMatrisi") Then
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DusukDesenMatrisi").Delete
            End If

            If wsExists("DusukDesenMatrisiTersi") Then
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DusukDesenMatrisiTersi").Delete
            End If

            If wsExists("KatsayilarVektoru") Then
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Delete
            End If


            If wsExists("DesenMatrisiKopyasi") Then
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisiKopyasi").Delete
            End If

            If wsExists("VA") Then
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VA").Delete
            End If


            If wsExists("Karalama") Then
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("Karalama").Delete
            End If

            If wsExists("Siralama") Then
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("Siralama").Delete
            End If


            Globals.ThisAddIn.Application.Application.DisplayAlerts = False


            ' Sheets.Add puts each new sheet before the active one and activates it, so the seven
            ' sheets end up in reverse order, with Karalama leftmost.
            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets.Add.Name = "DesenMatrisi"
            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets.Add.Name = "DesenMatrisiKopyasi"
            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets.Add.Name = "DusukDesenMatrisi"
            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets.Add.Name = "DusukDesenMatrisiTersi"

            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets.Add.Name = "KatsayilarVektoru"
            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets.Add.Name = "VA"
            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets.Add.Name = "Karalama"

            ' Excel sheet names ignore case, so "Va" finds VA. A1 holds the factor count and the
            ' names follow from A2; with three factors, A1 = 3 and the names fill A2 to A4.
            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("Va").Cells(1, 1).Value = ListBoxKategorikEtkenler.Items.Count
            For i = 0 To ListBoxKategorikEtkenler.Items.Count - 1
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VA").Cells(i + 2, 1).Value = ListBoxKategorikEtkenler.Items(i)
            Next


            Cevap = Me.TextBoxCevap.Text

            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(1, 1).Value = Cevap

            ' Selecting and clearing every cell also wipes the trait name written to A1 just
            ' above, which is why it is written again after the clear.
            Globals.ThisAddIn.Application.ActiveWorkbook.Worksheets("DesenMatrisi").Activate
            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells.Select

            Globals.ThisAddIn.Application.Application.Selection.Clear
            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells(1, 1) = Me.TextBoxCevap.Text

            ' The design matrix is built from this form's controls; a False result marks a data
            ' error and leads to the warnings below.
            KutuklenmisEkleIzin = SelleNiaModule1.DesenMatrisiOlusturma(Me, False)

            If KutuklenmisEkleIzin = False Then
                MsgBox("Bir hata olduğu anlaşılıyor. Gerekli düzeltmeleri yapmadan devam etmeniz halinde geri dönüşsüz yanlışlıklar olabilir.")
                Bildirim("Veri yapınızı kontrol edin. Aynı faktör ögesi tekrarlanmış olabilir. Faktör çakışması veya sayısal ver yerine abece sayısal veri girmiş olabilirsiniz... ")

                OlayMesajiEkle("Veri yapınızı kontrol edin. Aynı faktör ögesi tekrarlanmış olabilir. Faktör çakışması veya sayısal ver yerine abece sayısal veri girmiş olabilirsiniz... ")

                Globals.ThisAddIn.Application.ScreenUpdating = True
                Globals.ThisAddIn.Application.DisplayStatusBar = True
                Globals.ThisAddIn.Application.DisplayAlerts = True
            Else
                Globals.ThisAddIn.Application.ScreenUpdating = True
                ' On success the timer is stopped here; both branches then reach the common
                ' cleanup below.
                Me.Timer1.Stop()
            End If
        End If


        ' Every path that got past the input checks ends here, so the Excel display settings are
        ' always restored.
        Globals.ThisAddIn.Application.ScreenUpdating = True

        Me.Timer1.Stop()

        Globals.ThisAddIn.Application.ScreenUpdating = True
        Globals.ThisAddIn.Application.DisplayStatusBar = True
        Globals.ThisAddIn.Application.DisplayAlerts = True

        If BirinciKovaryet = True Then
            ' With a first covariate, its name and a coefficient marker are written to the
            ' KatsayilarVektoru sheet.
            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Cells(1, 2).Value = Me.TextBoxCovariate.Text '' Kovariyetin veri yapısındaki ismini ANOVA sonuçları ekranına yansıtır.
            Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Cells(1, 7).Value = "^b >>"
        End If

        ' The completion message appears only after success; the failure branch has warned above.
        If KutuklenmisEkleIzin Then
            MsgBox("ANOVA SONUÇLANDI. BİR SONRAKİ ADIMA GEÇEBİLİRSİNİZ...")

            OlayMesajiEkle("ANOVA SONUÇLANDI. BİR SONRAKİ ADIMA GEÇEBİLİRSİNİZ...")
        End If
        Return KutuklenmisEkleIzin
    End Function

    ''' <summary>
    ''' One-way ANOVA, then the pairwise t tests (LSD) of the level means in F with the error
    ''' degrees of freedom (H5) and mean square (J5); each level's count, from the mean column of
    ''' DesenMatrisi, goes to column N and the pairs to O to R.
    ''' </summary>
    Private Sub BtnTekYon_Click(sender As Object, e As EventArgs) Handles BtnTekYon.Click
        If Not AnovaHesapla(True, False) Then Exit Sub
        Dim sheet As Excel.Worksheet = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru")
        Dim desen As Excel.Worksheet = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi")
        Dim sonSatir As Long = 3
        Do While sheet.Cells(sonSatir + 1, 1).Value = sheet.Cells(4, 1).Value
            sonSatir += 1
            sheet.Cells(sonSatir, 14).Value = desen.Cells(sonSatir, 3).Value
        Loop
        sheet.Range("N2").Value = "n"
        LSD(sheet.Range("H5").Value, sheet.Range("J5").Value, 4, sonSatir, "F", "B", "N", 4, "O", "P", "Q", "R", "D", "F")
    End Sub

    ''' <summary>
    ''' Multi-way ANOVA; with a covariate, its F and P from the table's covariate row and its share
    ''' of the total sum of squares as R².
    ''' </summary>
    Private Sub ButtonANOVA_Click(sender As Object, e As EventArgs) Handles ButtonANOVA.Click
        If Not AnovaHesapla(False, True) OrElse Not BirinciKovaryet Then Exit Sub
        Kovaryet_F_degeri = CDbl(BirinciKovaryetF_degeri)
        KovaryetP_Degeri = BirinciKovaryet_P_Degeri
        KovaryetR2Degeri = KovaryetKarelerToplami / Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Range("I3").Value
    End Sub


End Class
