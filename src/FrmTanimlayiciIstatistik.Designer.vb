<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmTanimlayiciIstatistik
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblSutunKodu = New System.Windows.Forms.Label()
        Me.ButtonCalismaSayfasiniGetir = New System.Windows.Forms.Button()
        Me.LabelHedefVeriSayfasi = New System.Windows.Forms.Label()
        Me.LstBoxKaynakCalismaSayfasi = New System.Windows.Forms.ListBox()
        Me.LabelKaynakCalismaSayfasi = New System.Windows.Forms.Label()
        Me.TextBoxVeriSutunu = New System.Windows.Forms.TextBox()
        Me.ListBoxIstatistikler = New System.Windows.Forms.ListBox()
        Me.ButtonAktar = New System.Windows.Forms.Button()
        Me.ButtonTanimlayici = New System.Windows.Forms.Button()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'lblSutunKodu
        '
        Me.lblSutunKodu.AutoSize = True
        Me.lblSutunKodu.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.lblSutunKodu.Location = New System.Drawing.Point(326, 80)
        Me.lblSutunKodu.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblSutunKodu.Name = "lblSutunKodu"
        Me.lblSutunKodu.Size = New System.Drawing.Size(77, 13)
        Me.lblSutunKodu.TabIndex = 50
        Me.lblSutunKodu.Text = "Sutun Kodu:"
        '
        'ButtonCalismaSayfasiniGetir
        '
        Me.ButtonCalismaSayfasiniGetir.BackColor = System.Drawing.Color.DarkTurquoise
        Me.ButtonCalismaSayfasiniGetir.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ButtonCalismaSayfasiniGetir.Location = New System.Drawing.Point(233, 56)
        Me.ButtonCalismaSayfasiniGetir.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonCalismaSayfasiniGetir.Name = "ButtonCalismaSayfasiniGetir"
        Me.ButtonCalismaSayfasiniGetir.Size = New System.Drawing.Size(90, 24)
        Me.ButtonCalismaSayfasiniGetir.TabIndex = 48
        Me.ButtonCalismaSayfasiniGetir.Text = ">"
        Me.ButtonCalismaSayfasiniGetir.UseVisualStyleBackColor = False
        '
        'LabelHedefVeriSayfasi
        '
        Me.LabelHedefVeriSayfasi.AutoSize = True
        Me.LabelHedefVeriSayfasi.Font = New System.Drawing.Font("Bookman Old Style", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.LabelHedefVeriSayfasi.Location = New System.Drawing.Point(368, 36)
        Me.LabelHedefVeriSayfasi.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelHedefVeriSayfasi.Name = "LabelHedefVeriSayfasi"
        Me.LabelHedefVeriSayfasi.Size = New System.Drawing.Size(156, 15)
        Me.LabelHedefVeriSayfasi.TabIndex = 47
        Me.LabelHedefVeriSayfasi.Text = "Verilerin Olduğu Sütun"
        '
        'LstBoxKaynakCalismaSayfasi
        '
        Me.LstBoxKaynakCalismaSayfasi.BackColor = System.Drawing.SystemColors.ControlLight
        Me.LstBoxKaynakCalismaSayfasi.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.LstBoxKaynakCalismaSayfasi.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LstBoxKaynakCalismaSayfasi.FormattingEnabled = True
        Me.LstBoxKaynakCalismaSayfasi.ItemHeight = 17
        Me.LstBoxKaynakCalismaSayfasi.Location = New System.Drawing.Point(4, 52)
        Me.LstBoxKaynakCalismaSayfasi.Margin = New System.Windows.Forms.Padding(2)
        Me.LstBoxKaynakCalismaSayfasi.Name = "LstBoxKaynakCalismaSayfasi"
        Me.LstBoxKaynakCalismaSayfasi.Size = New System.Drawing.Size(222, 106)
        Me.LstBoxKaynakCalismaSayfasi.TabIndex = 46
        '
        'LabelKaynakCalismaSayfasi
        '
        Me.LabelKaynakCalismaSayfasi.AutoSize = True
        Me.LabelKaynakCalismaSayfasi.Font = New System.Drawing.Font("Bookman Old Style", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.LabelKaynakCalismaSayfasi.Location = New System.Drawing.Point(2, 36)
        Me.LabelKaynakCalismaSayfasi.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelKaynakCalismaSayfasi.Name = "LabelKaynakCalismaSayfasi"
        Me.LabelKaynakCalismaSayfasi.Size = New System.Drawing.Size(111, 15)
        Me.LabelKaynakCalismaSayfasi.TabIndex = 45
        Me.LabelKaynakCalismaSayfasi.Text = "Çalışma Sayfası"
        '
        'TextBoxVeriSutunu
        '
        Me.TextBoxVeriSutunu.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.TextBoxVeriSutunu.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.TextBoxVeriSutunu.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TextBoxVeriSutunu.Location = New System.Drawing.Point(328, 56)
        Me.TextBoxVeriSutunu.Margin = New System.Windows.Forms.Padding(2)
        Me.TextBoxVeriSutunu.Name = "TextBoxVeriSutunu"
        Me.TextBoxVeriSutunu.Size = New System.Drawing.Size(270, 23)
        Me.TextBoxVeriSutunu.TabIndex = 51
        '
        'ListBoxIstatistikler
        '
        Me.ListBoxIstatistikler.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ListBoxIstatistikler.Font = New System.Drawing.Font("Microsoft Tai Le", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListBoxIstatistikler.FormattingEnabled = True
        Me.ListBoxIstatistikler.HorizontalScrollbar = True
        Me.ListBoxIstatistikler.ItemHeight = 16
        Me.ListBoxIstatistikler.Location = New System.Drawing.Point(4, 173)
        Me.ListBoxIstatistikler.Margin = New System.Windows.Forms.Padding(2)
        Me.ListBoxIstatistikler.Name = "ListBoxIstatistikler"
        Me.ListBoxIstatistikler.ScrollAlwaysVisible = True
        Me.ListBoxIstatistikler.Size = New System.Drawing.Size(860, 228)
        Me.ListBoxIstatistikler.TabIndex = 52
        '
        'ButtonAktar
        '
        Me.ButtonAktar.Location = New System.Drawing.Point(722, 409)
        Me.ButtonAktar.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonAktar.Name = "ButtonAktar"
        Me.ButtonAktar.Size = New System.Drawing.Size(142, 50)
        Me.ButtonAktar.TabIndex = 53
        Me.ButtonAktar.Text = "Panoya Aktar"
        Me.ButtonAktar.UseVisualStyleBackColor = True
        '
        'ButtonTanimlayici
        '
        Me.ButtonTanimlayici.BackColor = System.Drawing.Color.DarkOrange
        Me.ButtonTanimlayici.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ButtonTanimlayici.Location = New System.Drawing.Point(230, 113)
        Me.ButtonTanimlayici.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonTanimlayici.Name = "ButtonTanimlayici"
        Me.ButtonTanimlayici.Size = New System.Drawing.Size(394, 45)
        Me.ButtonTanimlayici.TabIndex = 54
        Me.ButtonTanimlayici.Text = "Bu sütunla ilgili tanınlayıcı istatistikleri  listeye ekle"
        Me.ButtonTanimlayici.UseVisualStyleBackColor = False
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(616, 61)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(164, 17)
        Me.CheckBox1.TabIndex = 55
        Me.CheckBox1.Text = "Bu alt düzeyleri olan bir faktör"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'FrmTanimlayiciIstatistik
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(866, 469)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.ButtonTanimlayici)
        Me.Controls.Add(Me.ButtonAktar)
        Me.Controls.Add(Me.ListBoxIstatistikler)
        Me.Controls.Add(Me.TextBoxVeriSutunu)
        Me.Controls.Add(Me.lblSutunKodu)
        Me.Controls.Add(Me.ButtonCalismaSayfasiniGetir)
        Me.Controls.Add(Me.LabelHedefVeriSayfasi)
        Me.Controls.Add(Me.LstBoxKaynakCalismaSayfasi)
        Me.Controls.Add(Me.LabelKaynakCalismaSayfasi)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "FrmTanimlayiciIstatistik"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Tanımlayıcı İstatistikler (ESC-Çıkış)"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblSutunKodu As Label
    Friend WithEvents ButtonCalismaSayfasiniGetir As Button
    Friend WithEvents LabelHedefVeriSayfasi As Label
    Friend WithEvents LstBoxKaynakCalismaSayfasi As ListBox
    Friend WithEvents LabelKaynakCalismaSayfasi As Label
    Friend WithEvents TextBoxVeriSutunu As TextBox
    Friend WithEvents ListBoxIstatistikler As ListBox
    Friend WithEvents ButtonAktar As Button
    Friend WithEvents ButtonTanimlayici As Button
    Friend WithEvents CheckBox1 As CheckBox
End Class
