' Stand-in for Excel's object model (Microsoft.Office.Interop.Excel), which is not to be had here:
' an in-memory Application -> Workbooks -> Workbook -> Sheets -> Worksheet -> Range model with the
' members the add-in calls, so that its code reads and writes worksheets as it does inside Excel.
Imports System.Globalization
Imports System.Runtime.InteropServices

Namespace Microsoft.Office.Interop.Excel

    ''' <summary>
    ''' Keeps each worksheet's cells in a dictionary keyed by position, and every Range is a
    ''' rectangle of row and column bounds over that dictionary, so reads and writes go straight to
    ''' the sheet's Hucreler. Application, Workbook and Worksheet hold the active workbook, sheet
    ''' and selection. Copy leaves its cells on the Application for PasteSpecial, and the sheet's
    ''' AutoFilter decides which rows SpecialCells and Copy leave out.
    ''' </summary>
    Public Enum XlDirection
        xlDown = -4121
        xlToLeft = -4159
        xlToRight = -4161
        xlUp = -4162
    End Enum

    Public Enum XlLookAt
        xlWhole = 1
        xlPart = 2
    End Enum

    Public Enum XlFindLookIn
        xlValues = -4163
    End Enum

    Public Enum XlSearchDirection
        xlNext = 1
    End Enum

    Public Enum XlSearchOrder
        xlByColumns = 2
    End Enum

    Public Enum XlRgbColor
        rgbDarkBlue = 9109504
    End Enum

    Public Enum XlWindowState
        xlMaximized = -4137
    End Enum

    Public Enum XlVAlign
        xlVAlignBottom = -4107
    End Enum

    Public Enum XlHAlign
        xlHAlignCenter = -4108
    End Enum

    Public Enum XlColorIndex
        xlColorIndexNone = -4142
    End Enum

    Public Enum XlCellType
        xlCellTypeVisible = 12
    End Enum

    Public Class Application
        Public ReadOnly Property Workbooks As Workbooks
        Public ReadOnly Property ActiveWindow As New Window()
        Public ReadOnly Property WorksheetFunction As New WorksheetFunction()
        Public Property ScreenUpdating As Boolean = True
        Public Property DisplayAlerts As Boolean = True
        Public Property DisplayStatusBar As Boolean = True
        Public Property Interactive As Boolean = True
        Public Property EnableEvents As Boolean = True
        Public Property Hwnd As Integer
        Friend Property ActiveWorkbookOf As Workbook
        ''' <summary>What Copy took, pasted by Paste and PasteSpecial.</summary>
        Friend Property Pano As List(Of Tuple(Of Integer, Integer, Cell))
        ''' <summary>Find keeps its LookAt for the next call, as Excel does.</summary>
        Friend Property SonLookAt As XlLookAt = XlLookAt.xlPart

        Public Sub New()
            Workbooks = New Workbooks(Me)
        End Sub

        Public ReadOnly Property Application As Application
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property ActiveWorkbook As Workbook
            Get
                Return ActiveWorkbookOf
            End Get
        End Property

        Public ReadOnly Property ActiveSheet As Object
            Get
                Return If(ActiveWorkbookOf Is Nothing, Nothing, ActiveWorkbookOf.ActiveSheet)
            End Get
        End Property

        Public ReadOnly Property Selection As Object
            Get
                Dim sayfa As Worksheet = CType(ActiveSheet, Worksheet)
                Return If(sayfa Is Nothing, Nothing, sayfa.Secim)
            End Get
        End Property

        Public ReadOnly Property Worksheets(index As Object) As Object
            Get
                Return ActiveWorkbookOf.Worksheets(index)
            End Get
        End Property
    End Class

    Public Class Window
        Public Property Zoom As Object = 100
        Public Property WindowState As XlWindowState
        Public Property FreezePanes As Boolean
        Public Property SplitRow As Integer
        Public Property SplitColumn As Integer
    End Class

    Public Class Workbooks
        Private ReadOnly _app As Application
        Friend ReadOnly Liste As New List(Of Workbook)

        Friend Sub New(app As Application)
            _app = app
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Liste.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Object) As Workbook
            Get
                Return Liste(CInt(index) - 1)
            End Get
        End Property

        ''' <summary>A new workbook with one empty sheet, made active.</summary>
        Public Function Add() As Workbook
            Dim kitap As New Workbook(_app, "Kitap" & (Liste.Count + 1))
            Liste.Add(kitap)
            kitap.Activate()
            Return kitap
        End Function
    End Class

    Public Class Workbook
        Public ReadOnly Property Application As Application
        Public Property Name As String
        Public ReadOnly Property Sheets As Sheets
        Friend Property ActiveSheetOf As Worksheet

        Friend Sub New(app As Application, ad As String)
            Application = app
            Name = ad
            Sheets = New Sheets(Me)
            ActiveSheetOf = Sheets.Ekle(0, "Sayfa1")
        End Sub

        Public ReadOnly Property Worksheets As Sheets
            Get
                Return Sheets
            End Get
        End Property

        Public ReadOnly Property ActiveSheet As Object
            Get
                Return ActiveSheetOf
            End Get
        End Property

        Public Sub Activate()
            Application.ActiveWorkbookOf = Me
        End Sub

        Public Sub Close(Optional SaveChanges As Object = Nothing)
            ' SaveChanges is ignored and nothing is saved or asked; Excel saves the workbook when
            ' SaveChanges is True.
            Application.Workbooks.Liste.Remove(Me)
            If Application.ActiveWorkbookOf Is Me Then Application.ActiveWorkbookOf = Application.Workbooks.Liste.LastOrDefault()
        End Sub
    End Class

    Public Class Sheets
        Implements IEnumerable
        Private ReadOnly _kitap As Workbook
        Friend ReadOnly Liste As New List(Of Worksheet)

        Friend Sub New(kitap As Workbook)
            _kitap = kitap
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Liste.Count
            End Get
        End Property

        ''' <summary>By name (any case) or 1-based position; a missing sheet throws as in Excel.</summary>
        Default Public ReadOnly Property Item(index As Object) As Object
            Get
                Dim sayfa As Worksheet
                If TypeOf index Is String Then
                    sayfa = Bul(CStr(index))
                Else
                    Dim sira As Integer = CInt(index)
                    sayfa = If(sira >= 1 AndAlso sira <= Liste.Count, Liste(sira - 1), Nothing)
                End If
                If sayfa Is Nothing Then Throw New COMException("Subscript out of range", &H8002000B)
                Return sayfa
            End Get
        End Property

        Friend Function Bul(ad As String) As Worksheet
            Return Liste.FirstOrDefault(Function(s) String.Equals(s.Name, ad, StringComparison.OrdinalIgnoreCase))
        End Function

        ''' <summary>A new sheet before the active one, made active.</summary>
        Public Function Add(Optional Before As Object = Nothing, Optional After As Object = Nothing, Optional Count As Object = Nothing, Optional Type As Object = Nothing) As Object
            ' Before, After, Count and Type are ignored: the sheet always goes before the active
            ' one, whereas Excel places it by Before or After and adds Count sheets.
            Dim yer As Integer = Math.Max(0, Liste.IndexOf(_kitap.ActiveSheetOf))
            Dim numara As Integer = Liste.Count + 1
            Do While Bul("Sayfa" & numara) IsNot Nothing
                numara += 1
            Loop
            Dim sayfa As Worksheet = Ekle(yer, "Sayfa" & numara)
            sayfa.Activate()
            Return sayfa
        End Function

        Friend Function Ekle(yer As Integer, ad As String) As Worksheet
            Dim sayfa As New Worksheet(_kitap, ad)
            Liste.Insert(yer, sayfa)
            Return sayfa
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Liste.ToList().GetEnumerator()
        End Function
    End Class

    ''' <summary>One cell's value and its formats (font, fill, number format, alignment).</summary>
    Public Class Cell
        Public Value As Object
        Public ReadOnly Bicim As New Dictionary(Of String, Object)

        Friend Function Kopya() As Cell
            Dim yeni As New Cell With {.Value = Value}
            For Each kv In Bicim
                yeni.Bicim(kv.Key) = kv.Value
            Next
            Return yeni
        End Function
    End Class

    Public Class Worksheet
        Public Const SatirSayisi As Integer = 1048576
        Public Const SutunSayisi As Integer = 16384

        Public ReadOnly Property Parent As Workbook
        Private _ad As String
        ''' <summary>Cells keyed by (row - 1) * 16384 + (column - 1).</summary>
        Friend ReadOnly Hucreler As New Dictionary(Of Long, Cell)
        Friend Property Secim As Range
        Friend Property Filtre As AutoFilter
        Public Property StandardHeight As Object = 15

        Friend Sub New(kitap As Workbook, ad As String)
            Parent = kitap
            _ad = ad
            Secim = Alan(1, 1, 1, 1)
        End Sub

        Public Property Name As String
            Get
                Return _ad
            End Get
            Set(value As String)
                Dim baska As Worksheet = Parent.Sheets.Bul(value)
                If baska IsNot Nothing AndAlso baska IsNot Me Then Throw New COMException("That name is already taken. Try a different one.")
                _ad = value
            End Set
        End Property

        Friend Function Alan(r1 As Integer, c1 As Integer, r2 As Integer, c2 As Integer, Optional tur As RangeTuru = RangeTuru.Hucreler) As Range
            Return New Range(Me, Math.Min(r1, r2), Math.Min(c1, c2), Math.Max(r1, r2), Math.Max(c1, c2), tur)
        End Function

        Friend Shared Function Anahtar(satir As Integer, sutun As Integer) As Long
            Return CLng(satir - 1) * SutunSayisi + (sutun - 1)
        End Function

        Friend Function Deger(satir As Integer, sutun As Integer) As Object
            Dim h As Cell = Nothing
            Return If(Hucreler.TryGetValue(Anahtar(satir, sutun), h), h.Value, Nothing)
        End Function

        Friend Function HucreAl(satir As Integer, sutun As Integer) As Cell
            Dim k As Long = Anahtar(satir, sutun)
            Dim h As Cell = Nothing
            If Not Hucreler.TryGetValue(k, h) Then
                h = New Cell()
                Hucreler(k) = h
            End If
            Return h
        End Function

        ''' <summary>Filled cells as (row, column, value), in no order.</summary>
        Friend Iterator Function Dolular() As IEnumerable(Of Tuple(Of Integer, Integer, Cell))
            For Each kv In Hucreler.ToList()
                If kv.Value.Value IsNot Nothing Then Yield Tuple.Create(CInt(kv.Key \ SutunSayisi) + 1, CInt(kv.Key Mod SutunSayisi) + 1, kv.Value)
            Next
        End Function

        Friend Function SonSatir() As Integer
            Return Dolular().Select(Function(t) t.Item1).DefaultIfEmpty(0).Max()
        End Function

        Friend Function SonSutun() As Integer
            Return Dolular().Select(Function(t) t.Item2).DefaultIfEmpty(0).Max()
        End Function

        ''' <summary>A row hidden by the sheet's AutoFilter.</summary>
        Friend Function Gizli(satir As Integer) As Boolean
            Return Filtre IsNot Nothing AndAlso Filtre.Gizler(satir)
        End Function

        Public ReadOnly Property Cells As Range
            Get
                Return Alan(1, 1, SatirSayisi, SutunSayisi)
            End Get
        End Property

        Public ReadOnly Property Rows As Range
            Get
                Return Alan(1, 1, SatirSayisi, SutunSayisi, RangeTuru.Satirlar)
            End Get
        End Property

        Public ReadOnly Property Columns As Range
            Get
                Return Alan(1, 1, SatirSayisi, SutunSayisi, RangeTuru.Sutunlar)
            End Get
        End Property

        ''' <summary>The used area, from A1 to the last filled row and column.</summary>
        Public ReadOnly Property UsedRange As Range
            Get
                Return Alan(1, 1, Math.Max(1, SonSatir()), Math.Max(1, SonSutun()))
            End Get
        End Property

        ''' <summary>An address ("A1", "A1:C9", "C:C", "1:1") or two corners (addresses or ranges).
        ''' Assigning to it sets its Value, as Excel's default member does.</summary>
        Public Property Range(Cell1 As Object, Optional Cell2 As Object = Nothing) As Object
            Get
                Dim a As Range = If(TypeOf Cell1 Is Range, CType(Cell1, Range), Adres(CStr(Cell1)))
                If Cell2 Is Nothing Then Return a
                Dim b As Range = If(TypeOf Cell2 Is Range, CType(Cell2, Range), Adres(CStr(Cell2)))
                Return Alan(Math.Min(a.R1, b.R1), Math.Min(a.C1, b.C1), Math.Max(a.R2, b.R2), Math.Max(a.C2, b.C2))
            End Get
            Set(deger As Object)
                CType(Range(Cell1, Cell2), Range).Value = deger
            End Set
        End Property

        Friend Function Adres(metin As String) As Range
            Dim parcalar() As String = metin.Replace("$", "").ToUpperInvariant().Split(":"c)
            Dim bas = Konum(parcalar(0), True)
            Dim son = Konum(parcalar(parcalar.Length - 1), False)
            Return Alan(bas.Item1, bas.Item2, son.Item1, son.Item2)
        End Function

        ''' <summary>"B7" gives (7, 2); a bare column or row takes the sheet's edge for the missing part.</summary>
        Private Shared Function Konum(metin As String, bas As Boolean) As Tuple(Of Integer, Integer)
            Dim sutun As Integer = 0, i As Integer = 0
            Do While i < metin.Length AndAlso Char.IsLetter(metin(i))
                sutun = sutun * 26 + (AscW(metin(i)) - 64)
                i += 1
            Loop
            Dim satir As Integer = If(i < metin.Length, Integer.Parse(metin.Substring(i), CultureInfo.InvariantCulture), If(bas, 1, SatirSayisi))
            If sutun = 0 Then sutun = If(bas, 1, SutunSayisi)
            Return Tuple.Create(satir, sutun)
        End Function

        Public Sub Activate()
            Parent.ActiveSheetOf = Me
            Parent.Activate()
        End Sub

        Public Sub [Select](Optional Replace As Object = Nothing)
            Activate()
        End Sub

        ''' <summary>Removes the sheet; the one beside it becomes active.</summary>
        Public Sub Delete()
            ' No alert is shown, and even the last sheet can be deleted, which leaves no active
            ' sheet; Excel refuses to delete a workbook's only visible sheet.
            Dim liste = Parent.Sheets.Liste
            Dim yer As Integer = liste.IndexOf(Me)
            liste.Remove(Me)
            If Parent.ActiveSheetOf Is Me Then Parent.ActiveSheetOf = If(liste.Count = 0, Nothing, liste(Math.Min(yer, liste.Count - 1)))
        End Sub

        ''' <summary>Pastes what was copied at the sheet's selection.</summary>
        Public Sub Paste(Optional Destination As Object = Nothing, Optional Link As Object = Nothing)
            ' Destination and Link are ignored and the paste always lands at the sheet's
            ' selection; Excel pastes at Destination when it is given.
            Secim.PasteSpecial()
        End Sub

        Public ReadOnly Property AutoFilter As AutoFilter
            Get
                Return Filtre
            End Get
        End Property

        Public Property AutoFilterMode As Boolean
            Get
                Return Filtre IsNot Nothing
            End Get
            Set(value As Boolean)
                If Not value Then Filtre = Nothing
            End Set
        End Property

        Public Sub ShowAllData()
            If Filtre Is Nothing OrElse Filtre.Kosullar.Count = 0 Then Throw New COMException("ShowAllData method of Worksheet class failed")
            Filtre.Kosullar.Clear()
        End Sub
    End Class

    ''' <summary>The filter on a sheet: its range and, by field, the value a row must show.</summary>
    Public Class AutoFilter
        Public ReadOnly Property Range As Range
        Friend ReadOnly Kosullar As New Dictionary(Of Integer, String)

        Friend Sub New(alan As Range)
            Range = alan
        End Sub

        Friend Function Gizler(satir As Integer) As Boolean
            If satir <= Range.R1 OrElse satir > Range.R2 Then Return False
            For Each kv In Kosullar
                Dim deger As Object = Range.Sayfa.Deger(satir, Range.C1 + kv.Key - 1)
                If Not String.Equals(If(deger Is Nothing, "", CStr(deger).Trim()), kv.Value.Trim().TrimStart("="c), StringComparison.CurrentCultureIgnoreCase) Then Return True
            Next
            Return False
        End Function
    End Class

    Public Enum RangeTuru
        Hucreler
        Satirlar
        Sutunlar
    End Enum

    ''' <summary>A rectangle of one sheet; Rows and Columns give the same cells counted by row or column.</summary>
    Public Class Range
        Implements IEnumerable

        Friend ReadOnly Sayfa As Worksheet
        Friend ReadOnly R1, C1, R2, C2 As Integer
        Friend ReadOnly Tur As RangeTuru
        ''' <summary>Set by SpecialCells(xlCellTypeVisible): rows hidden by the filter are left out.</summary>
        Friend GorunenSadece As Boolean

        Friend Sub New(sayfa As Worksheet, r1 As Integer, c1 As Integer, r2 As Integer, c2 As Integer, tur As RangeTuru)
            Me.Sayfa = sayfa
            Me.R1 = r1 : Me.C1 = c1 : Me.R2 = r2 : Me.C2 = c2
            Me.Tur = tur
        End Sub

        Private ReadOnly Property App As Application
            Get
                Return Sayfa.Parent.Application
            End Get
        End Property

        Public ReadOnly Property Worksheet As Worksheet
            Get
                Return Sayfa
            End Get
        End Property

        Public ReadOnly Property Row As Integer
            Get
                Return R1
            End Get
        End Property

        Public ReadOnly Property Column As Integer
            Get
                Return C1
            End Get
        End Property

        Private Function Satirlar() As IEnumerable(Of Integer)
            Return Enumerable.Range(R1, R2 - R1 + 1).Where(Function(r) Not (GorunenSadece AndAlso Sayfa.Gizli(r)))
        End Function

        Private Function SatirAdedi() As Integer
            If Not GorunenSadece Then Return R2 - R1 + 1
            Return R2 - R1 + 1 - Enumerable.Range(R1, Math.Max(0, Math.Min(R2, Sayfa.SonSatir()) - R1 + 1)).Count(Function(r) Sayfa.Gizli(r))
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Select Case Tur
                    Case RangeTuru.Satirlar : Return SatirAdedi()
                    Case RangeTuru.Sutunlar : Return C2 - C1 + 1
                    Case Else : Return SatirAdedi() * (C2 - C1 + 1)
                End Select
            End Get
        End Property

        ''' <summary>Item(row, column) relative to the corner; Item(i) the i-th row, column or cell; Item("1:1") an address.</summary>
        Default Public Property Item(RowIndex As Object, Optional ColumnIndex As Object = Nothing) As Object
            Get
                If TypeOf RowIndex Is String Then Return Sayfa.Adres(CStr(RowIndex))
                Dim i As Integer = CInt(RowIndex)
                If ColumnIndex IsNot Nothing Then Return Sayfa.Alan(R1 + i - 1, C1 + CInt(ColumnIndex) - 1, R1 + i - 1, C1 + CInt(ColumnIndex) - 1)
                Select Case Tur
                    Case RangeTuru.Satirlar : Return Sayfa.Alan(R1 + i - 1, C1, R1 + i - 1, C2)
                    Case RangeTuru.Sutunlar : Return Sayfa.Alan(R1, C1 + i - 1, R2, C1 + i - 1)
                    Case Else
                        Dim genislik As Integer = C2 - C1 + 1
                        Dim r As Integer = R1 + (i - 1) \ genislik, c As Integer = C1 + (i - 1) Mod genislik
                        Return Sayfa.Alan(r, c, r, c)
                End Select
            End Get
            Set(value As Object)
                CType(Item(RowIndex, ColumnIndex), Range).Value = value
            End Set
        End Property

        Public ReadOnly Property Cells As Range
            Get
                Return Kopya(RangeTuru.Hucreler)
            End Get
        End Property

        Public ReadOnly Property Rows As Range
            Get
                Return Kopya(RangeTuru.Satirlar)
            End Get
        End Property

        Public ReadOnly Property Columns As Range
            Get
                Return Kopya(RangeTuru.Sutunlar)
            End Get
        End Property

        Private Function Kopya(tur As RangeTuru) As Range
            Return New Range(Sayfa, R1, C1, R2, C2, tur) With {.GorunenSadece = GorunenSadece}
        End Function

        Public ReadOnly Property EntireColumn As Range
            Get
                Return Sayfa.Alan(1, C1, Worksheet.SatirSayisi, C2, RangeTuru.Sutunlar)
            End Get
        End Property

        Public ReadOnly Property EntireRow As Range
            Get
                Return Sayfa.Alan(R1, 1, R2, Worksheet.SutunSayisi, RangeTuru.Satirlar)
            End Get
        End Property

        Public Function SpecialCells(Type As XlCellType, Optional Value As Object = Nothing) As Range
            ' Type and Value are ignored, so every call gives the visible cells, and a range comes
            ' back even when there are none; Excel throws when SpecialCells finds no cells.
            Dim gorunen As Range = Kopya(Tur)
            gorunen.GorunenSadece = True
            Return gorunen
        End Function

        ''' <summary>Filled cells of the range, row by row, without rows the filter hides where only visible cells count.</summary>
        Friend Function Dolular() As List(Of Tuple(Of Integer, Integer, Cell))
            Return Sayfa.Dolular().Where(Function(t) t.Item1 >= R1 AndAlso t.Item1 <= R2 AndAlso t.Item2 >= C1 AndAlso t.Item2 <= C2 AndAlso Not (GorunenSadece AndAlso Sayfa.Gizli(t.Item1))).
                OrderBy(Function(t) t.Item1).ThenBy(Function(t) t.Item2).ToList()
        End Function

        ''' <summary>The range cut to the sheet's used area, for work on every cell of a whole row or column.</summary>
        Private Iterator Function SinirliHucreler() As IEnumerable(Of Tuple(Of Integer, Integer))
            Dim sonR As Integer = Math.Min(R2, Math.Max(R1, Sayfa.SonSatir())), sonC As Integer = Math.Min(C2, Math.Max(C1, Sayfa.SonSutun()))
            For r As Integer = R1 To sonR
                For c As Integer = C1 To sonC
                    Yield Tuple.Create(r, c)
                Next
            Next
        End Function

        Public Property Value As Object
            Get
                Return Oku(False)
            End Get
            Set(deger As Object)
                Yaz(deger)
            End Set
        End Property

        ''' <summary>As Value, with dates as serial numbers.</summary>
        Public Property Value2 As Object
            Get
                Return Oku(True)
            End Get
            Set(deger As Object)
                Yaz(deger)
            End Set
        End Property

        ''' <summary>Set to a 2-D array (the result of MInverse or MMult), it stores those values.</summary>
        Public Property FormulaArray As Object
            Get
                Return Oku(False)
            End Get
            Set(deger As Object)
                Yaz(deger)
            End Set
        End Property

        Private Function Oku(seriTarih As Boolean) As Object
            Dim donustur = Function(d As Object) If(seriTarih AndAlso TypeOf d Is Date, CType(d, Date).ToOADate(), d)
            If R1 = R2 AndAlso C1 = C2 Then Return donustur(Sayfa.Deger(R1, C1))
            Dim dizi As Array = Array.CreateInstance(GetType(Object), {R2 - R1 + 1, C2 - C1 + 1}, {1, 1})
            For Each t In Dolular()
                dizi.SetValue(donustur(t.Item3.Value), t.Item1 - R1 + 1, t.Item2 - C1 + 1)
            Next
            Return dizi
        End Function

        ''' <summary>An array fills the cells from the corner; a single value goes to every cell.</summary>
        Private Sub Yaz(deger As Object)
            If TypeOf deger Is Range Then deger = CType(deger, Range).Value
            If TypeOf deger Is Array Then
                Dim dizi As Array = CType(deger, Array)
                If dizi.Rank = 1 Then
                    For j As Integer = 0 To dizi.Length - 1
                        ' A one-row array is written along the first row only, running past the
                        ' range's right edge when it is longer; Excel writes it into every row of
                        ' the range and drops values beyond the range's width.
                        HucreyeYaz(R1, C1 + j, dizi.GetValue(dizi.GetLowerBound(0) + j))
                    Next
                Else
                    For i As Integer = 0 To Math.Min(dizi.GetLength(0), R2 - R1 + 1) - 1
                        For j As Integer = 0 To Math.Min(dizi.GetLength(1), C2 - C1 + 1) - 1
                            HucreyeYaz(R1 + i, C1 + j, dizi.GetValue(dizi.GetLowerBound(0) + i, dizi.GetLowerBound(1) + j))
                        Next
                    Next
                End If
            Else
                ' A single value reaches only the cells inside the used area, so a whole column or
                ' row is not filled to the sheet's edge as it is in Excel.
                For Each t In SinirliHucreler()
                    HucreyeYaz(t.Item1, t.Item2, deger)
                Next
            End If
        End Sub

        ''' <summary>Numbers are kept as Double and numeric text becomes a number, as when Excel takes a value.</summary>
        Private Sub HucreyeYaz(satir As Integer, sutun As Integer, deger As Object)
            Dim sayi As Double
            If TypeOf deger Is String AndAlso CStr(deger) = "" Then deger = Nothing
            If TypeOf deger Is String AndAlso Double.TryParse(CStr(deger), NumberStyles.Float, CultureInfo.CurrentCulture, sayi) Then deger = sayi
            If deger IsNot Nothing AndAlso (TypeOf deger Is Integer OrElse TypeOf deger Is Long OrElse TypeOf deger Is Short OrElse TypeOf deger Is Single OrElse TypeOf deger Is Decimal OrElse TypeOf deger Is Byte) Then deger = Convert.ToDouble(deger)
            If deger Is Nothing AndAlso Not Sayfa.Hucreler.ContainsKey(Worksheet.Anahtar(satir, sutun)) Then Return
            Sayfa.HucreAl(satir, sutun).Value = deger
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Dim parcalar As New List(Of Range)
            Dim sonR As Integer = Math.Min(R2, Math.Max(R1, Sayfa.SonSatir()))
            ' Enumeration stops at the last filled row, unlike Excel, which visits every cell of
            ' the range.
            For Each r In Satirlar().TakeWhile(Function(x) x <= sonR)
                If Tur = RangeTuru.Satirlar Then
                    parcalar.Add(Sayfa.Alan(r, C1, r, C2))
                Else
                    For c As Integer = C1 To C2
                        parcalar.Add(Sayfa.Alan(r, c, r, c))
                    Next
                End If
            Next
            Return parcalar.GetEnumerator()
        End Function

        ''' <summary>Where Ctrl+arrow lands from the corner cell: the end of a filled run, the next filled cell, or the sheet's edge.</summary>
        Public ReadOnly Property [End](Direction As XlDirection) As Range
            Get
                Dim dikey As Boolean = Direction = XlDirection.xlUp OrElse Direction = XlDirection.xlDown
                Dim adim As Integer = If(Direction = XlDirection.xlUp OrElse Direction = XlDirection.xlToLeft, -1, 1)
                Dim bas As Integer = If(dikey, R1, C1)
                Dim sinir As Integer = If(adim < 0, 1, If(dikey, Worksheet.SatirSayisi, Worksheet.SutunSayisi))
                Dim dolu As New HashSet(Of Integer)(Sayfa.Dolular().Where(Function(t) If(dikey, t.Item2 = C1, t.Item1 = R1)).Select(Function(t) If(dikey, t.Item1, t.Item2)))
                Dim hedef As Integer
                If dolu.Contains(bas) AndAlso dolu.Contains(bas + adim) Then
                    hedef = bas
                    Do While dolu.Contains(hedef + adim)
                        hedef += adim
                    Loop
                Else
                    Dim ileride = dolu.Where(Function(x) (x - bas) * adim > 0)
                    hedef = If(ileride.Any(), If(adim > 0, ileride.Min(), ileride.Max()), sinir)
                End If
                Return If(dikey, Sayfa.Alan(hedef, C1, hedef, C1), Sayfa.Alan(R1, hedef, R1, hedef))
            End Get
        End Property

        ''' <summary>The first cell after the corner whose value matches, wrapping round; Nothing when none does.</summary>
        Public Function Find(What As Object, Optional After As Object = Nothing, Optional LookIn As Object = Nothing, Optional LookAt As Object = Nothing,
                             Optional SearchOrder As Object = Nothing, Optional SearchDirection As Object = Nothing, Optional MatchCase As Object = Nothing) As Range
            ' Only LookAt is kept between calls. After, LookIn, SearchOrder, SearchDirection and
            ' MatchCase are ignored, so the search always runs by rows, ignores case and starts
            ' after the range's own corner; Excel honours these arguments and keeps them for the
            ' next call.
            If LookAt IsNot Nothing Then App.SonLookAt = CType(LookAt, XlLookAt)
            Dim aranan As String = CStr(What)
            Dim adaylar = Dolular().Where(Function(t) If(App.SonLookAt = XlLookAt.xlWhole,
                String.Equals(CStr(t.Item3.Value), aranan, StringComparison.CurrentCultureIgnoreCase),
                CStr(t.Item3.Value).IndexOf(aranan, StringComparison.CurrentCultureIgnoreCase) >= 0)).ToList()
            If adaylar.Count = 0 Then Return Nothing
            Dim sonra = adaylar.FirstOrDefault(Function(t) t.Item1 > R1 OrElse (t.Item1 = R1 AndAlso t.Item2 > C1))
            Dim bulunan = If(sonra, adaylar(0))
            Return Sayfa.Alan(bulunan.Item1, bulunan.Item2, bulunan.Item1, bulunan.Item2)
        End Function

        Public Function [Select]() As Object
            Sayfa.Secim = Me
            Return True
        End Function

        Public Function Activate() As Object
            Sayfa.Secim = Me
            Return True
        End Function

        Public Function Clear() As Object
            For Each k In Sayfa.Hucreler.Keys.ToList()
                Dim r As Integer = CInt(k \ Worksheet.SutunSayisi) + 1, c As Integer = CInt(k Mod Worksheet.SutunSayisi) + 1
                If r >= R1 AndAlso r <= R2 AndAlso c >= C1 AndAlso c <= C2 Then Sayfa.Hucreler.Remove(k)
            Next
            Return True
        End Function

        Public Function AutoFit() As Object
            ' Does nothing; Excel resizes the columns or rows to fit their contents.
            Return True
        End Function

        ''' <summary>Takes the range's filled cells; under a filter only the visible rows, packed together.</summary>
        Public Function Copy(Optional Destination As Object = Nothing) As Object
            Dim gorunenSatirlar = Enumerable.Range(R1, Math.Max(0, Math.Min(R2, Sayfa.SonSatir()) - R1 + 1)).Where(Function(r) Not Sayfa.Gizli(r)).ToList()
            Dim sira As New Dictionary(Of Integer, Integer)
            For i As Integer = 0 To gorunenSatirlar.Count - 1
                sira(gorunenSatirlar(i)) = i
            Next
            App.Pano = Dolular().Where(Function(t) sira.ContainsKey(t.Item1)).Select(Function(t) Tuple.Create(sira(t.Item1), t.Item2 - C1, t.Item3.Kopya())).ToList()
            If Destination IsNot Nothing Then CType(Destination, Range).PasteSpecial()
            Return True
        End Function

        Public Function PasteSpecial(Optional Paste As Object = Nothing, Optional Operation As Object = Nothing, Optional SkipBlanks As Object = Nothing, Optional Transpose As Object = Nothing) As Object
            If App.Pano Is Nothing Then Throw New COMException("PasteSpecial method of Range class failed")
            ' Only filled cells were copied, so empty source cells leave the destination as it
            ' was, and Paste, Operation, SkipBlanks and Transpose are ignored; Excel also writes
            ' the blanks unless SkipBlanks is True.
            For Each t In App.Pano
                Dim k As Long = Worksheet.Anahtar(R1 + t.Item1, C1 + t.Item2)
                Sayfa.Hucreler(k) = t.Item3.Kopya()
            Next
            Return True
        End Function

        ''' <summary>With no field it switches the sheet's filter on or off; with a field it sets that field's value.</summary>
        Public Function AutoFilter(Optional Field As Object = Nothing, Optional Criteria1 As Object = Nothing, Optional [Operator] As Object = Nothing,
                                   Optional Criteria2 As Object = Nothing, Optional VisibleDropDown As Object = Nothing) As Object
            If Field Is Nothing AndAlso Sayfa.Filtre IsNot Nothing Then
                Sayfa.Filtre = Nothing
                Return True
            End If
            ' The filter always covers A1 to the used area, at least two rows deep, whatever range
            ' it is called on; Excel filters the given range, or the region around a single cell.
            If Sayfa.Filtre Is Nothing Then Sayfa.Filtre = New AutoFilter(Sayfa.Alan(1, 1, Math.Max(2, Sayfa.SonSatir()), Math.Max(1, Sayfa.SonSutun())))
            If Field IsNot Nothing Then
                If Criteria1 Is Nothing Then
                    Sayfa.Filtre.Kosullar.Remove(CInt(Field))
                Else
                    ' Operator and Criteria2 are ignored; a row shows only when its text equals
                    ' Criteria1 once a leading "=" is dropped, with none of the wildcards or
                    ' comparisons Excel allows.
                    Sayfa.Filtre.Kosullar(CInt(Field)) = CStr(Criteria1)
                End If
            End If
            Return True
        End Function

        Private Function Bicim(ad As String) As Object
            Dim h As Cell = Nothing
            Dim deger As Object = Nothing
            ' Only the corner cell's format is read; Excel gives Null when the cells of a range
            ' differ.
            If Sayfa.Hucreler.TryGetValue(Worksheet.Anahtar(R1, C1), h) Then h.Bicim.TryGetValue(ad, deger)
            Return deger
        End Function

        Private Sub BicimVer(ad As String, deger As Object)
            ' Formats reach only cells in the used area, so formatting a whole column leaves the
            ' cells below its last filled row unformatted, unlike Excel.
            For Each t In SinirliHucreler()
                Sayfa.HucreAl(t.Item1, t.Item2).Bicim(ad) = deger
            Next
        End Sub

        Public ReadOnly Property Font As Font
            Get
                Return New Font(Me)
            End Get
        End Property

        Public ReadOnly Property Interior As Interior
            Get
                Return New Interior(Me)
            End Get
        End Property

        Public Property NumberFormat As Object
            Get
                Return If(Bicim("NumberFormat"), "General")
            End Get
            Set(value As Object)
                BicimVer("NumberFormat", value)
            End Set
        End Property

        Public Property HorizontalAlignment As Object
            Get
                Return Bicim("HorizontalAlignment")
            End Get
            Set(value As Object)
                BicimVer("HorizontalAlignment", value)
            End Set
        End Property

        Public Property VerticalAlignment As Object
            Get
                Return Bicim("VerticalAlignment")
            End Get
            Set(value As Object)
                BicimVer("VerticalAlignment", value)
            End Set
        End Property

        Public Property RowHeight As Object
            Get
                ' The height is the sheet's standard height, and setting it changes every row; in
                ' Excel it sets only the range's rows.
                Return Sayfa.StandardHeight
            End Get
            Set(value As Object)
                Sayfa.StandardHeight = value
            End Set
        End Property

        ''' <summary>Font and Interior read and write these formats on the range's cells.</summary>
        Friend Property Format(ad As String) As Object
            Get
                Return Bicim(ad)
            End Get
            Set(value As Object)
                BicimVer(ad, value)
            End Set
        End Property
    End Class

    Public Class Font
        Private ReadOnly _alan As Range
        Friend Sub New(alan As Range)
            _alan = alan
        End Sub
        Public Property Color As Object
            Get
                Return _alan.Format("Font.Color")
            End Get
            Set(value As Object)
                _alan.Format("Font.Color") = value
            End Set
        End Property
        Public Property Bold As Object
            Get
                Return _alan.Format("Font.Bold")
            End Get
            Set(value As Object)
                _alan.Format("Font.Bold") = value
            End Set
        End Property
    End Class

    Public Class Interior
        Private ReadOnly _alan As Range
        Friend Sub New(alan As Range)
            _alan = alan
        End Sub
        Public Property Color As Object
            Get
                Return _alan.Format("Interior.Color")
            End Get
            Set(value As Object)
                _alan.Format("Interior.Color") = value
            End Set
        End Property
        ''' <summary>xlColorIndexNone takes the fill away.</summary>
        Public Property ColorIndex As Object
            Get
                Return If(Color Is Nothing, XlColorIndex.xlColorIndexNone, Nothing)
            End Get
            Set(value As Object)
                ' Any index other than xlColorIndexNone is ignored, and reading gives Nothing
                ' whenever there is a fill; Excel sets and returns the palette index.
                If CInt(value) = XlColorIndex.xlColorIndexNone Then Color = Nothing
            End Set
        End Property
    End Class
End Namespace
