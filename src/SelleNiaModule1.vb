' Declares module-wide state shared by the analysis: flags that choose one-way or multi-way ANOVA
' and a first covariate, saved Excel settings, covariate sums and means, and per-factor degrees of
' freedom, mean squares, F and P values. Being module members, the Public fields and properties
' are reachable across the project without qualification.
Option Explicit On

Imports Excel = Microsoft.Office.Interop.Excel

Partial Module SelleNiaModule1

#Region "Genel Tanımlamalar"

    Private GenelHata As Boolean

    ''' <summary>
    ''' These flags start as False and stay so until other code sets them.
    ''' </summary>
    Public BirinciKovaryet As Boolean
    Public TekYonluANOVA As Boolean
    Public CokYonluANOVA As Boolean

#Region "Çözüm Methodu"
    Public GenelANOVAveAritmaKatsayilari As Boolean
#End Region

    ''' <summary>
    ''' Being Private, these saved settings are reachable only inside SelleNiaModule1, including
    ''' its other partial parts.
    ''' </summary>
    Private OriginalScreenUpdating As Boolean
    Private OriginalInteractive As Boolean
    Private OriginalEnableEvents As Boolean

#End Region

#Region "Bir Kovaryet - Tek Yönlü ANOVA"
    Public KovaryetSonSatirveStunDegeri As Double

    Private muKovaryetToplami As Double ' İlk Toplam kısmında Matriks çarpımı yapılırken kullanılan toplamlar
    Private FaktorDUzeyiKovaryetToplami As Double
    Public KovaryetKarelerToplami As Double
    Public GenelKovaryetKarelerOrtalaması As Double
    Public GenelKovaryetKarelerToplami As Double

    Public Property GenelKovaryetSerbestlikDerecesi As Integer
    Public Property KovaryetKarelerOrtalaması As Double
    Public Property FaktorKarelerToplami As Double
    Public BirinciKovaryeteYonelikBirinciDongu As Boolean

    ' Bu, ANOVA tablosundaki faktör başına işlenir.
    Public Property BuFaktorAdi As Object
    ''' <summary>
    ''' Each is a single scalar, so only one factor's values are held at a time and the next factor
    ''' overwrites them.
    ''' </summary>
    Public Property BuFaktorSerbestlikDerecesi As Integer
    Public Property BuFaktorKarelerOrtalaması As Double

    Public Property BirinciKovaryetSerbestlikDerecesi As Integer
    ''' <summary>
    ''' Created at declaration, so it is never Nothing at start; equal sums are stored only once.
    ''' </summary>
    Private KovaryetToplamSonuclari As HashSet(Of Double) = New HashSet(Of Double)()
    Private KovaryetVeOzellikDegeriCarpimlariToplami As Double
    Private KovaryetOrtalamasi As Double
    Private Kovaryet_a As Double
    Private Kovaryet_b As Double
    Public Property KovaryetDegiskeni As String
    Public Property VeriSayfasindaKovaryetSutunuHarfKarsiligi As String
    Public Property KovaryetToplami As Double
    Public Property BirinciKovaryetKaysayisi_b As Double
    Public Property Hucre1 As Double
    Public Property Hucre2 As Double
    Public Property BuFaktorF_degeri As Double
    ''' <summary>
    ''' Typed Object rather than Double, so numeric use needs a conversion.
    ''' </summary>
    Public Property BirinciKovaryetF_degeri As Object
    Public Property BuFaktor_P_Degeri As Double
    Public Property BirinciKovaryet_P_Degeri As Double

    Public Sub ExcelKontrolBaslat()
        With Globals.ThisAddIn.Application
            OriginalScreenUpdating = .ScreenUpdating
            OriginalInteractive = .Interactive
            OriginalEnableEvents = .EnableEvents
            .ScreenUpdating = False
            .Interactive = False
            .EnableEvents = False
        End With
    End Sub

    Public Sub ExcelKontrolBitir()
        With Globals.ThisAddIn.Application
            .ScreenUpdating = OriginalScreenUpdating
            .Interactive = OriginalInteractive
            .EnableEvents = OriginalEnableEvents
        End With
    End Sub
#End Region


#Region "Matrix İnversi Alma Foksiyonu"
    Public Sub MatriksInversi()

    End Sub

#End Region

End Module
