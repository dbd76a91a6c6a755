Imports Microsoft.Office.Tools.Ribbon

Partial Class MandaYildizRibbon1
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        If (container IsNot Nothing) Then
            container.Add(Me)
        End If

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New(Globals.Factory.GetRibbonFactory())

        'This call is required by the Component Designer.
        InitializeComponent()

    End Sub

    'Component overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  Do not modify it
    'using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim RibbonDialogLauncherImpl1 As Microsoft.Office.Tools.Ribbon.RibbonDialogLauncher = Me.Factory.CreateRibbonDialogLauncher()
        Me.Tab1 = Me.Factory.CreateRibbonTab
        Me.Group2 = Me.Factory.CreateRibbonGroup
        Me.Group3 = Me.Factory.CreateRibbonGroup
        Me.Group4 = Me.Factory.CreateRibbonGroup
        Me.Group1 = Me.Factory.CreateRibbonGroup
        Me.Group5 = Me.Factory.CreateRibbonGroup
        Me.Button1 = Me.Factory.CreateRibbonButton
        Me.Button2 = Me.Factory.CreateRibbonButton
        Me.BtnAykiriDegerler = Me.Factory.CreateRibbonButton
        Me.BtnHesaplar1 = Me.Factory.CreateRibbonButton
        Me.BtnAnahtarlaBirleştir = Me.Factory.CreateRibbonButton
        Me.Tab1.SuspendLayout()
        Me.Group2.SuspendLayout()
        Me.Group3.SuspendLayout()
        Me.Group4.SuspendLayout()
        Me.Group1.SuspendLayout()
        Me.Group5.SuspendLayout()
        Me.SuspendLayout()
        '
        'Tab1
        '
        Me.Tab1.ControlId.ControlIdType = Microsoft.Office.Tools.Ribbon.RibbonControlIdType.Office
        Me.Tab1.Groups.Add(Me.Group2)
        Me.Tab1.Groups.Add(Me.Group3)
        Me.Tab1.Groups.Add(Me.Group4)
        Me.Tab1.Groups.Add(Me.Group1)
        Me.Tab1.Groups.Add(Me.Group5)
        Me.Tab1.Label = "WelbeZo - Damızlık Seçim Asistanı"
        Me.Tab1.Name = "Tab1"
        '
        'Group2
        '
        Me.Group2.Items.Add(Me.Button1)
        Me.Group2.Label = "Hasarlı veri giderme aracı"
        Me.Group2.Name = "Group2"
        '
        'Group3
        '
        Me.Group3.Items.Add(Me.Button2)
        Me.Group3.Label = "Tanımlayıcı istatistikler"
        Me.Group3.Name = "Group3"
        '
        'Group4
        '
        Me.Group4.Items.Add(Me.BtnAykiriDegerler)
        Me.Group4.Label = "Aykırı değerleri görün"
        Me.Group4.Name = "Group4"
        '
        'Group1
        '
        Me.Group1.DialogLauncher = RibbonDialogLauncherImpl1
        Me.Group1.Items.Add(Me.BtnHesaplar1)
        Me.Group1.Label = "Veri arındırma aracı"
        Me.Group1.Name = "Group1"
        '
        'Group5
        '
        Me.Group5.Items.Add(Me.BtnAnahtarlaBirleştir)
        Me.Group5.Label = "Ortak değeri getir"
        Me.Group5.Name = "Group5"
        '
        'Button1
        '
        Me.Button1.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.Button1.Image = My.Resources.Resources.repair51
        Me.Button1.Label = "Hasarlı veri düzeltme"
        Me.Button1.Name = "Button1"
        Me.Button1.ShowImage = True
        '
        'Button2
        '
        Me.Button2.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.Button2.Image = My.Resources.Resources.Statistics
        Me.Button2.Label = "Tanımlayıcı istatistikler"
        Me.Button2.Name = "Button2"
        Me.Button2.ShowImage = True
        '
        'BtnAykiriDegerler
        '
        Me.BtnAykiriDegerler.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.BtnAykiriDegerler.Image = My.Resources.Resources.z_scoru_41
        Me.BtnAykiriDegerler.Label = "Uç Veriler"
        Me.BtnAykiriDegerler.Name = "BtnAykiriDegerler"
        Me.BtnAykiriDegerler.ShowImage = True
        '
        'BtnHesaplar1
        '
        Me.BtnHesaplar1.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.BtnHesaplar1.Image = My.Resources.Resources.BireyselMalakka_3
        Me.BtnHesaplar1.Label = "Veri Arılaştırma"
        Me.BtnHesaplar1.Name = "BtnHesaplar1"
        Me.BtnHesaplar1.ScreenTip = "Analizleri için buraya tıklayın"
        Me.BtnHesaplar1.ShowImage = True
        '
        'BtnAnahtarlaBirleştir
        '
        Me.BtnAnahtarlaBirleştir.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.BtnAnahtarlaBirleştir.Image = My.Resources.Resources.AnahtarlaBirleştir
        Me.BtnAnahtarlaBirleştir.Label = "Anahtarla Birleştir"
        Me.BtnAnahtarlaBirleştir.Name = "BtnAnahtarlaBirleştir"
        Me.BtnAnahtarlaBirleştir.ShowImage = True
        '
        'MandaYildizRibbon1
        '
        Me.Name = "MandaYildizRibbon1"
        Me.RibbonType = "Microsoft.Excel.Workbook"
        Me.Tabs.Add(Me.Tab1)
        Me.Tab1.ResumeLayout(False)
        Me.Tab1.PerformLayout()
        Me.Group2.ResumeLayout(False)
        Me.Group2.PerformLayout()
        Me.Group3.ResumeLayout(False)
        Me.Group3.PerformLayout()
        Me.Group4.ResumeLayout(False)
        Me.Group4.PerformLayout()
        Me.Group1.ResumeLayout(False)
        Me.Group1.PerformLayout()
        Me.Group5.ResumeLayout(False)
        Me.Group5.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Tab1 As Microsoft.Office.Tools.Ribbon.RibbonTab
    Friend WithEvents Group1 As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents BtnHesaplar1 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Group2 As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents Button1 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Group3 As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents Button2 As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Group4 As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents BtnAykiriDegerler As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Group5 As RibbonGroup
    Friend WithEvents BtnAnahtarlaBirleştir As RibbonButton
End Class
