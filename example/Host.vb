' The host's part, which Excel plays for the add-in: loads CSV files (named on the command line) as
' sheets of a workbook of the stand-in Excel, starts ThisAddIn so that it builds its ribbon, and
' shows the ribbon's buttons beside a grid of the active workbook's sheets, refreshed as the add-in
' writes. With --out DIR every sheet is written there as CSV when the window closes.
Imports System.IO
Imports Excel = Microsoft.Office.Interop.Excel

''' <summary>
''' Runs ThisAddIn outside Excel against the workbook held in App. Main loads each CSV argument into
''' a sheet, starts the add-in, and turns every RibbonButton of its ribbon into a WinForms button
''' that calls PerformClick. Yenile redraws the grid whenever the timer ticks or the sheet list
''' changes, and it reads cells through Oku. With --out, Yaz writes every sheet through Oku when the
''' window closes.
''' </summary>
Public Module Host
    ''' <summary>
    ''' Polls once a second because the workbook raises no change events, so this is how the grid
    ''' catches what the add-in writes.
    ''' </summary>
    Private WithEvents Zamanlayici As New Timer() With {.Interval = 1000}
    Private ReadOnly SayfaSecimi As New ComboBox() With {.Dock = DockStyle.Top, .DropDownStyle = ComboBoxStyle.DropDownList}
    Private ReadOnly Tablo As New DataGridView() With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False}
    Private App As Excel.Application

    <STAThread>
    Public Sub Main(args As String())
        Dim cikti As String = Nothing
        App = New Excel.Application()
        Dim kitap = App.Workbooks.Add()
        Dim ilk As Excel.Worksheet = Nothing
        For i = 0 To args.Length - 1
            If args(i) = "--out" Then
                i += 1
                cikti = args(i)
                Continue For
            End If
            ' The first file reuses the sheet a new workbook starts with; each later one is added
            ' with Sheets.Add and named after its file.
            Dim sayfa As Excel.Worksheet = If(ilk Is Nothing, CType(kitap.Sheets(1), Excel.Worksheet), CType(kitap.Sheets.Add(), Excel.Worksheet))
            sayfa.Name = Path.GetFileNameWithoutExtension(args(i))
            Dim satirlar = File.ReadAllLines(args(i))
            For r = 0 To satirlar.Length - 1
                ' Fields are split on every comma with no quoting, and empty fields are skipped so
                ' their cells stay empty.
                Dim alanlar = satirlar(r).Split(","c)
                For c = 0 To alanlar.Length - 1
                    If alanlar(c) <> "" Then sayfa.Cells(r + 1, c + 1).Value = alanlar(c)
                Next
            Next
            If ilk Is Nothing Then ilk = sayfa
        Next
        If ilk IsNot Nothing Then ilk.Activate()

        Dim eklenti As New ThisAddIn(App)
        eklenti.Start()

        Dim pencere As New Form() With {.Text = "Excel (stand-in)", .Width = 1000, .Height = 650}
        Dim serit As New FlowLayoutPanel() With {.Dock = DockStyle.Top, .AutoSize = True}
        For Each sekme In eklenti.Ribbon.Tabs
            serit.Controls.Add(New Label() With {.Text = sekme.Label, .AutoSize = True, .Font = New Drawing.Font(pencere.Font, Drawing.FontStyle.Bold)})
            For Each grup In sekme.Groups
                Dim kutu As New GroupBox() With {.Text = grup.Label, .AutoSize = True, .AutoSizeMode = AutoSizeMode.GrowAndShrink}
                Dim dugmeler As New FlowLayoutPanel() With {.Location = New Drawing.Point(3, 16), .AutoSize = True}
                For Each oge In grup.Items.OfType(Of Microsoft.Office.Tools.Ribbon.RibbonButton)()
                    Dim dugme As New Button() With {.Text = oge.Label, .AutoSize = True}
                    ' Each click runs the add-in's own handler through PerformClick; oge is a
                    ' fresh variable on each pass, so each button keeps its own item.
                    AddHandler dugme.Click, Sub() oge.PerformClick()
                    dugmeler.Controls.Add(dugme)
                Next
                kutu.Controls.Add(dugmeler)
                serit.Controls.Add(kutu)
            Next
        Next
        pencere.Controls.Add(Tablo)
        pencere.Controls.Add(SayfaSecimi)
        pencere.Controls.Add(serit)
        AddHandler SayfaSecimi.SelectedIndexChanged, Sub() Yenile()
        ' SelectionChangeCommitted fires only on a user's choice, so the selection Yenile sets in
        ' code does not switch the active sheet.
        AddHandler SayfaSecimi.SelectionChangeCommitted, Sub() CType(App.ActiveWorkbook.Sheets(SayfaSecimi.SelectedItem), Excel.Worksheet).Activate()
        AddHandler pencere.FormClosing, Sub() If cikti IsNot Nothing Then Yaz(cikti)
        Zamanlayici.Start()
        Yenile()
        Application.Run(pencere)
    End Sub

    Private Sub Zamanlayici_Tick(sender As Object, e As EventArgs) Handles Zamanlayici.Tick
        Yenile()
    End Sub

    ''' <summary>Lists the active workbook's sheets and shows the chosen one (the active one at first).</summary>
    Private Sub Yenile()
        Dim kitap = App.ActiveWorkbook
        Dim adlar = kitap.Sheets.Cast(Of Excel.Worksheet)().Select(Function(s) s.Name).ToArray()
        ' When the sheet names have changed, the list is rebuilt and the method returns; setting
        ' SelectedItem raises SelectedIndexChanged, which calls Yenile again to fill the grid.
        If Not adlar.SequenceEqual(SayfaSecimi.Items.Cast(Of String)()) Then
            Dim secili = If(SayfaSecimi.SelectedItem, CType(kitap.ActiveSheet, Excel.Worksheet).Name)
            SayfaSecimi.Items.Clear()
            SayfaSecimi.Items.AddRange(adlar)
            ' If the chosen sheet no longer exists, for example after the add-in deletes it, the
            ' first sheet is chosen instead.
            SayfaSecimi.SelectedItem = If(adlar.Contains(secili), secili, adlar(0))
            Return
        End If
        Dim hucreler = Oku(CType(kitap.Sheets(SayfaSecimi.SelectedItem), Excel.Worksheet))
        Dim sutunlar = Math.Max(1, hucreler.GetLength(1))
        If sutunlar < Tablo.ColumnCount AndAlso Tablo.RowCount > 0 Then Tablo.CurrentCell = Tablo(0, 0)
        Tablo.ColumnCount = sutunlar
        Tablo.RowCount = hucreler.GetLength(0)
        For r = 0 To hucreler.GetLength(0) - 1
            For c = 0 To hucreler.GetLength(1) - 1
                Tablo.Rows(r).Cells(c).Value = hucreler(r, c)
            Next
        Next
    End Sub

    Private Function Oku(sayfa As Excel.Worksheet) As String(,)
        Dim alan = sayfa.UsedRange
        ' The array starts at A1 whatever UsedRange covers, with one row and column per used row
        ' and column; values become text in the invariant culture, so 1.5 reads "1.5" on any
        ' locale.
        Dim hucreler(alan.Rows.Count - 1, alan.Columns.Count - 1) As String
        For r = 1 To alan.Rows.Count
            For c = 1 To alan.Columns.Count
                hucreler(r - 1, c - 1) = Convert.ToString(sayfa.Cells(r, c).Value, Globalization.CultureInfo.InvariantCulture)
            Next
        Next
        Return hucreler
    End Function

    Private Sub Yaz(klasor As String)
        Directory.CreateDirectory(klasor)
        For Each sayfa In App.ActiveWorkbook.Sheets.Cast(Of Excel.Worksheet)()
            Dim hucreler = Oku(sayfa)
            Dim satirlar = Enumerable.Range(0, hucreler.GetLength(0)).Select(Function(r) String.Join(",", Enumerable.Range(0, hucreler.GetLength(1)).Select(Function(c) hucreler(r, c))))
            File.WriteAllLines(Path.Combine(klasor, sayfa.Name & ".csv"), satirlar)
        Next
    End Sub
End Module
