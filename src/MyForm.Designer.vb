Partial Class MyForm
    Inherits System.Windows.Forms.Form

    'NOT: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MyForm))
        LabelKaynakCalismaSayfasi = New Label()
        LabelHedefVeriSayfasi = New Label()
        ListBoxKaynakCalismaSayfalari = New ListBox()
        ButtonCalismaSayfasiniGetir = New Button()
        TextBoxVeriSayfasi = New TextBox()
        ButtonVeriSayfasiOnayi = New Button()
        ListBoxVeriSayfasiSutunlari = New ListBox()
        LabelVeriSayfasiSutunlari = New Label()
        LabelCevapOzellik = New Label()
        TextBoxCevap = New TextBox()
        LabelKategorikEtkenler = New Label()
        ListBoxKategorikEtkenler = New ListBox()
        ButtonFaktorEkle = New Button()
        ButtonFaktorCikar = New Button()
        ButtonANOVA = New Button()
        ButtonHesabiBaslat = New Button()
        ButtonVeriyiDuzelt = New Button()
        ButtonFaktorleriTemizle = New Button()
        ButtonOzellikEkle = New Button()
        ProgressBar1 = New ProgressBar()
        ListBoxOlaylar = New ListBox()
        ButtonEnformasyon = New Button()
        LabelVeriTabani = New Label()
        TextBoxVeriTabani = New TextBox()
        OzellikLabel1 = New Label()
        CheckBox1 = New CheckBox()
        Timer1 = New Timer(components)
        LabelTimer1 = New Label()
        TextBoxZaman1 = New TextBox()
        CheckBoxFilitreKullanımı2 = New CheckBox()
        Label1 = New Label()
        Label2 = New Label()
        TxtBoxRandomFaktor = New TextBox()
        Label3RastgeleEtken = New Label()
        BtnRandomFaktor = New Button()
        Panel1 = New Panel()
        BtnCariateGeriGonder = New Button()
        TextBoxCovariate = New TextBox()
        BtnCovariate = New Button()
        ButtonRndFaktorGeriGonder = New Button()
        ButtonOzellikGeriGonder = New Button()
        NotifyIcon1 = New NotifyIcon(components)
        NotifyIcon2 = New NotifyIcon(components)
        LblNotification = New Label()
        BtnTekYon = New Button()
        ToolTip1 = New ToolTip(components)
        Panel1.SuspendLayout()
        SuspendLayout()
        ' 
        ' LabelKaynakCalismaSayfasi
        ' 
        LabelKaynakCalismaSayfasi.AutoSize = True
        LabelKaynakCalismaSayfasi.Font = New Font("Bookman Old Style", 9F, CType((FontStyle.Bold Or FontStyle.Italic), FontStyle), GraphicsUnit.Point, CByte(162))
        LabelKaynakCalismaSayfasi.Location = New Point(6, 6)
        LabelKaynakCalismaSayfasi.Margin = New Padding(2, 0, 2, 0)
        LabelKaynakCalismaSayfasi.Name = "LabelKaynakCalismaSayfasi"
        LabelKaynakCalismaSayfasi.Size = New Size(163, 15)
        LabelKaynakCalismaSayfasi.TabIndex = 0
        LabelKaynakCalismaSayfasi.Text = "Kaynak Çalışma Sayfası"
        ' 
        ' LabelHedefVeriSayfasi
        ' 
        LabelHedefVeriSayfasi.AutoSize = True
        LabelHedefVeriSayfasi.Font = New Font("Bookman Old Style", 9F, CType((FontStyle.Bold Or FontStyle.Italic), FontStyle), GraphicsUnit.Point, CByte(162))
        LabelHedefVeriSayfasi.Location = New Point(344, 23)
        LabelHedefVeriSayfasi.Margin = New Padding(2, 0, 2, 0)
        LabelHedefVeriSayfasi.Name = "LabelHedefVeriSayfasi"
        LabelHedefVeriSayfasi.Size = New Size(209, 15)
        LabelHedefVeriSayfasi.TabIndex = 1
        LabelHedefVeriSayfasi.Text = "Verilerin Olduğu Sayfa (Sayfa1)"
        ' 
        ' ListBoxKaynakCalismaSayfalari
        ' 
        ListBoxKaynakCalismaSayfalari.BackColor = Color.RoyalBlue
        ListBoxKaynakCalismaSayfalari.Font = New Font("Microsoft Sans Serif", 10.8F, FontStyle.Bold, GraphicsUnit.Point, CByte(162))
        ListBoxKaynakCalismaSayfalari.ForeColor = Color.Gold
        ListBoxKaynakCalismaSayfalari.FormattingEnabled = True
        ListBoxKaynakCalismaSayfalari.ItemHeight = 17
        ListBoxKaynakCalismaSayfalari.Location = New Point(8, 23)
        ListBoxKaynakCalismaSayfalari.Margin = New Padding(2)
        ListBoxKaynakCalismaSayfalari.Name = "ListBoxKaynakCalismaSayfalari"
        ListBoxKaynakCalismaSayfalari.Size = New Size(332, 106)
        ListBoxKaynakCalismaSayfalari.TabIndex = 2
        ' 
        ' ButtonCalismaSayfasiniGetir
        ' 
        ButtonCalismaSayfasiniGetir.BackColor = Color.DarkTurquoise
        ButtonCalismaSayfasiniGetir.Font = New Font("Microsoft Sans Serif", 9F, FontStyle.Bold, GraphicsUnit.Point, CByte(162))
        ButtonCalismaSayfasiniGetir.Location = New Point(344, 37)
        ButtonCalismaSayfasiniGetir.Margin = New Padding(2)
        ButtonCalismaSayfasiniGetir.Name = "ButtonCalismaSayfasiniGetir"
        ButtonCalismaSayfasiniGetir.Size = New Size(114, 48)
        ButtonCalismaSayfasiniGetir.TabIndex = 3
        ButtonCalismaSayfasiniGetir.Text = ">"
        ButtonCalismaSayfasiniGetir.UseVisualStyleBackColor = False
        ' 
        ' TextBoxVeriSayfasi
        ' 
        TextBoxVeriSayfasi.BackColor = SystemColors.MenuHighlight
        TextBoxVeriSayfasi.Font = New Font("Microsoft Sans Serif", 12F, FontStyle.Bold, GraphicsUnit.Point, CByte(162))
        TextBoxVeriSayfasi.ForeColor = SystemColors.Menu
        TextBoxVeriSayfasi.Location = New Point(464, 59)
        TextBoxVeriSayfasi.Margin = New Padding(2)
        TextBoxVeriSayfasi.Name = "TextBoxVeriSayfasi"
        TextBoxVeriSayfasi.Size = New Size(264, 26)
        TextBoxVeriSayfasi.TabIndex = 4
        ' 
        ' ButtonVeriSayfasiOnayi
        ' 
        ButtonVeriSayfasiOnayi.BackColor = Color.DarkTurquoise
        ButtonVeriSayfasiOnayi.Font = New Font("Microsoft Sans Serif", 9F, FontStyle.Bold, GraphicsUnit.Point, CByte(162))
        ButtonVeriSayfasiOnayi.Location = New Point(735, 59)
        ButtonVeriSayfasiOnayi.Margin = New Padding(2)
        ButtonVeriSayfasiOnayi.Name = "ButtonVeriSayfasiOnayi"
        ButtonVeriSayfasiOnayi.Size = New Size(119, 31)
        ButtonVeriSayfasiOnayi.TabIndex = 5
        ButtonVeriSayfasiOnayi.Text = "Onayla"
        ButtonVeriSayfasiOnayi.UseVisualStyleBackColor = False
        ' 
        ' ListBoxVeriSayfasiSutunlari
        ' 
        ListBoxVeriSayfasiSutunlari.BackColor = Color.RoyalBlue
        ListBoxVeriSayfasiSutunlari.Font = New Font("Microsoft Sans Serif", 10.8F, FontStyle.Bold, GraphicsUnit.Point, CByte(162))
        ListBoxVeriSayfasiSutunlari.ForeColor = Color.Gold
        ListBoxVeriSayfasiSutunlari.FormattingEnabled = True
        ListBoxVeriSayfasiSutunlari.ItemHeight = 17
        ListBoxVeriSayfasiSutunlari.Location = New Point(9, 172)
        ListBoxVeriSayfasiSutunlari.Margin = New Padding(2)
        ListBoxVeriSayfasiSutunlari.Name = "ListBoxVeriSayfasiSutunlari"
        ListBoxVeriSayfasiSutunlari.Size = New Size(331, 276)
        ListBoxVeriSayfasiSutunlari.TabIndex = 6
        ' 
        ' LabelVeriSayfasiSutunlari
        ' 
        LabelVeriSayfasiSutunlari.AutoSize = True
        LabelVeriSayfasiSutunlari.Font = New Font("Bookman Old Style", 9F, CType((FontStyle.Bold Or FontStyle.Italic), FontStyle), GraphicsUnit.Point, CByte(162))
        LabelVeriSayfasiSutunlari.Location = New Point(9, 156)
        LabelVeriSayfasiSutunlari.Margin = New Padding(2, 0, 2, 0)
        LabelVeriSayfasiSutunlari.Name = "LabelVeriSayfasiSutunlari"
        LabelVeriSayfasiSutunlari.Size = New Size(150, 15)
        LabelVeriSayfasiSutunlari.TabIndex = 7
        LabelVeriSayfasiSutunlari.Text = "Veri Sayfası Sütunları"
        ' 
        ' LabelCevapOzellik
        ' 
        LabelCevapOzellik.AutoSize = True
        LabelCevapOzellik.Location = New Point(5, 5)
        LabelCevapOzellik.Margin = New Padding(2, 0, 2, 0)
        LabelCevapOzellik.Name = "LabelCevapOzellik"
        LabelCevapOzellik.Size = New Size(72, 13)
        LabelCevapOzellik.TabIndex = 8
        LabelCevapOzellik.Text = "Cevap Özellik"
        ' 
        ' TextBoxCevap
        ' 
        TextBoxCevap.BackColor = SystemColors.MenuHighlight
        TextBoxCevap.Font = New Font("Microsoft Sans Serif", 12F, FontStyle.Bold, GraphicsUnit.Point, CByte(162))
        TextBoxCevap.ForeColor = SystemColors.Menu
        TextBoxCevap.Location = New Point(149, 48)
        TextBoxCevap.Margin = New Padding(2)
        TextBoxCevap.Name = "TextBoxCevap"
        TextBoxCevap.Size = New Size(338, 26)
        TextBoxCevap.TabIndex = 9
        ' 
        ' LabelKategorikEtkenler
        ' 
        LabelKategorikEtkenler.AutoSize = True
        LabelKategorikEtkenler.Font = New Font("Bookman Old Style", 9F, CType((FontStyle.Bold Or FontStyle.Italic), FontStyle), GraphicsUnit.Point, CByte(162))
        LabelKategorikEtkenler.Location = New Point(146, 102)
        LabelKategorikEtkenler.Margin = New Padding(2, 0, 2, 0)
        LabelKategorikEtkenler.Name = "LabelKategorikEtkenler"
        LabelKategorikEtkenler.Size = New Size(152, 15)
        LabelKategorikEtkenler.TabIndex = 10
        LabelKategorikEtkenler.Text = " Kategorik Etkenler (X)"
        ' 
        ' ListBoxKategorikEtkenler
        ' 
        ListBoxKategorikEtkenler.BackColor = Color.RoyalBlue
        ListBoxKategorikEtkenler.Font = New Font("Microsoft Sans Serif", 10.8F, FontStyle.Bold, GraphicsUnit.Point, CByte(162))
        ListBoxKategorikEtkenler.ForeColor = Color.Gold
        ListBoxKategorikEtkenler.FormattingEnabled = True
        ListBoxKategorikEtkenler.ItemHeight = 17
        ListBoxKategorikEtkenler.Location = New Point(150, 119)
        ListBoxKategorikEtkenler.Margin = New Padding(2)
        ListBoxKategorikEtkenler.Name = "ListBoxKategorikEtkenler"
        ListBoxKategorikEtkenler.Size = New Size(338, 106)
        ListBoxKategorikEtkenler.TabIndex = 11
        ' 
        ' ButtonFaktorEkle
        ' 
        ButtonFaktorEkle.BackColor = Color.DarkTurquoise
        ButtonFaktorEkle.Font = New Font("Microsoft Sans Serif", 10.8F, FontStyle.Bold, GraphicsUnit.Point, CByte(162))
        ButtonFaktorEkle.Location = New Point(8, 143)
        ButtonFaktorEkle.Margin = New Padding(2)
        ButtonFaktorEkle.Name = "ButtonFaktorEkle"
        ButtonFaktorEkle.Size = New Size(137, 36)
        ButtonFaktorEkle.TabIndex = 12
        ButtonFaktorEkle.Text = "Faktör>>"
        ButtonFaktorEkle.TextAlign = ContentAlignment.TopCenter
        ButtonFaktorEkle.UseVisualStyleBackColor = False
        ' 
        ' ButtonFaktorCikar
        ' 
        ButtonFaktorCikar.BackColor = Color.DarkTurquoise
        ButtonFaktorCikar.Font = New Font("Microsoft Sans Serif", 10.8F, FontStyle.Bold, GraphicsUnit.Point, CByte(162))
        ButtonFaktorCikar.Location = New Point(8, 183)
        ButtonFaktorCikar.Margin = New Padding(2)
        ButtonFaktorCikar.Name = "ButtonFaktorCikar"
        ButtonFaktorCikar.Size = New Size(137, 42)
        ButtonFaktorCikar.TabIndex = 13
        ButtonFaktorCikar.Text = "<< Faktör"
        ButtonFaktorCikar.UseVisualStyleBackColor = False
        ' 
        ' ButtonANOVA
        ' 
        ButtonANOVA.BackColor = Color.DarkSalmon
        ButtonANOVA.Font = New Font("Microsoft Sans Serif", 7.8F, FontStyle.Bold, GraphicsUnit.Point, CByte(162))
        ButtonANOVA.Location = New Point(654, 558)
        ButtonANOVA.Margin = New Padding(2)
        ButtonANOVA.Name = "ButtonANOVA"
        ButtonANOVA.Size = New Size(208, 42)
        ButtonANOVA.TabIndex = 14
        ButtonANOVA.Text = "Çok Etkenli ANOVA Yap"
        ButtonANOVA.UseVisualStyleBackColor = False
        ' 
        ' ButtonHesabiBaslat
        ' 
        ButtonHesabiBaslat.BackColor = Color.DarkSalmon
        ButtonHesabiBaslat.Font = New Font("Microsoft Sans Serif", 7.8F, FontStyle.Bold, GraphicsUnit.Point, CByte(162))
        ButtonHesabiBaslat.Location = New Point(654, 604)
        ButtonHesabiBaslat.Margin = New Padding(2)
        ButtonHesabiBaslat.Name = "ButtonHesabiBaslat"
        ButtonHesabiBaslat.Size = New Size(208, 49)
        ButtonHesabiBaslat.TabIndex = 15
        ButtonHesabiBaslat.Text = "Genel ANOVA ve Ardından  Arıtma Katsayılarını Bul"
        ButtonHesabiBaslat.UseVisualStyleBackColor = False
        ' 
        ' ButtonVeriyiDuzelt
        ' 
        ButtonVeriyiDuzelt.BackColor = Color.DarkSalmon
        ButtonVeriyiDuzelt.Font = New Font("Microsoft Sans Serif", 7.8F, FontStyle.Bold, GraphicsUnit.Point, CByte(162))
        ButtonVeriyiDuzelt.Location = New Point(654, 657)
        ButtonVeriyiDuzelt.Margin = New Padding(2)
        ButtonVeriyiDuzelt.Name = "ButtonVeriyiDuzelt"
        ButtonVeriyiDuzelt.Size = New Size(210, 44)
        ButtonVeriyiDuzelt.TabIndex = 16
        ButtonVeriyiDuzelt.Text = "Veriyi Çevre Etkilerinden Arındır"
        ButtonVeriyiDuzelt.UseVisualStyleBackColor = False
        ' 
        ' ButtonFaktorleriTemizle
        ' 
        ButtonFaktorleriTemizle.Location = New Point(8, 119)
        ButtonFaktorleriTemizle.Margin = New Padding(2)
        ButtonFaktorleriTemizle.Name = "ButtonFaktorleriTemizle"
        ButtonFaktorleriTemizle.Size = New Size(137, 20)
        ButtonFaktorleriTemizle.TabIndex = 17
        ButtonFaktorleriTemizle.Text = "Faktör Kutularını temizle"
        ButtonFaktorleriTemizle.UseVisualStyleBackColor = True
        ' 
        ' ButtonOzellikEkle
        ' 
        ButtonOzellikEkle.BackColor = Color.DarkTurquoise
        ButtonOzellikEkle.Font = New Font("Microsoft Sans Serif", 7.8F, FontStyle.Bold, GraphicsUnit.Point, CByte(162))
        ButtonOzellikEkle.Location = New Point(8, 20)
        ButtonOzellikEkle.Margin = New Padding(2)
        ButtonOzellikEkle.Name = "ButtonOzellikEkle"
        ButtonOzellikEkle.Size = New Size(137, 54)
        ButtonOzellikEkle.TabIndex = 18
        ButtonOzellikEkle.Text = "Analizi yapılacak özellik"
        ButtonOzellikEkle.UseVisualStyleBackColor = False
        ' 
        ' ProgressBar1
        ' 
        ProgressBar1.Location = New Point(8, 657)
        ProgressBar1.Margin = New Padding(2)
        ProgressBar1.Name = "ProgressBar1"
        ProgressBar1.Size = New Size(641, 24)
        ProgressBar1.TabIndex = 19
        ' 
        ' ListBoxOlaylar
        ' 
        ListBoxOlaylar.BackColor = Color.RoyalBlue
        ListBoxOlaylar.Font = New Font("Century Gothic", 10.2F, FontStyle.Bold, GraphicsUnit.Point, CByte(162))
        ListBoxOlaylar.ForeColor = Color.Gold
        ListBoxOlaylar.FormattingEnabled = True
        ListBoxOlaylar.ItemHeight = 17
        ListBoxOlaylar.Location = New Point(8, 513)
        ListBoxOlaylar.Margin = New Padding(2)
        ListBoxOlaylar.Name = "ListBoxOlaylar"
        ListBoxOlaylar.ScrollAlwaysVisible = True
        ListBoxOlaylar.Size = New Size(643, 140)
        ListBoxOlaylar.TabIndex = 20
        ' 
        ' ButtonEnformasyon
        ' 
        ButtonEnformasyon.BackColor = Color.IndianRed
        ButtonEnformasyon.Location = New Point(754, 6)
        ButtonEnformasyon.Margin = New Padding(2)
        ButtonEnformasyon.Name = "ButtonEnformasyon"
        ButtonEnformasyon.Size = New Size(100, 49)
        ButtonEnformasyon.TabIndex = 21
        ButtonEnformasyon.Text = "Bilgi"
        ButtonEnformasyon.UseVisualStyleBackColor = False
        ' 
        ' LabelVeriTabani
        ' 
        LabelVeriTabani.AutoSize = True
        LabelVeriTabani.Enabled = False
        LabelVeriTabani.Location = New Point(788, 109)
        LabelVeriTabani.Margin = New Padding(2, 0, 2, 0)
        LabelVeriTabani.Name = "LabelVeriTabani"
        LabelVeriTabani.Size = New Size(57, 13)
        LabelVeriTabani.TabIndex = 22
        LabelVeriTabani.Text = "Veritabanı:"
        LabelVeriTabani.Visible = False
        ' 
        ' TextBoxVeriTabani
        ' 
        TextBoxVeriTabani.Enabled = False
        TextBoxVeriTabani.Location = New Point(581, 35)
        TextBoxVeriTabani.Margin = New Padding(2)
        TextBoxVeriTabani.Name = "TextBoxVeriTabani"
        TextBoxVeriTabani.Size = New Size(133, 20)
        TextBoxVeriTabani.TabIndex = 23
        TextBoxVeriTabani.Text = "YOK"
        TextBoxVeriTabani.Visible = False
        ' 
        ' OzellikLabel1
        ' 
        OzellikLabel1.AutoSize = True
        OzellikLabel1.Font = New Font("Bookman Old Style", 9F, CType((FontStyle.Bold Or FontStyle.Italic), FontStyle), GraphicsUnit.Point, CByte(162))
        OzellikLabel1.Location = New Point(195, 27)
        OzellikLabel1.Margin = New Padding(2, 0, 2, 0)
        OzellikLabel1.Name = "OzellikLabel1"
        OzellikLabel1.Size = New Size(115, 15)
        OzellikLabel1.TabIndex = 24
        OzellikLabel1.Text = "Cevap Özellik (Y)"
        ' 
        ' CheckBox1
        ' 
        CheckBox1.AutoSize = True
        CheckBox1.Location = New Point(9, 455)
        CheckBox1.Margin = New Padding(2)
        CheckBox1.Name = "CheckBox1"
        CheckBox1.Size = New Size(139, 17)
        CheckBox1.TabIndex = 25
        CheckBox1.Text = "Arkadaki işlemleri göster"
        CheckBox1.UseVisualStyleBackColor = True
        ' 
        ' LabelTimer1
        ' 
        LabelTimer1.AutoSize = True
        LabelTimer1.Font = New Font("Bookman Old Style", 9F, CType((FontStyle.Bold Or FontStyle.Italic), FontStyle), GraphicsUnit.Point, CByte(162))
        LabelTimer1.Location = New Point(9, 493)
        LabelTimer1.Margin = New Padding(2, 0, 2, 0)
        LabelTimer1.Name = "LabelTimer1"
        LabelTimer1.Size = New Size(71, 15)
        LabelTimer1.TabIndex = 26
        LabelTimer1.Text = " Zaman   :"
        ' 
        ' TextBoxZaman1
        ' 
        TextBoxZaman1.BackColor = SystemColors.MenuHighlight
        TextBoxZaman1.Font = New Font("Bookman Old Style", 9F, FontStyle.Regular, GraphicsUnit.Point, CByte(162))
        TextBoxZaman1.ForeColor = SystemColors.Menu
        TextBoxZaman1.Location = New Point(84, 486)
        TextBoxZaman1.Margin = New Padding(2)
        TextBoxZaman1.Name = "TextBoxZaman1"
        TextBoxZaman1.Size = New Size(140, 22)
        TextBoxZaman1.TabIndex = 27
        ' 
        ' CheckBoxFilitreKullanımı2
        ' 
        CheckBoxFilitreKullanımı2.AutoSize = True
        CheckBoxFilitreKullanımı2.Checked = True
        CheckBoxFilitreKullanımı2.CheckState = CheckState.Checked
        CheckBoxFilitreKullanımı2.Enabled = False
        CheckBoxFilitreKullanımı2.Location = New Point(215, 455)
        CheckBoxFilitreKullanımı2.Margin = New Padding(2)
        CheckBoxFilitreKullanımı2.Name = "CheckBoxFilitreKullanımı2"
        CheckBoxFilitreKullanımı2.Size = New Size(125, 17)
        CheckBoxFilitreKullanımı2.TabIndex = 28
        CheckBoxFilitreKullanımı2.Text = "Çözümde filitre kullan"
        CheckBoxFilitreKullanımı2.UseVisualStyleBackColor = True
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.Location = New Point(413, 109)
        Label1.Margin = New Padding(2, 0, 2, 0)
        Label1.Name = "Label1"
        Label1.Size = New Size(39, 13)
        Label1.TabIndex = 29
        Label1.Text = "Label1"
        Label1.Visible = False
        ' 
        ' Label2
        ' 
        Label2.AutoSize = True
        Label2.BackColor = Color.CadetBlue
        Label2.Font = New Font("Bookman Old Style", 12F, CType((FontStyle.Bold Or FontStyle.Italic), FontStyle), GraphicsUnit.Point, CByte(162))
        Label2.ForeColor = SystemColors.HighlightText
        Label2.Location = New Point(512, 110)
        Label2.Margin = New Padding(2, 0, 2, 0)
        Label2.Name = "Label2"
        Label2.Size = New Size(230, 19)
        Label2.TabIndex = 30
        Label2.Text = "Cevap  = mu + etkenler + e"
        ' 
        ' TxtBoxRandomFaktor
        ' 
        TxtBoxRandomFaktor.BackColor = SystemColors.Info
        TxtBoxRandomFaktor.Enabled = False
        TxtBoxRandomFaktor.Font = New Font("Microsoft Sans Serif", 12F, FontStyle.Regular, GraphicsUnit.Point, CByte(162))
        TxtBoxRandomFaktor.ForeColor = Color.MidnightBlue
        TxtBoxRandomFaktor.Location = New Point(149, 331)
        TxtBoxRandomFaktor.Margin = New Padding(2)
        TxtBoxRandomFaktor.Name = "TxtBoxRandomFaktor"
        TxtBoxRandomFaktor.Size = New Size(345, 26)
        TxtBoxRandomFaktor.TabIndex = 31
        ' 
        ' Label3RastgeleEtken
        ' 
        Label3RastgeleEtken.AutoSize = True
        Label3RastgeleEtken.Font = New Font("Bookman Old Style", 10F, CType((FontStyle.Bold Or FontStyle.Italic), FontStyle), GraphicsUnit.Point, CByte(162))
        Label3RastgeleEtken.Location = New Point(195, 309)
        Label3RastgeleEtken.Margin = New Padding(2, 0, 2, 0)
        Label3RastgeleEtken.Name = "Label3RastgeleEtken"
        Label3RastgeleEtken.Size = New Size(144, 17)
        Label3RastgeleEtken.TabIndex = 32
        Label3RastgeleEtken.Text = "Raslantısal Etken"
        ' 
        ' BtnRandomFaktor
        ' 
        BtnRandomFaktor.BackColor = Color.DarkTurquoise
        BtnRandomFaktor.Enabled = False
        BtnRandomFaktor.Font = New Font("Microsoft Sans Serif", 10.2F, FontStyle.Bold, GraphicsUnit.Point, CByte(162))
        BtnRandomFaktor.Location = New Point(3, 303)
        BtnRandomFaktor.Margin = New Padding(2)
        BtnRandomFaktor.Name = "BtnRandomFaktor"
        BtnRandomFaktor.Size = New Size(142, 54)
        BtnRandomFaktor.TabIndex = 33
        BtnRandomFaktor.Text = "Tesadüfi  faktör  >>"
        BtnRandomFaktor.UseVisualStyleBackColor = False
        ' 
        ' Panel1
        ' 
        Panel1.BackColor = Color.DarkGray
        Panel1.Controls.Add(BtnCariateGeriGonder)
        Panel1.Controls.Add(TextBoxCovariate)
        Panel1.Controls.Add(BtnCovariate)
        Panel1.Controls.Add(ButtonRndFaktorGeriGonder)
        Panel1.Controls.Add(ButtonOzellikGeriGonder)
        Panel1.Controls.Add(ListBoxKategorikEtkenler)
        Panel1.Controls.Add(BtnRandomFaktor)
        Panel1.Controls.Add(LabelCevapOzellik)
        Panel1.Controls.Add(Label3RastgeleEtken)
        Panel1.Controls.Add(TextBoxCevap)
        Panel1.Controls.Add(TxtBoxRandomFaktor)
        Panel1.Controls.Add(LabelKategorikEtkenler)
        Panel1.Controls.Add(ButtonFaktorEkle)
        Panel1.Controls.Add(ButtonFaktorCikar)
        Panel1.Controls.Add(ButtonFaktorleriTemizle)
        Panel1.Controls.Add(ButtonOzellikEkle)
        Panel1.Controls.Add(OzellikLabel1)
        Panel1.Location = New Point(360, 131)
        Panel1.Margin = New Padding(2)
        Panel1.Name = "Panel1"
        Panel1.Size = New Size(502, 374)
        Panel1.TabIndex = 34
        ' 
        ' BtnCariateGeriGonder
        ' 
        BtnCariateGeriGonder.BackColor = Color.Silver
        BtnCariateGeriGonder.Location = New Point(149, 239)
        BtnCariateGeriGonder.Name = "BtnCariateGeriGonder"
        BtnCariateGeriGonder.Size = New Size(41, 23)
        BtnCariateGeriGonder.TabIndex = 38
        BtnCariateGeriGonder.Text = "<<"
        BtnCariateGeriGonder.UseVisualStyleBackColor = False
        ' 
        ' TextBoxCovariate
        ' 
        TextBoxCovariate.BackColor = SystemColors.Info
        TextBoxCovariate.Font = New Font("Microsoft Sans Serif", 12F, FontStyle.Regular, GraphicsUnit.Point, CByte(162))
        TextBoxCovariate.ForeColor = Color.MidnightBlue
        TextBoxCovariate.Location = New Point(150, 268)
        TextBoxCovariate.Name = "TextBoxCovariate"
        TextBoxCovariate.ReadOnly = True
        TextBoxCovariate.Size = New Size(344, 26)
        TextBoxCovariate.TabIndex = 37
        ' 
        ' BtnCovariate
        ' 
        BtnCovariate.BackColor = Color.DarkTurquoise
        BtnCovariate.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(162))
        BtnCovariate.Location = New Point(8, 255)
        BtnCovariate.Name = "BtnCovariate"
        BtnCovariate.Size = New Size(137, 39)
        BtnCovariate.TabIndex = 36
        BtnCovariate.Text = "Kovaryet"
        BtnCovariate.UseVisualStyleBackColor = False
        ' 
        ' ButtonRndFaktorGeriGonder
        ' 
        ButtonRndFaktorGeriGonder.BackColor = Color.Silver
        ButtonRndFaktorGeriGonder.Location = New Point(150, 303)
        ButtonRndFaktorGeriGonder.Name = "ButtonRndFaktorGeriGonder"
        ButtonRndFaktorGeriGonder.Size = New Size(40, 23)
        ButtonRndFaktorGeriGonder.TabIndex = 35
        ButtonRndFaktorGeriGonder.Text = "<<"
        ButtonRndFaktorGeriGonder.UseVisualStyleBackColor = False
        ' 
        ' ButtonOzellikGeriGonder
        ' 
        ButtonOzellikGeriGonder.BackColor = Color.Silver
        ButtonOzellikGeriGonder.Location = New Point(150, 23)
        ButtonOzellikGeriGonder.Name = "ButtonOzellikGeriGonder"
        ButtonOzellikGeriGonder.Size = New Size(40, 23)
        ButtonOzellikGeriGonder.TabIndex = 34
        ButtonOzellikGeriGonder.Text = "<<"
        ButtonOzellikGeriGonder.UseVisualStyleBackColor = False
        ' 
        ' NotifyIcon1
        ' 
        NotifyIcon1.Text = "NotifyIcon1"
        NotifyIcon1.Visible = True
        ' 
        ' NotifyIcon2
        ' 
        NotifyIcon2.Text = "NotifyIcon2"
        NotifyIcon2.Visible = True
        ' 
        ' LblNotification
        ' 
        LblNotification.AutoSize = True
        LblNotification.Location = New Point(12, 717)
        LblNotification.Name = "LblNotification"
        LblNotification.Size = New Size(39, 13)
        LblNotification.TabIndex = 35
        LblNotification.Text = "Bildirim"
        ' 
        ' BtnTekYon
        ' 
        BtnTekYon.BackColor = Color.DarkSalmon
        BtnTekYon.Font = New Font("Microsoft Sans Serif", 7.8F, FontStyle.Bold)
        BtnTekYon.ForeColor = SystemColors.ActiveCaptionText
        BtnTekYon.Location = New Point(654, 510)
        BtnTekYon.Name = "BtnTekYon"
        BtnTekYon.Size = New Size(210, 43)
        BtnTekYon.TabIndex = 36
        BtnTekYon.Text = "Tek Etkenli ANOVA yap"
        BtnTekYon.UseVisualStyleBackColor = False
        ' 
        ' MyForm
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        BackColor = Color.Gainsboro
        ClientSize = New Size(900, 760)
        Controls.Add(BtnTekYon)
        Controls.Add(LblNotification)
        Controls.Add(Panel1)
        Controls.Add(Label2)
        Controls.Add(Label1)
        Controls.Add(CheckBoxFilitreKullanımı2)
        Controls.Add(TextBoxZaman1)
        Controls.Add(LabelTimer1)
        Controls.Add(CheckBox1)
        Controls.Add(TextBoxVeriTabani)
        Controls.Add(LabelVeriTabani)
        Controls.Add(ButtonEnformasyon)
        Controls.Add(ListBoxOlaylar)
        Controls.Add(ProgressBar1)
        Controls.Add(ButtonVeriyiDuzelt)
        Controls.Add(ButtonHesabiBaslat)
        Controls.Add(ButtonANOVA)
        Controls.Add(LabelVeriSayfasiSutunlari)
        Controls.Add(ListBoxVeriSayfasiSutunlari)
        Controls.Add(ButtonVeriSayfasiOnayi)
        Controls.Add(TextBoxVeriSayfasi)
        Controls.Add(ButtonCalismaSayfasiniGetir)
        Controls.Add(ListBoxKaynakCalismaSayfalari)
        Controls.Add(LabelHedefVeriSayfasi)
        Controls.Add(LabelKaynakCalismaSayfasi)
        ForeColor = SystemColors.ActiveCaptionText
        Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        KeyPreview = True
        Margin = New Padding(2)
        Name = "MyForm"
        StartPosition = FormStartPosition.CenterScreen
        Text = "(ESC - ÇIKIŞ) WelbeZo Damızlık Seçim Asistanı 4.0 - 7.0  - Prof.Dr.Deniz ÖRNEK - 25.09.2021 - 04.12.2026"
        TransparencyKey = Color.FromArgb(CByte(128), CByte(64), CByte(64))
        Panel1.ResumeLayout(False)
        Panel1.PerformLayout()
        ResumeLayout(False)
        PerformLayout()
    End Sub

End Class
