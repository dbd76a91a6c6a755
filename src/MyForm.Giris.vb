' Prepares the add-in's startup form when it is first shown, and switches it to a detailed layout
' once the user picks a source sheet. When the form is shown, the handler offers to close other
' Excel processes and other open workbooks. If "VeriSayfasi" already exists, it clears the fixed
' set of working sheets; otherwise it creates them. It then recreates "VeriSayfasi" empty and
' fills the column list and the source-sheet list. The button handler relies on that source-sheet
' list and applies the stored control visibilities and form size only on its first successful
' click.
Imports Excel = Microsoft.Office.Interop.Excel
Partial Public Class MyForm
    Inherits System.Windows.Forms.Form

    Private Sub FrmGiris_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Dim sheetCount As Integer
        Dim i As Integer
        Dim sutunSayfasi As String
        Dim activeSheetName As String
        ' Shown comes once per form; Mono raises it again on the Show at the end of this handler.
        Static gosterildi As Boolean
        If gosterildi Then Exit Sub
        gosterildi = True
        ' A new form starts with no covariate chosen (TextBoxCovariate is empty).
        BirinciKovaryet = False

        InternetKontrolu()
        Bildirim("HOŞ GELDİNİZ")
        ProgressBar1.Visible = False

        'Önce bu dosyanın açık olduğu Excel örnekleri arasında diğer Excel
        'örneklerinin karışmaması için diğer Excel örneklerini kapatalım
        Dim userChoice As DialogResult
        Dim thisExcelAppId As Integer
        ' Win32 call that writes the ID of the process owning Excel's main window into
        ' thisExcelAppId; if that fails (or user32 is not there), the ID stays 0 and the
        ' other-instance check is skipped in favour of the notice below.
        Try
            GetWindowThreadProcessId(New IntPtr(Globals.ThisAddIn.Application.Hwnd), thisExcelAppId)
        Catch
        End Try

        If thisExcelAppId > 0 Then
            Dim otherExcelAppsAreOpen As Boolean = False
            ' The process list includes this Excel too, which is why each process ID is compared
            ' with thisExcelAppId before it is treated as another instance.
            Dim otherAppProcesses As Process() = Process.GetProcessesByName("EXCEL")
            For Each excelProcess As Process In otherAppProcesses
                If excelProcess.Id <> thisExcelAppId Then
                    otherExcelAppsAreOpen = True
                    Exit For
                End If
            Next

            If otherExcelAppsAreOpen Then
                userChoice = MessageBox.Show(
                        "Başka Excel örnekleri açık. Karışıklığı önlemek için diğer açık Excel örnekleri kapatılsın mı?",
                        "Damızlık Asistanı",
                        MessageBoxButtons.YesNo,
                        MessageBoxIcon.Question)

                If userChoice = DialogResult.Yes Then
                    ' Counts the instances that were not closed, so 0 means every other instance exited.
                    ' For example, two other processes where one exits in time and one times out give 1.
                    Dim notClosedAppsCount As Integer = 0
                    For Each excelProcess As Process In otherAppProcesses
                        If excelProcess.Id <> thisExcelAppId Then
                            Try
                                ' A process without a main window cannot be asked to close this
                                ' way, so it is counted as not closed and left running.
                                If excelProcess.MainWindowHandle <> IntPtr.Zero Then
                                    excelProcess.CloseMainWindow()
                                    ' CloseMainWindow only asks the process to close and Excel may
                                    ' stop to prompt for saving, so a process still running after
                                    ' 3 seconds counts as not closed.
                                    If Not excelProcess.WaitForExit(3000) Then
                                        notClosedAppsCount += 1
                                    End If
                                Else
                                    notClosedAppsCount += 1
                                End If
                            Catch
                                notClosedAppsCount += 1
                            End Try
                        End If
                    Next

                    If notClosedAppsCount = 0 Then
                        Bildirim("Diğer açık Excel örnekleri kapatıldı.")
                    Else
                        Bildirim(CStr(notClosedAppsCount) & " Excel örneği kapatılamadı. Lütfen manuel olarak kapatın.")
                    End If
                Else
                    MessageBox.Show(
                    "Kitaplar arası karışma olabilir, dikkatli olun.",
                    "Uyarı",
                    MessageBoxButtons.OK,
                    MessageBoxIcon.Warning)
                End If
            End If
        Else
            Bildirim("Excel örneği kimliği alınamadı. Diğer örnekler kontrol edilemedi.")
        End If

        ' The count includes the active workbook, so more than one means at least one other
        ' workbook is open.
        If Globals.ThisAddIn.Application.Workbooks.Count > 1 Then
            Dim result As DialogResult = MessageBox.Show(
                "Başka Excel kitapları açık. Karışıklığı önlemek için diğer açık kitaplar kapatılsın mı?",
                "Damızlık Asistanı",
                MessageBoxButtons.YesNo,
                MessageBoxIcon.Question)

            If result = DialogResult.Yes Then
                Try
                    Dim activeWorkbook As Excel.Workbook = Globals.ThisAddIn.Application.ActiveWorkbook ' Aktif kitabı kaydediyoruz

                    ' The loop runs from the last index down to 1 because closing a workbook
                    ' shifts the indices of the ones after it.
                    For i = Globals.ThisAddIn.Application.Workbooks.Count To 1 Step -1 ' Diğer kitapları kapatıyoruz (geriye doğru kapatıyoruz, indexler değişmesin)
                        If Not ReferenceEquals(Globals.ThisAddIn.Application.Workbooks(i), activeWorkbook) Then
                            ' Unsaved changes in the other workbooks are discarded. If any Close
                            ' throws, the loop stops and the remaining workbooks stay open.
                            Globals.ThisAddIn.Application.Workbooks(i).Close(SaveChanges:=False)
                        End If
                    Next

                    Bildirim("Diğer açık Excel kitapları kapatıldı.")
                Catch ex As Exception
                    Bildirim("Bazı açık kitaplar kapatılamadı. Lütfen kontrol edin. " & ex.Message)
                End Try
            Else
                MessageBox.Show(
                "Kitaplar arası karışma olabilir, dikkatli olun.",
                "Uyarı",
                MessageBoxButtons.OK,
                MessageBoxIcon.Warning)
            End If
        End If

        'USTTEKI KODLARIN ANLAMLARI SU SEKILDE:
        'Globals.ThisAddIn:
        'ThisAddIn sınıfından geliyor. Bu, bir eklenti (add-in) projesinin giriş noktasıdır.
        '.Application:
        '	Excel uygulamasını temsil eder.
        '.ActiveWorkbook:
        '	 Aktif olan Excel dosyasıdır (kitap). Bu kitap kullanıcı tarafından önde o anda gösterilen dosyadır.
        Dim sheetc As Integer = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets.Count
        ' Captures the name of the first sheet before any sheets are added, so that this sheet can
        ' be reactivated after the working sheets are created.
        activeSheetName = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets(1).Name
        For i = 1 To sheetc
            Select Case CStr(Globals.ThisAddIn.Application.ActiveWorkbook.Sheets(i).Name)
                Case "VeriSayfasi"
                    ' When "VeriSayfasi" exists, the working sheets are reused: filters are
                    ' removed from three of them, then every cell of each sheet that exists is
                    ' cleared.
                    Try
                        FiltreyiKaldirEgerVarsa("VeriSayfasi")
                        FiltreyiKaldirEgerVarsa("Karalama")
                        FiltreyiKaldirEgerVarsa("Siralama")
                        If wsExists("VeriSayfasi") Then Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Cells.Clear()
                        If wsExists("VA") Then Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VA").Cells.Clear()
                        If wsExists("KatsayilarVektoru") Then Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("KatsayilarVektoru").Cells.Clear()
                        If wsExists("DesenMatrisi") Then Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisi").Cells.Clear()
                        If wsExists("DusukDesenMatrisi") Then Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DusukDesenMatrisi").Cells.Clear()
                        If wsExists("DusukDesenMatrisiTersi") Then Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DusukDesenMatrisiTersi").Cells.Clear()
                        If wsExists("Karalama") Then Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("Karalama").Cells.Clear()
                        If wsExists("Siralama") Then Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("Siralama").Cells.Clear()
                        If wsExists("DesenMatrisiKopyasi") Then Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("DesenMatrisiKopyasi").Cells.Clear()
                        If wsExists("VeriSayfasi") Then Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Activate()
                    Catch ex As Exception
                        System.Media.SystemSounds.Exclamation.Play()
                        Bildirim("Sadece Sayfa1 kalacak şekilde, eski sayfaları silin ve asistanı yeniden başlatın.")
                        OlayMesajiEkle("Süreç kesintiye uğradı. Lütfen sayfaları temizleyin ve asistanı yeniden başlatın.")
                        MsgBox("Sadece Sayfa1 veya kendi data sayfanız kalacak şekilde, eski sayfaları silin ve asistanı yeniden başlatın.", _
                         MsgBoxStyle.Critical, "Hata")
                        ' Leaving here skips all later setup, so the column and source-sheet lists
                        ' stay empty.
                        Exit Sub
                    End Try
                    ' Exit For leaves i at or below sheetc. If no sheet matches, the For ends with
                    ' i = sheetc + 1; for example, with 3 sheets and no match i becomes 4, which
                    ' sends control into the creation block below.
                    Exit For
            End Select

        Next

        If i >= (sheetc + 1) Then
            Try
                ' Sheets.Add inserts a new sheet before the active one and activates it. If a name
                ' is already taken, the rename throws, and the sheets after it in this list are
                ' not created.
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets.Add.Name = "VeriSayfasi"
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets.Add.Name = "DesenMatrisi"
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets.Add.Name = "DusukDesenMatrisi"
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets.Add.Name = "DusukDesenMatrisiTersi"
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets.Add.Name = "KatsayilarVektoru"
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets.Add.Name = "VA"
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets.Add.Name = "Karalama"
                Globals.ThisAddIn.Application.ActiveWorkbook.Sheets.Add.Name = "DesenMatrisiKopyasi"
            Catch ex As Exception
                System.Media.SystemSounds.Exclamation.Play()
                Bildirim("Sayfalardan biri ya da birkaçı hala açık olabilir. Asistanı yeniden başaltmanız çözüm olabilir... ")
                OlayMesajiEkle("Sayfalardan biri ya da birkaçı hala açık olabilir. Asistanı yeniden başaltmanız çözüm olabilir... ")
                Exit Sub
            End Try
        End If

        ' Turning off alerts stops Excel from asking for confirmation before the delete; they are
        ' turned back on right after it.
        Globals.ThisAddIn.Application.DisplayAlerts = False
        Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Delete()
        Globals.ThisAddIn.Application.DisplayAlerts = True
        ' "VeriSayfasi" is deleted and added again, so it starts empty.
        Globals.ThisAddIn.Application.ActiveWorkbook.Sheets.Add.Name = "VeriSayfasi"
        Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Activate

        SmartDoEvents()

        ' Returns to the sheet that was first in the workbook before the working sheets were
        ' added.
        Globals.ThisAddIn.Application.ActiveWorkbook.Worksheets(activeSheetName).Activate()

        ' Although named as a row, this is the column number: Cells(1, rowIndex) walks along row 1
        ' from column A.
        Dim rowIndex As Integer = 1 'Veri sayfasindaki sutun bilgilerini almak icin 

        'Burada ListBoxVeriSayfasiSutunlari na veri sayfasindaki sutunlari yukluyorum
        '.Cells(1, rowIndex) A1,B1,.... C1 gibi
        Do While True
            sutunSayfasi = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets("VeriSayfasi").Cells(1, rowIndex).Value
            ' An empty cell returns Nothing, which equals "" in this comparison, so the scan stops
            ' at the first empty header cell; 65000 is an upper limit on the number of columns
            ' scanned.
            If sutunSayfasi = "" Then Exit Do
            ListBoxVeriSayfasiSutunlari.Items.Add(sutunSayfasi)
            rowIndex += 1
            If rowIndex > 65000 Then Exit Do
        Loop
        SmartDoEvents()


        sheetCount = Globals.ThisAddIn.Application.ActiveWorkbook.Sheets.Count

        ' Every sheet whose name is not one of the add-in's working sheets is listed as a possible
        ' source sheet.
        For i = 1 To sheetCount
            If Globals.ThisAddIn.Application.ActiveWorkbook.Sheets(i).Name = "Karalama" Then
            ElseIf Globals.ThisAddIn.Application.ActiveWorkbook.Sheets(i).Name = "VeriSayfasi" Then
            ElseIf Globals.ThisAddIn.Application.ActiveWorkbook.Sheets(i).Name = "DesenMatrisi" Then
            ElseIf Globals.ThisAddIn.Application.ActiveWorkbook.Sheets(i).Name = "DusukDesenMatrisi" Then
            ElseIf Globals.ThisAddIn.Application.ActiveWorkbook.Sheets(i).Name = "DusukDesenMatrisiTersi" Then
            ElseIf Globals.ThisAddIn.Application.ActiveWorkbook.Sheets(i).Name = "KatsayilarVektoru" Then
            ElseIf Globals.ThisAddIn.Application.ActiveWorkbook.Sheets(i).Name = "VA" Then
            ElseIf Globals.ThisAddIn.Application.ActiveWorkbook.Sheets(i).Name = "DesenMatrisiKopyasi" Then
            ElseIf Globals.ThisAddIn.Application.ActiveWorkbook.Sheets(i).Name = "Siralama" Then
            Else
                ListBoxKaynakCalismaSayfalari.Items.Add(Globals.ThisAddIn.Application.ActiveWorkbook.Sheets(i).Name)

            End If
        Next
        SmartDoEvents()
        OlayMesajiEkle("İşlemler")
        OlayMesajiEkle("Verilerinizin olduğu sayfayı belirleyin ve onaylayın.")

        ' Selecting the last entry keeps the newest event message in view.
        ListBoxOlaylar.SelectedIndex = ListBoxOlaylar.Items.Count - 1

        Globals.ThisAddIn.Application.DisplayStatusBar = True
        Globals.ThisAddIn.Application.ActiveWindow.Zoom = 80
        Globals.ThisAddIn.Application.ActiveWindow.WindowState = Excel.XlWindowState.xlMaximized

        ' The form is hidden and shown again, with SmartDoEvents calls between and after.
        Me.Hide()
        SmartDoEvents()
        Me.Show()
        SmartDoEvents()

    End Sub

    ''' <summary>
    ''' Removes any AutoFilter from the named sheet if the sheet exists; the cast assumes it is a
    ''' worksheet.
    ''' </summary>
    Private Sub FiltreyiKaldirEgerVarsa(sheetName As String)
        If Not wsExists(sheetName) Then
            Return
        End If

        Dim ws As Excel.Worksheet = CType(Globals.ThisAddIn.Application.ActiveWorkbook.Sheets(sheetName), Excel.Worksheet)
        If ws.AutoFilterMode Then
            Try
                ' ShowAllData throws when no rows are hidden by the filter, so the error is
                ' ignored and the filter is turned off either way.
                ws.ShowAllData() ' Filtreleri sil
            Catch
                ' Filtrede görünmeyen satır yoksa bu hata normaldir; önemli değil, sonra filtreyi kaldırıyoruz
            End Try
            ws.AutoFilterMode = False ' Filtreyi kapat
        End If
    End Sub
    ''' <summary>
    ''' Stores the chosen sheet name, empties the column and categorical-factor lists, and on the
    ''' first call switches the form to the detailed layout.
    ''' </summary>
    Private Sub ButtonCalismaSayfasiniGetir_Click(sender As Object, e As EventArgs) Handles ButtonCalismaSayfasiniGetir.Click
        ' With nothing selected, the handler only shows a message and leaves the form unchanged.
        If ListBoxKaynakCalismaSayfalari.SelectedIndex < 0 Then
            MsgBox("Lütfen listeden bir çalışma sayfası seçin.")
            Exit Sub
        End If

        TextBoxVeriSayfasi.Text = ListBoxKaynakCalismaSayfalari.Items(ListBoxKaynakCalismaSayfalari.SelectedIndex)
        ListBoxVeriSayfasiSutunlari.Items.Clear()
        ListBoxKategorikEtkenler.Items.Clear()

        ' Arayüzü detaylı görünüme geçir
        If Not DetayliGorunumAcik Then
            DetayliGorunumAcik = True
            ' Applies each control's stored detailed-view visibility, then enlarges the form to
            ' its full size.
            For Each kvp In KontrolGorunurlukleri
                kvp.Key.Visible = kvp.Value
            Next
            ClientSize = TamFormBoyutu
        End If
    End Sub
End Class  'Class
