<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FrmAykiriDeger
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.LabelKaynakCalismaSayfasi = New System.Windows.Forms.Label()
        Me.LstBoxKaynakCalismaSayfasi = New System.Windows.Forms.ListBox()
        Me.ButtonCalismaSayfasiniGetir = New System.Windows.Forms.Button()
        Me.LabelHedefVeriSayfasi = New System.Windows.Forms.Label()
        Me.TextBoxVeriSutunu = New System.Windows.Forms.TextBox()
        Me.lblSutunKodu = New System.Windows.Forms.Label()
        Me.ListBoxSonuclar = New System.Windows.Forms.ListBox()
        Me.ButtonAnaliz = New System.Windows.Forms.Button()
        Me.ButtonAktar = New System.Windows.Forms.Button()
        Me.LabelZEsik = New System.Windows.Forms.Label()
        Me.NumericUpDownZEsik = New System.Windows.Forms.NumericUpDown()
        Me.ButtonZScoreBilgi = New System.Windows.Forms.Button()
        CType(Me.NumericUpDownZEsik, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelKaynakCalismaSayfasi
        '
        Me.LabelKaynakCalismaSayfasi.AutoSize = True
        Me.LabelKaynakCalismaSayfasi.Font = New System.Drawing.Font("Bookman Old Style", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.LabelKaynakCalismaSayfasi.Location = New System.Drawing.Point(2, 36)
        Me.LabelKaynakCalismaSayfasi.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelKaynakCalismaSayfasi.Name = "LabelKaynakCalismaSayfasi"
        Me.LabelKaynakCalismaSayfasi.Size = New System.Drawing.Size(111, 15)
        Me.LabelKaynakCalismaSayfasi.TabIndex = 0
        Me.LabelKaynakCalismaSayfasi.Text = "Çalışma Sayfası"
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
        Me.LstBoxKaynakCalismaSayfasi.TabIndex = 1
        '
        'ButtonCalismaSayfasiniGetir
        '
        Me.ButtonCalismaSayfasiniGetir.BackColor = System.Drawing.Color.DarkTurquoise
        Me.ButtonCalismaSayfasiniGetir.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ButtonCalismaSayfasiniGetir.Location = New System.Drawing.Point(233, 56)
        Me.ButtonCalismaSayfasiniGetir.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonCalismaSayfasiniGetir.Name = "ButtonCalismaSayfasiniGetir"
        Me.ButtonCalismaSayfasiniGetir.Size = New System.Drawing.Size(90, 24)
        Me.ButtonCalismaSayfasiniGetir.TabIndex = 2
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
        Me.LabelHedefVeriSayfasi.TabIndex = 3
        Me.LabelHedefVeriSayfasi.Text = "Verilerin Olduğu Sütun"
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
        Me.TextBoxVeriSutunu.TabIndex = 4
        '
        'lblSutunKodu
        '
        Me.lblSutunKodu.AutoSize = True
        Me.lblSutunKodu.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.lblSutunKodu.Location = New System.Drawing.Point(326, 80)
        Me.lblSutunKodu.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblSutunKodu.Name = "lblSutunKodu"
        Me.lblSutunKodu.Size = New System.Drawing.Size(77, 13)
        Me.lblSutunKodu.TabIndex = 5
        Me.lblSutunKodu.Text = "Sutun Kodu:"
        '
        'ListBoxSonuclar
        '
        Me.ListBoxSonuclar.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ListBoxSonuclar.Font = New System.Drawing.Font("Microsoft Tai Le", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListBoxSonuclar.FormattingEnabled = True
        Me.ListBoxSonuclar.HorizontalScrollbar = True
        Me.ListBoxSonuclar.ItemHeight = 16
        Me.ListBoxSonuclar.Location = New System.Drawing.Point(4, 173)
        Me.ListBoxSonuclar.Margin = New System.Windows.Forms.Padding(2)
        Me.ListBoxSonuclar.Name = "ListBoxSonuclar"
        Me.ListBoxSonuclar.ScrollAlwaysVisible = True
        Me.ListBoxSonuclar.Size = New System.Drawing.Size(860, 228)
        Me.ListBoxSonuclar.TabIndex = 6
        '
        'ButtonAnaliz
        '
        Me.ButtonAnaliz.BackColor = System.Drawing.Color.DarkOrange
        Me.ButtonAnaliz.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ButtonAnaliz.Location = New System.Drawing.Point(230, 113)
        Me.ButtonAnaliz.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonAnaliz.Name = "ButtonAnaliz"
        Me.ButtonAnaliz.Size = New System.Drawing.Size(394, 45)
        Me.ButtonAnaliz.TabIndex = 7
        Me.ButtonAnaliz.Text = "Aykırı Değerleri Tespit Et (Z-Score)"
        Me.ButtonAnaliz.UseVisualStyleBackColor = False
        '
        'ButtonAktar
        '
        Me.ButtonAktar.Location = New System.Drawing.Point(722, 409)
        Me.ButtonAktar.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonAktar.Name = "ButtonAktar"
        Me.ButtonAktar.Size = New System.Drawing.Size(142, 50)
        Me.ButtonAktar.TabIndex = 8
        Me.ButtonAktar.Text = "Panoya Aktar"
        Me.ButtonAktar.UseVisualStyleBackColor = True
        '
        'LabelZEsik
        '
        Me.LabelZEsik.AutoSize = True
        Me.LabelZEsik.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.LabelZEsik.Location = New System.Drawing.Point(622, 59)
        Me.LabelZEsik.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelZEsik.Name = "LabelZEsik"
        Me.LabelZEsik.Size = New System.Drawing.Size(139, 15)
        Me.LabelZEsik.TabIndex = 9
        Me.LabelZEsik.Text = "Z-Score Eşik Değeri:"
        '
        'NumericUpDownZEsik
        '
        Me.NumericUpDownZEsik.DecimalPlaces = 1
        Me.NumericUpDownZEsik.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.NumericUpDownZEsik.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.NumericUpDownZEsik.Location = New System.Drawing.Point(765, 56)
        Me.NumericUpDownZEsik.Margin = New System.Windows.Forms.Padding(2)
        Me.NumericUpDownZEsik.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.NumericUpDownZEsik.Minimum = New Decimal(New Integer() {15, 0, 0, 65536})
        Me.NumericUpDownZEsik.Name = "NumericUpDownZEsik"
        Me.NumericUpDownZEsik.Size = New System.Drawing.Size(90, 23)
        Me.NumericUpDownZEsik.TabIndex = 10
        Me.NumericUpDownZEsik.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumericUpDownZEsik.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'ButtonZScoreBilgi
        '
        Me.ButtonZScoreBilgi.BackColor = System.Drawing.Color.LightSkyBlue
        Me.ButtonZScoreBilgi.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ButtonZScoreBilgi.Location = New System.Drawing.Point(765, 83)
        Me.ButtonZScoreBilgi.Margin = New System.Windows.Forms.Padding(2)
        Me.ButtonZScoreBilgi.Name = "ButtonZScoreBilgi"
        Me.ButtonZScoreBilgi.Size = New System.Drawing.Size(90, 26)
        Me.ButtonZScoreBilgi.TabIndex = 11
        Me.ButtonZScoreBilgi.Text = "ℹ️ Bilgi"
        Me.ButtonZScoreBilgi.UseVisualStyleBackColor = False
        '
        'FrmAykiriDeger
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(866, 469)
        Me.Controls.Add(Me.ButtonZScoreBilgi)
        Me.Controls.Add(Me.NumericUpDownZEsik)
        Me.Controls.Add(Me.LabelZEsik)
        Me.Controls.Add(Me.ButtonAktar)
        Me.Controls.Add(Me.ButtonAnaliz)
        Me.Controls.Add(Me.ListBoxSonuclar)
        Me.Controls.Add(Me.lblSutunKodu)
        Me.Controls.Add(Me.TextBoxVeriSutunu)
        Me.Controls.Add(Me.LabelHedefVeriSayfasi)
        Me.Controls.Add(Me.ButtonCalismaSayfasiniGetir)
        Me.Controls.Add(Me.LstBoxKaynakCalismaSayfasi)
        Me.Controls.Add(Me.LabelKaynakCalismaSayfasi)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "FrmAykiriDeger"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Aykırı Değer Analizi (Z-Score) (ESC-Çıkış)"
        CType(Me.NumericUpDownZEsik, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabelKaynakCalismaSayfasi As Label
    Friend WithEvents LstBoxKaynakCalismaSayfasi As ListBox
    Friend WithEvents ButtonCalismaSayfasiniGetir As Button
    Friend WithEvents LabelHedefVeriSayfasi As Label
    Friend WithEvents TextBoxVeriSutunu As TextBox
    Friend WithEvents lblSutunKodu As Label
    Friend WithEvents ListBoxSonuclar As ListBox
    Friend WithEvents ButtonAnaliz As Button
    Friend WithEvents ButtonAktar As Button
    Friend WithEvents LabelZEsik As Label
    Friend WithEvents NumericUpDownZEsik As NumericUpDown
    Friend WithEvents ButtonZScoreBilgi As Button
End Class
