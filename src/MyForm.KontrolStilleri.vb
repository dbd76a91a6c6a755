' Holds the designer-declared controls of the ANOVA form and gives them a dark theme. Helper
' routines restyle buttons, list boxes and text boxes, and the list box and text box helpers
' attach event handlers that do owner drawing and focus colouring. Covariate F, P and R² results
' are kept as public form properties. The styling helpers must run after the controls exist,
' because StylizeButton also writes texts into a fixed set of named buttons. SmartDoEvents lets
' long computations optionally keep the window responsive.
Partial Public Class MyForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Pumps pending window messages only when CheckBox1 is ticked, so a long loop that calls this
    ''' each step can repaint and react to clicks; unticked, the call does nothing and the loop runs
    ''' without yielding.
    ''' </summary>
    Public Sub SmartDoEvents()
        If CheckBox1.Checked Then Application.DoEvents()
    End Sub

    Private Sub StylizeButton(btn As Button, bgColor As Color)
        ' Buton rengi ve genel stil
        btn.BackColor = bgColor
        btn.ForeColor = Color.White
        btn.FlatStyle = FlatStyle.Flat
        btn.FlatAppearance.BorderSize = 0


        ' Hover lightens the base colour by 20% and pressing darkens it by 10%, so any bgColor
        ' gets matching feedback without separate colour constants.
        btn.FlatAppearance.MouseOverBackColor = ControlPaint.Light(bgColor, 0.2F)
        btn.FlatAppearance.MouseDownBackColor = ControlPaint.Dark(bgColor, 0.1F)

        ' Font ve metin iyileştirmeleri
        btn.Font = New Font("Segoe UI Emoji", 10, FontStyle.Bold)
        btn.Cursor = Cursors.Hand
        btn.Padding = New Padding(10, 5, 10, 5)

        ' Özel metinleri dinamik değiştirmek
        ButtonHesabiBaslat.Text = "▶ Modeli Çöz"
        ButtonANOVA.Text = "📊 Çok Yönlü ANOVA "
        BtnTekYon.Text = "📈 Tek Yönlü ANOVA"
        ButtonVeriyiDuzelt.Text = "🔧 Veriyi Düzelt"
        ' U+FE0F asks for the emoji presentation of the information sign.
        ButtonEnformasyon.Text = "ℹ" & ChrW(&HFE0F) & " Bilgi"
        ButtonOzellikEkle.Text = "➕ Cevap Özellik Ekle"
        ButtonCalismaSayfasiniGetir.Text = "📂 Çalışma Sayfasını Getir"
        ButtonVeriSayfasiOnayi.Text = "✅ Onayla"
        ButtonFaktorEkle.Text = "➕ Faktor Ekle"
        ButtonFaktorCikar.Text = "➖ Faktor Çıkar"
        BtnCovariate.Text = "📉 Kovaryet Ekle"
        BtnRandomFaktor.Text = "🎲 Şansa Bağlı Faktor"
    End Sub

    Private Sub StylizeListBox(lstBox As ListBox)

        lstBox.BorderStyle = BorderStyle.FixedSingle
        lstBox.BackColor = Color.FromArgb(52, 52, 56)
        lstBox.ForeColor = Color.FromArgb(230, 230, 230)
        lstBox.Font = New Font("Segoe UI", 9)
        lstBox.ItemHeight = 18
        ' OwnerDrawFixed makes the list box raise DrawItem for every item at the fixed 18-pixel
        ' height, so ListBox_DrawItem below does all the item painting.
        lstBox.DrawMode = DrawMode.OwnerDrawFixed
        ' Each call adds another handler, so styling the same list box twice would paint each item
        ' twice.
        AddHandler lstBox.DrawItem, AddressOf ListBox_DrawItem
    End Sub
    Private Sub ListBox_DrawItem(sender As Object, e As DrawItemEventArgs)
        ' An index of -1 arrives when there is no item to draw, and Items(-1) would throw.
        If e.Index < 0 Then Return
        e.DrawBackground()

        Dim lst As ListBox = CType(sender, ListBox)
        Dim itemText As String = lst.Items(e.Index).ToString()

        ' State is a flag set that can also carry Focus and other bits, so the Selected bit is
        ' masked out rather than compared whole.
        If (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
            Using secimFircasi As New SolidBrush(Color.FromArgb(51, 153, 255))
                e.Graphics.FillRectangle(secimFircasi, e.Bounds)
            End Using
            e.Graphics.DrawString(itemText, e.Font, Brushes.White, e.Bounds, StringFormat.GenericDefault)
        Else
            ' Unselected items keep the background painted by DrawBackground and use light grey
            ' text.
            e.Graphics.DrawString(itemText, e.Font, Brushes.Gainsboro, e.Bounds, StringFormat.GenericDefault)
        End If

        ' Drawn last so the focus rectangle stays on top of the fill and the text.
        e.DrawFocusRectangle()
    End Sub
    Private Sub StylizeTextBox(txt As TextBox, Optional isReadOnly As Boolean = False)

        txt.Font = New Font("Segoe UI", 10)
        txt.BorderStyle = BorderStyle.FixedSingle

        ' isReadOnly only picks colours; it does not set txt.ReadOnly.
        If isReadOnly Then
            txt.BackColor = Color.FromArgb(58, 58, 61)
            txt.ForeColor = Color.FromArgb(200, 200, 200)
        Else
            txt.BackColor = Color.FromArgb(38, 38, 41)
            txt.ForeColor = Color.FromArgb(230, 230, 230)
        End If


        ' Enter and Leave handlers are added on every call, so each text box should be styled
        ' once.
        AddHandler txt.Enter, AddressOf TextBox_Enter
        AddHandler txt.Leave, AddressOf TextBox_Leave
    End Sub
    Private Sub TextBox_Enter(sender As Object, e As EventArgs)
        Dim txt As TextBox = CType(sender, TextBox)
        ' Checks the control's own ReadOnly property, not the isReadOnly argument used for
        ' styling, so a box styled as read-only but still editable is highlighted on focus.
        If Not txt.ReadOnly Then
            txt.BackColor = Color.FromArgb(55, 60, 68)
        End If
    End Sub


End Class
