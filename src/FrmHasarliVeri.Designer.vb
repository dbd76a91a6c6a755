<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmHasarliVeri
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
        Me.LstBoxKanakCalismaSayfasi = New System.Windows.Forms.ListBox()
        Me.LabelKaynakCalismaSayfasi = New System.Windows.Forms.Label()
        Me.ButtonCalismaSayfasiniGetir = New System.Windows.Forms.Button()
        Me.LabelHedefVeriSayfasi = New System.Windows.Forms.Label()
        Me.TextBoxVeriSayfasi = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ComboBoxVeriTipi = New System.Windows.Forms.ComboBox()
        Me.ButtonIncelemeBaslat = New System.Windows.Forms.Button()
        Me.ButtonHatalıVeridenDevam = New System.Windows.Forms.Button()
        Me.LstBoxMesajlar = New System.Windows.Forms.ListBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblSutunKodu = New System.Windows.Forms.Label()
        Me.LabelSatirNo = New System.Windows.Forms.Label()
        Me.TextBoxSatirNo = New System.Windows.Forms.TextBox()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.CheckBoxEkranKontrolu = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'LstBoxKanakCalismaSayfasi
        '
        Me.LstBoxKanakCalismaSayfasi.BackColor = System.Drawing.Color.Gray
        Me.LstBoxKanakCalismaSayfasi.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.LstBoxKanakCalismaSayfasi.ForeColor = System.Drawing.Color.Gold
        Me.LstBoxKanakCalismaSayfasi.FormattingEnabled = True
        Me.LstBoxKanakCalismaSayfasi.ItemHeight = 17
        Me.LstBoxKanakCalismaSayfasi.Location = New System.Drawing.Point(8, 34)
        Me.LstBoxKanakCalismaSayfasi.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.LstBoxKanakCalismaSayfasi.Name = "LstBoxKanakCalismaSayfasi"
        Me.LstBoxKanakCalismaSayfasi.Size = New System.Drawing.Size(222, 106)
        Me.LstBoxKanakCalismaSayfasi.TabIndex = 4
        '
        'LabelKaynakCalismaSayfasi
        '
        Me.LabelKaynakCalismaSayfasi.AutoSize = True
        Me.LabelKaynakCalismaSayfasi.Font = New System.Drawing.Font("Bookman Old Style", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.LabelKaynakCalismaSayfasi.Location = New System.Drawing.Point(6, 18)
        Me.LabelKaynakCalismaSayfasi.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelKaynakCalismaSayfasi.Name = "LabelKaynakCalismaSayfasi"
        Me.LabelKaynakCalismaSayfasi.Size = New System.Drawing.Size(111, 15)
        Me.LabelKaynakCalismaSayfasi.TabIndex = 3
        Me.LabelKaynakCalismaSayfasi.Text = "Çalışma Sayfası"
        '
        'ButtonCalismaSayfasiniGetir
        '
        Me.ButtonCalismaSayfasiniGetir.BackColor = System.Drawing.Color.DarkTurquoise
        Me.ButtonCalismaSayfasiniGetir.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ButtonCalismaSayfasiniGetir.Location = New System.Drawing.Point(234, 67)
        Me.ButtonCalismaSayfasiniGetir.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.ButtonCalismaSayfasiniGetir.Name = "ButtonCalismaSayfasiniGetir"
        Me.ButtonCalismaSayfasiniGetir.Size = New System.Drawing.Size(41, 24)
        Me.ButtonCalismaSayfasiniGetir.TabIndex = 25
        Me.ButtonCalismaSayfasiniGetir.Text = ">"
        Me.ButtonCalismaSayfasiniGetir.UseVisualStyleBackColor = False
        '
        'LabelHedefVeriSayfasi
        '
        Me.LabelHedefVeriSayfasi.AutoSize = True
        Me.LabelHedefVeriSayfasi.Font = New System.Drawing.Font("Bookman Old Style", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.LabelHedefVeriSayfasi.Location = New System.Drawing.Point(276, 50)
        Me.LabelHedefVeriSayfasi.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelHedefVeriSayfasi.Name = "LabelHedefVeriSayfasi"
        Me.LabelHedefVeriSayfasi.Size = New System.Drawing.Size(156, 15)
        Me.LabelHedefVeriSayfasi.TabIndex = 24
        Me.LabelHedefVeriSayfasi.Text = "Verilerin Olduğu Sutun"
        '
        'TextBoxVeriSayfasi
        '
        Me.TextBoxVeriSayfasi.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.TextBoxVeriSayfasi.Location = New System.Drawing.Point(279, 67)
        Me.TextBoxVeriSayfasi.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.TextBoxVeriSayfasi.Name = "TextBoxVeriSayfasi"
        Me.TextBoxVeriSayfasi.Size = New System.Drawing.Size(153, 23)
        Me.TextBoxVeriSayfasi.TabIndex = 28
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Bookman Old Style", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label3.Location = New System.Drawing.Point(444, 50)
        Me.Label3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(123, 15)
        Me.Label3.TabIndex = 35
        Me.Label3.Text = "Beklenen veri tipi"
        '
        'ComboBoxVeriTipi
        '
        Me.ComboBoxVeriTipi.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxVeriTipi.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ComboBoxVeriTipi.FormattingEnabled = True
        Me.ComboBoxVeriTipi.Items.AddRange(New Object() {"YOK", "Sayısal", "AlfaSayısal", "Tarih"})
        Me.ComboBoxVeriTipi.Location = New System.Drawing.Point(447, 67)
        Me.ComboBoxVeriTipi.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.ComboBoxVeriTipi.MaxDropDownItems = 2
        Me.ComboBoxVeriTipi.Name = "ComboBoxVeriTipi"
        Me.ComboBoxVeriTipi.Size = New System.Drawing.Size(120, 23)
        Me.ComboBoxVeriTipi.TabIndex = 36
        '
        'ButtonIncelemeBaslat
        '
        Me.ButtonIncelemeBaslat.BackColor = System.Drawing.Color.Coral
        Me.ButtonIncelemeBaslat.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ButtonIncelemeBaslat.Location = New System.Drawing.Point(337, 170)
        Me.ButtonIncelemeBaslat.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.ButtonIncelemeBaslat.Name = "ButtonIncelemeBaslat"
        Me.ButtonIncelemeBaslat.Size = New System.Drawing.Size(193, 37)
        Me.ButtonIncelemeBaslat.TabIndex = 38
        Me.ButtonIncelemeBaslat.Text = "İncelemeyi Başlat"
        Me.ButtonIncelemeBaslat.UseVisualStyleBackColor = False
        '
        'ButtonHatalıVeridenDevam
        '
        Me.ButtonHatalıVeridenDevam.BackColor = System.Drawing.Color.Coral
        Me.ButtonHatalıVeridenDevam.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ButtonHatalıVeridenDevam.Location = New System.Drawing.Point(338, 219)
        Me.ButtonHatalıVeridenDevam.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.ButtonHatalıVeridenDevam.Name = "ButtonHatalıVeridenDevam"
        Me.ButtonHatalıVeridenDevam.Size = New System.Drawing.Size(193, 39)
        Me.ButtonHatalıVeridenDevam.TabIndex = 39
        Me.ButtonHatalıVeridenDevam.Text = "Buradan Devam Et"
        Me.ButtonHatalıVeridenDevam.UseVisualStyleBackColor = False
        '
        'LstBoxMesajlar
        '
        Me.LstBoxMesajlar.BackColor = System.Drawing.Color.Gray
        Me.LstBoxMesajlar.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.LstBoxMesajlar.ForeColor = System.Drawing.Color.Gold
        Me.LstBoxMesajlar.FormattingEnabled = True
        Me.LstBoxMesajlar.ItemHeight = 17
        Me.LstBoxMesajlar.Location = New System.Drawing.Point(9, 170)
        Me.LstBoxMesajlar.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.LstBoxMesajlar.Name = "LstBoxMesajlar"
        Me.LstBoxMesajlar.Size = New System.Drawing.Size(314, 106)
        Me.LstBoxMesajlar.TabIndex = 42
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Bookman Old Style", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label4.Location = New System.Drawing.Point(6, 151)
        Me.Label4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(62, 15)
        Me.Label4.TabIndex = 43
        Me.Label4.Text = "Mesajlar"
        '
        'lblSutunKodu
        '
        Me.lblSutunKodu.AutoSize = True
        Me.lblSutunKodu.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.lblSutunKodu.Location = New System.Drawing.Point(286, 92)
        Me.lblSutunKodu.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblSutunKodu.Name = "lblSutunKodu"
        Me.lblSutunKodu.Size = New System.Drawing.Size(77, 13)
        Me.lblSutunKodu.TabIndex = 44
        Me.lblSutunKodu.Text = "Sutun Kodu:"
        '
        'LabelSatirNo
        '
        Me.LabelSatirNo.AutoSize = True
        Me.LabelSatirNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.LabelSatirNo.Location = New System.Drawing.Point(335, 153)
        Me.LabelSatirNo.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelSatirNo.Name = "LabelSatirNo"
        Me.LabelSatirNo.Size = New System.Drawing.Size(74, 13)
        Me.LabelSatirNo.TabIndex = 45
        Me.LabelSatirNo.Text = " Etkin Satır:"
        '
        'TextBoxSatirNo
        '
        Me.TextBoxSatirNo.Location = New System.Drawing.Point(428, 149)
        Me.TextBoxSatirNo.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.TextBoxSatirNo.Name = "TextBoxSatirNo"
        Me.TextBoxSatirNo.Size = New System.Drawing.Size(63, 20)
        Me.TextBoxSatirNo.TabIndex = 46
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(338, 262)
        Me.ProgressBar1.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(192, 19)
        Me.ProgressBar1.TabIndex = 47
        '
        'CheckBoxEkranKontrolu
        '
        Me.CheckBoxEkranKontrolu.AutoSize = True
        Me.CheckBoxEkranKontrolu.Checked = True
        Me.CheckBoxEkranKontrolu.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxEkranKontrolu.Location = New System.Drawing.Point(142, 152)
        Me.CheckBoxEkranKontrolu.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.CheckBoxEkranKontrolu.Name = "CheckBoxEkranKontrolu"
        Me.CheckBoxEkranKontrolu.Size = New System.Drawing.Size(181, 17)
        Me.CheckBoxEkranKontrolu.TabIndex = 48
        Me.CheckBoxEkranKontrolu.Text = "Arka planda veri akışını gösterme"
        Me.CheckBoxEkranKontrolu.UseVisualStyleBackColor = True
        '
        'FrmHasarliVeri
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.ClientSize = New System.Drawing.Size(572, 281)
        Me.Controls.Add(Me.CheckBoxEkranKontrolu)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.TextBoxSatirNo)
        Me.Controls.Add(Me.LabelSatirNo)
        Me.Controls.Add(Me.lblSutunKodu)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.LstBoxMesajlar)
        Me.Controls.Add(Me.ButtonHatalıVeridenDevam)
        Me.Controls.Add(Me.ButtonIncelemeBaslat)
        Me.Controls.Add(Me.ComboBoxVeriTipi)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TextBoxVeriSayfasi)
        Me.Controls.Add(Me.ButtonCalismaSayfasiniGetir)
        Me.Controls.Add(Me.LabelHedefVeriSayfasi)
        Me.Controls.Add(Me.LstBoxKanakCalismaSayfasi)
        Me.Controls.Add(Me.LabelKaynakCalismaSayfasi)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.Name = "FrmHasarliVeri"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Hasarlı Veri Onarımı (ESC-Çıkış)"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LstBoxKanakCalismaSayfasi As ListBox
    Friend WithEvents LabelKaynakCalismaSayfasi As Label
    Friend WithEvents ButtonCalismaSayfasiniGetir As Button
    Friend WithEvents LabelHedefVeriSayfasi As Label
    Friend WithEvents TextBoxVeriSayfasi As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents ComboBoxVeriTipi As ComboBox
    Friend WithEvents ButtonIncelemeBaslat As Button
    Friend WithEvents ButtonHatalıVeridenDevam As Button
    Friend WithEvents LstBoxMesajlar As ListBox
    Friend WithEvents Label4 As Label
    Friend WithEvents lblSutunKodu As Label
    Friend WithEvents LabelSatirNo As Label
    Friend WithEvents TextBoxSatirNo As TextBox
    Friend WithEvents ProgressBar1 As ProgressBar
    Friend WithEvents CheckBoxEkranKontrolu As CheckBox
End Class
