' Declares the main window's designer controls, some per-control dictionaries and flags, and
' public statistical results that other code reads and sets. The constructor runs
' InitializeComponent to create the controls. Dispose releases the component container before the
' base form cleans up.
Imports System.Data.OleDb
Imports System.Drawing
Imports System.Math
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class MyForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' With WithEvents, any handler bound by a Handles clause attaches when the field is assigned,
    ''' and it moves to the new control if the field is reassigned.
    ''' </summary>
    Friend WithEvents LabelKaynakCalismaSayfasi As Label
    Friend WithEvents LabelHedefVeriSayfasi As Label
    Friend WithEvents ListBoxKaynakCalismaSayfalari As ListBox
    Friend WithEvents ButtonCalismaSayfasiniGetir As Button
    Friend WithEvents TextBoxVeriSayfasi As TextBox
    Friend WithEvents ButtonVeriSayfasiOnayi As Button
    Friend WithEvents ListBoxVeriSayfasiSutunlari As ListBox
    Friend WithEvents LabelVeriSayfasiSutunlari As Label
    Friend WithEvents LabelCevapOzellik As Label
    Friend WithEvents TextBoxCevap As TextBox
    Friend WithEvents LabelKategorikEtkenler As Label
    Friend WithEvents ListBoxKategorikEtkenler As ListBox
    Friend WithEvents ButtonFaktorEkle As Button
    Friend WithEvents ButtonFaktorCikar As Button
    Friend WithEvents ButtonANOVA As Button
    Friend WithEvents ButtonHesabiBaslat As Button
    Friend WithEvents ButtonVeriyiDuzelt As Button
    Friend WithEvents ButtonFaktorleriTemizle As Button
    Friend WithEvents ButtonOzellikEkle As Button
    Friend WithEvents ProgressBar1 As ProgressBar
    Friend WithEvents ListBoxOlaylar As ListBox
    Friend WithEvents ButtonEnformasyon As Button
    Friend WithEvents LabelVeriTabani As Label
    Friend WithEvents TextBoxVeriTabani As TextBox
    Friend WithEvents OzellikLabel1 As Label
    Friend WithEvents CheckBox1 As CheckBox
    Friend WithEvents Timer1 As Timer
    Friend WithEvents LabelTimer1 As Label
    Friend WithEvents TextBoxZaman1 As TextBox
    Friend WithEvents CheckBoxFilitreKullanımı2 As CheckBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents TxtBoxRandomFaktor As TextBox
    Friend WithEvents Label3RastgeleEtken As Label
    Friend WithEvents BtnRandomFaktor As Button
    Friend WithEvents Panel1 As Panel
    Friend WithEvents NotifyIcon1 As NotifyIcon
    Friend WithEvents NotifyIcon2 As NotifyIcon
    Friend WithEvents LblNotification As Label
    Friend WithEvents BtnTekYon As Button
    Friend WithEvents ButtonOzellikGeriGonder As Button
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents ButtonRndFaktorGeriGonder As Button
    Friend WithEvents BtnCovariate As Button
    Friend WithEvents TextBoxCovariate As TextBox
    Friend WithEvents BtnCariateGeriGonder As Button

    Private GenelZamanSayaci As Long

    ''' <summary>
    ''' These three maps are keyed by the Control instance. ReadOnly only fixes the dictionary
    ''' references, so entries can still be added or removed.
    ''' </summary>
    Private ReadOnly KontrolYerlesimleri As New Dictionary(Of Control, ControlLayoutInfo)
    Private ReadOnly KonteynerBoyutlari As New Dictionary(Of Control, Size)
    Private ReadOnly KontrolGorunurlukleri As New Dictionary(Of Control, Boolean)
    Private YerlesimKaydedildi As Boolean = False
    Private YenidenBoyutlandiriliyor As Boolean = False
    Private DetayliGorunumAcik As Boolean = False
    Private TamFormBoyutu As Size

    Public Toplam_ni, Toplam_ni2 As Long
    Public NumberOfGroups_k As Integer
    ''' <summary>
    ''' Single keeps about seven significant digits, so a count such as 16,777,217 is stored as
    ''' 16,777,216.
    ''' </summary>
    Public EsitOlmayanAltSinifSayilarindaGenel_N As Single
    Public Property Kovaryet_F_degeri As Double
    Public Property KovaryetP_Degeri As Double
    ''' <summary>
    ''' Unlike the two Double properties, this one is typed Object, so readers must convert the
    ''' value.
    ''' </summary>
    Public Property KovaryetR2Degeri As Object

    ''' <summary>
    ''' The empty body is never run: the runtime calls the user32 function instead. It returns the
    ''' window's thread id and writes the owning process id into the ByRef argument.
    ''' </summary>
    <DllImport("user32.dll")>
    Private Shared Function GetWindowThreadProcessId(hWnd As IntPtr, ByRef lpdwProcessId As Integer) As Integer

    End Function

    ''' <summary>
    ''' Every control field stays Nothing until InitializeComponent has run.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block runs the base Dispose even if disposing the components throws.
        Try
            ' When disposing is False the call comes from finalization, so managed components are
            ' not touched. The null check covers a form with no container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
