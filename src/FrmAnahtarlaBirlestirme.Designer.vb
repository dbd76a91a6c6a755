<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmAnahtarlaBirlestirme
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
        Me.mainLayout = New System.Windows.Forms.TableLayoutPanel()
        Me.filterLayout = New System.Windows.Forms.TableLayoutPanel()
        Me.lblKaynakSayfa = New System.Windows.Forms.Label()
        Me.cmbKaynakSayfa = New System.Windows.Forms.ComboBox()
        Me.lblHedefSayfa = New System.Windows.Forms.Label()
        Me.cmbHedefSayfa = New System.Windows.Forms.ComboBox()
        Me.lblKaynakAnahtar = New System.Windows.Forms.Label()
        Me.cmbKaynakAnahtar = New System.Windows.Forms.ComboBox()
        Me.lblHedefAnahtar = New System.Windows.Forms.Label()
        Me.cmbHedefAnahtar = New System.Windows.Forms.ComboBox()
        Me.lblAlanlar = New System.Windows.Forms.Label()
        Me.clbAlanlar = New System.Windows.Forms.CheckedListBox()
        Me.buttonPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.btnOnizle = New System.Windows.Forms.Button()
        Me.btnBirlestir = New System.Windows.Forms.Button()
        Me.btnTemizle = New System.Windows.Forms.Button()
        Me.lblHedefYazmaSutunu = New System.Windows.Forms.Label()
        Me.cmbHedefYazmaSutunu = New System.Windows.Forms.ComboBox()
        Me.mainSplit = New System.Windows.Forms.SplitContainer()
        Me.dgvKaynak = New System.Windows.Forms.DataGridView()
        Me.dgvSonuc = New System.Windows.Forms.DataGridView()
        Me.statusStrip = New System.Windows.Forms.StatusStrip()
        Me.lblToplam = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblEslesen = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblEslmeyen = New System.Windows.Forms.ToolStripStatusLabel()
        Me.mainLayout.SuspendLayout()
        Me.filterLayout.SuspendLayout()
        Me.buttonPanel.SuspendLayout()
        CType(Me.mainSplit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mainSplit.Panel1.SuspendLayout()
        Me.mainSplit.Panel2.SuspendLayout()
        Me.mainSplit.SuspendLayout()
        CType(Me.dgvKaynak, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvSonuc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.statusStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'mainLayout
        '
        Me.mainLayout.ColumnCount = 1
        Me.mainLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.mainLayout.Controls.Add(Me.filterLayout, 0, 0)
        Me.mainLayout.Controls.Add(Me.mainSplit, 0, 1)
        Me.mainLayout.Controls.Add(Me.statusStrip, 0, 2)
        Me.mainLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.mainLayout.Location = New System.Drawing.Point(0, 0)
        Me.mainLayout.Name = "mainLayout"
        Me.mainLayout.RowCount = 3
        Me.mainLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 170.0!))
        Me.mainLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.mainLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 28.0!))
        Me.mainLayout.Size = New System.Drawing.Size(1100, 620)
        Me.mainLayout.TabIndex = 0
        '
        'filterLayout
        '
        Me.filterLayout.ColumnCount = 6
        Me.filterLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 130.0!))
        Me.filterLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 230.0!))
        Me.filterLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 130.0!))
        Me.filterLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 230.0!))
        Me.filterLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 120.0!))
        Me.filterLayout.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.filterLayout.Controls.Add(Me.lblKaynakSayfa, 0, 0)
        Me.filterLayout.Controls.Add(Me.cmbKaynakSayfa, 1, 0)
        Me.filterLayout.Controls.Add(Me.lblHedefSayfa, 2, 0)
        Me.filterLayout.Controls.Add(Me.cmbHedefSayfa, 3, 0)
        Me.filterLayout.Controls.Add(Me.lblKaynakAnahtar, 0, 1)
        Me.filterLayout.Controls.Add(Me.cmbKaynakAnahtar, 1, 1)
        Me.filterLayout.Controls.Add(Me.lblHedefAnahtar, 2, 1)
        Me.filterLayout.Controls.Add(Me.cmbHedefAnahtar, 3, 1)
        Me.filterLayout.Controls.Add(Me.lblAlanlar, 4, 0)
        Me.filterLayout.Controls.Add(Me.clbAlanlar, 5, 0)
        Me.filterLayout.Controls.Add(Me.buttonPanel, 0, 2)
        Me.filterLayout.Dock = System.Windows.Forms.DockStyle.Fill
        Me.filterLayout.Location = New System.Drawing.Point(3, 3)
        Me.filterLayout.Name = "filterLayout"
        Me.filterLayout.RowCount = 3
        Me.filterLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 36.0!))
        Me.filterLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 36.0!))
        Me.filterLayout.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.filterLayout.Size = New System.Drawing.Size(1094, 164)
        Me.filterLayout.TabIndex = 0
        '
        'lblKaynakSayfa
        '
        Me.lblKaynakSayfa.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblKaynakSayfa.AutoSize = True
        Me.lblKaynakSayfa.Location = New System.Drawing.Point(3, 11)
        Me.lblKaynakSayfa.Name = "lblKaynakSayfa"
        Me.lblKaynakSayfa.Size = New System.Drawing.Size(71, 13)
        Me.lblKaynakSayfa.TabIndex = 0
        Me.lblKaynakSayfa.Text = "Kaynak sayfa"
        '
        'cmbKaynakSayfa
        '
        Me.cmbKaynakSayfa.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbKaynakSayfa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbKaynakSayfa.FormattingEnabled = True
        Me.cmbKaynakSayfa.Location = New System.Drawing.Point(133, 7)
        Me.cmbKaynakSayfa.Name = "cmbKaynakSayfa"
        Me.cmbKaynakSayfa.Size = New System.Drawing.Size(224, 21)
        Me.cmbKaynakSayfa.TabIndex = 1
        '
        'lblHedefSayfa
        '
        Me.lblHedefSayfa.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblHedefSayfa.AutoSize = True
        Me.lblHedefSayfa.Location = New System.Drawing.Point(423, 11)
        Me.lblHedefSayfa.Name = "lblHedefSayfa"
        Me.lblHedefSayfa.Size = New System.Drawing.Size(64, 13)
        Me.lblHedefSayfa.TabIndex = 2
        Me.lblHedefSayfa.Text = "Hedef sayfa"
        '
        'cmbHedefSayfa
        '
        Me.cmbHedefSayfa.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbHedefSayfa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbHedefSayfa.FormattingEnabled = True
        Me.cmbHedefSayfa.Location = New System.Drawing.Point(493, 7)
        Me.cmbHedefSayfa.Name = "cmbHedefSayfa"
        Me.cmbHedefSayfa.Size = New System.Drawing.Size(224, 21)
        Me.cmbHedefSayfa.TabIndex = 3
        '
        'lblKaynakAnahtar
        '
        Me.lblKaynakAnahtar.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblKaynakAnahtar.AutoSize = True
        Me.lblKaynakAnahtar.Location = New System.Drawing.Point(3, 47)
        Me.lblKaynakAnahtar.Name = "lblKaynakAnahtar"
        Me.lblKaynakAnahtar.Size = New System.Drawing.Size(82, 13)
        Me.lblKaynakAnahtar.TabIndex = 4
        Me.lblKaynakAnahtar.Text = "Kaynak anahtar"
        '
        'cmbKaynakAnahtar
        '
        Me.cmbKaynakAnahtar.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbKaynakAnahtar.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbKaynakAnahtar.FormattingEnabled = True
        Me.cmbKaynakAnahtar.Location = New System.Drawing.Point(133, 43)
        Me.cmbKaynakAnahtar.Name = "cmbKaynakAnahtar"
        Me.cmbKaynakAnahtar.Size = New System.Drawing.Size(224, 21)
        Me.cmbKaynakAnahtar.TabIndex = 5
        '
        'lblHedefAnahtar
        '
        Me.lblHedefAnahtar.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblHedefAnahtar.AutoSize = True
        Me.lblHedefAnahtar.Location = New System.Drawing.Point(412, 47)
        Me.lblHedefAnahtar.Name = "lblHedefAnahtar"
        Me.lblHedefAnahtar.Size = New System.Drawing.Size(75, 13)
        Me.lblHedefAnahtar.TabIndex = 6
        Me.lblHedefAnahtar.Text = "Hedef anahtar"
        '
        'cmbHedefAnahtar
        '
        Me.cmbHedefAnahtar.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbHedefAnahtar.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbHedefAnahtar.FormattingEnabled = True
        Me.cmbHedefAnahtar.Location = New System.Drawing.Point(493, 43)
        Me.cmbHedefAnahtar.Name = "cmbHedefAnahtar"
        Me.cmbHedefAnahtar.Size = New System.Drawing.Size(224, 21)
        Me.cmbHedefAnahtar.TabIndex = 7
        '
        'lblAlanlar
        '
        Me.lblAlanlar.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblAlanlar.AutoSize = True
        Me.lblAlanlar.Location = New System.Drawing.Point(755, 29)
        Me.lblAlanlar.Name = "lblAlanlar"
        Me.filterLayout.SetRowSpan(Me.lblAlanlar, 2)
        Me.lblAlanlar.Size = New System.Drawing.Size(82, 13)
        Me.lblAlanlar.TabIndex = 8
        Me.lblAlanlar.Text = "Alınacak alanlar"
        '
        'clbAlanlar
        '
        Me.clbAlanlar.CheckOnClick = True
        Me.clbAlanlar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.clbAlanlar.FormattingEnabled = True
        Me.clbAlanlar.IntegralHeight = False
        Me.clbAlanlar.Location = New System.Drawing.Point(843, 3)
        Me.clbAlanlar.Name = "clbAlanlar"
        Me.filterLayout.SetRowSpan(Me.clbAlanlar, 3)
        Me.clbAlanlar.Size = New System.Drawing.Size(248, 158)
        Me.clbAlanlar.TabIndex = 9
        '
        'buttonPanel
        '
        Me.filterLayout.SetColumnSpan(Me.buttonPanel, 4)
        Me.buttonPanel.Controls.Add(Me.btnOnizle)
        Me.buttonPanel.Controls.Add(Me.btnBirlestir)
        Me.buttonPanel.Controls.Add(Me.btnTemizle)
        Me.buttonPanel.Controls.Add(Me.lblHedefYazmaSutunu)
        Me.buttonPanel.Controls.Add(Me.cmbHedefYazmaSutunu)
        Me.buttonPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.buttonPanel.Location = New System.Drawing.Point(3, 75)
        Me.buttonPanel.Name = "buttonPanel"
        Me.buttonPanel.Size = New System.Drawing.Size(714, 86)
        Me.buttonPanel.TabIndex = 10
        '
        'btnOnizle
        '
        Me.btnOnizle.Location = New System.Drawing.Point(3, 3)
        Me.btnOnizle.Name = "btnOnizle"
        Me.btnOnizle.Size = New System.Drawing.Size(130, 32)
        Me.btnOnizle.TabIndex = 0
        Me.btnOnizle.Text = "Önizle"
        Me.btnOnizle.UseVisualStyleBackColor = True
        '
        'btnBirlestir
        '
        Me.btnBirlestir.Location = New System.Drawing.Point(139, 3)
        Me.btnBirlestir.Name = "btnBirlestir"
        Me.btnBirlestir.Size = New System.Drawing.Size(130, 32)
        Me.btnBirlestir.TabIndex = 1
        Me.btnBirlestir.Text = "Birleştir"
        Me.btnBirlestir.UseVisualStyleBackColor = True
        '
        'btnTemizle
        '
        Me.btnTemizle.Location = New System.Drawing.Point(275, 3)
        Me.btnTemizle.Name = "btnTemizle"
        Me.btnTemizle.Size = New System.Drawing.Size(130, 32)
        Me.btnTemizle.TabIndex = 2
        Me.btnTemizle.Text = "Temizle"
        Me.btnTemizle.UseVisualStyleBackColor = True
        '
        'lblHedefYazmaSutunu
        '
        Me.lblHedefYazmaSutunu.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblHedefYazmaSutunu.AutoSize = True
        Me.lblHedefYazmaSutunu.Location = New System.Drawing.Point(411, 12)
        Me.lblHedefYazmaSutunu.Name = "lblHedefYazmaSutunu"
        Me.lblHedefYazmaSutunu.Size = New System.Drawing.Size(112, 13)
        Me.lblHedefYazmaSutunu.TabIndex = 3
        Me.lblHedefYazmaSutunu.Text = "Yazılacak hedef sütun"
        '
        'cmbHedefYazmaSutunu
        '
        Me.cmbHedefYazmaSutunu.FormattingEnabled = True
        Me.cmbHedefYazmaSutunu.Location = New System.Drawing.Point(529, 3)
        Me.cmbHedefYazmaSutunu.Name = "cmbHedefYazmaSutunu"
        Me.cmbHedefYazmaSutunu.Size = New System.Drawing.Size(170, 21)
        Me.cmbHedefYazmaSutunu.TabIndex = 4
        '
        'mainSplit
        '
        Me.mainSplit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.mainSplit.Location = New System.Drawing.Point(3, 173)
        Me.mainSplit.Name = "mainSplit"
        '
        'mainSplit.Panel1
        '
        Me.mainSplit.Panel1.Controls.Add(Me.dgvKaynak)
        '
        'mainSplit.Panel2
        '
        Me.mainSplit.Panel2.Controls.Add(Me.dgvSonuc)
        Me.mainSplit.Size = New System.Drawing.Size(1094, 416)
        Me.mainSplit.SplitterDistance = 547
        Me.mainSplit.TabIndex = 1
        '
        'dgvKaynak
        '
        Me.dgvKaynak.AllowUserToAddRows = False
        Me.dgvKaynak.AllowUserToDeleteRows = False
        Me.dgvKaynak.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvKaynak.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvKaynak.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvKaynak.Location = New System.Drawing.Point(0, 0)
        Me.dgvKaynak.Name = "dgvKaynak"
        Me.dgvKaynak.ReadOnly = True
        Me.dgvKaynak.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvKaynak.Size = New System.Drawing.Size(547, 416)
        Me.dgvKaynak.TabIndex = 0
        '
        'dgvSonuc
        '
        Me.dgvSonuc.AllowUserToAddRows = False
        Me.dgvSonuc.AllowUserToDeleteRows = False
        Me.dgvSonuc.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvSonuc.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvSonuc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvSonuc.Location = New System.Drawing.Point(0, 0)
        Me.dgvSonuc.Name = "dgvSonuc"
        Me.dgvSonuc.ReadOnly = True
        Me.dgvSonuc.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvSonuc.Size = New System.Drawing.Size(543, 416)
        Me.dgvSonuc.TabIndex = 0
        '
        'statusStrip
        '
        Me.statusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblToplam, Me.lblEslesen, Me.lblEslmeyen})
        Me.statusStrip.Location = New System.Drawing.Point(0, 598)
        Me.statusStrip.Name = "statusStrip"
        Me.statusStrip.Size = New System.Drawing.Size(1100, 22)
        Me.statusStrip.TabIndex = 2
        Me.statusStrip.Text = "statusStrip1"
        '
        'lblToplam
        '
        Me.lblToplam.Name = "lblToplam"
        Me.lblToplam.Size = New System.Drawing.Size(59, 17)
        Me.lblToplam.Text = "Toplam: 0"
        '
        'lblEslesen
        '
        Me.lblEslesen.Name = "lblEslesen"
        Me.lblEslesen.Padding = New System.Windows.Forms.Padding(16, 0, 0, 0)
        Me.lblEslesen.Size = New System.Drawing.Size(73, 17)
        Me.lblEslesen.Text = "Eşleşen: 0"
        '
        'lblEslmeyen
        '
        Me.lblEslmeyen.Name = "lblEslmeyen"
        Me.lblEslmeyen.Padding = New System.Windows.Forms.Padding(16, 0, 0, 0)
        Me.lblEslmeyen.Size = New System.Drawing.Size(96, 17)
        Me.lblEslmeyen.Text = "Eşleşmeyen: 0"
        '
        'FrmAnahtarlaBirlestirme
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1100, 620)
        Me.Controls.Add(Me.mainLayout)
        Me.MinimumSize = New System.Drawing.Size(1116, 659)
        Me.Name = "FrmAnahtarlaBirlestirme"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "(ESC-Çıkış) Anahtar Bazlı Düşey Birleştirme"
        Me.mainLayout.ResumeLayout(False)
        Me.mainLayout.PerformLayout()
        Me.filterLayout.ResumeLayout(False)
        Me.filterLayout.PerformLayout()
        Me.buttonPanel.ResumeLayout(False)
        Me.buttonPanel.PerformLayout()
        Me.mainSplit.Panel1.ResumeLayout(False)
        Me.mainSplit.Panel2.ResumeLayout(False)
        CType(Me.mainSplit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mainSplit.ResumeLayout(False)
        CType(Me.dgvKaynak, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvSonuc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.statusStrip.ResumeLayout(False)
        Me.statusStrip.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents mainLayout As TableLayoutPanel
    Friend WithEvents filterLayout As TableLayoutPanel
    Friend WithEvents lblKaynakSayfa As Label
    Friend WithEvents cmbKaynakSayfa As ComboBox
    Friend WithEvents lblHedefSayfa As Label
    Friend WithEvents cmbHedefSayfa As ComboBox
    Friend WithEvents lblKaynakAnahtar As Label
    Friend WithEvents cmbKaynakAnahtar As ComboBox
    Friend WithEvents lblHedefAnahtar As Label
    Friend WithEvents cmbHedefAnahtar As ComboBox
    Friend WithEvents lblAlanlar As Label
    Friend WithEvents clbAlanlar As CheckedListBox
    Friend WithEvents buttonPanel As FlowLayoutPanel
    Friend WithEvents btnOnizle As Button
    Friend WithEvents btnBirlestir As Button
    Friend WithEvents btnTemizle As Button
    Friend WithEvents lblHedefYazmaSutunu As Label
    Friend WithEvents cmbHedefYazmaSutunu As ComboBox
    Friend WithEvents mainSplit As SplitContainer
    Friend WithEvents dgvKaynak As DataGridView
    Friend WithEvents dgvSonuc As DataGridView
    Friend WithEvents statusStrip As StatusStrip
    Friend WithEvents lblToplam As ToolStripStatusLabel
    Friend WithEvents lblEslesen As ToolStripStatusLabel
    Friend WithEvents lblEslmeyen As ToolStripStatusLabel
End Class
