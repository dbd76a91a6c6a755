<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmEnformasyon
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmEnformasyon))
        Me.ListBoxEnformasyon = New System.Windows.Forms.ListBox()
        Me.SuspendLayout()
        '
        'ListBoxEnformasyon
        '
        Me.ListBoxEnformasyon.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ListBoxEnformasyon.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ListBoxEnformasyon.Font = New System.Drawing.Font("Segoe UI", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.ListBoxEnformasyon.ForeColor = System.Drawing.Color.DarkBlue
        Me.ListBoxEnformasyon.FormattingEnabled = True
        Me.ListBoxEnformasyon.ItemHeight = 20
        Me.ListBoxEnformasyon.Items.AddRange(New Object() {"", "  📋 WelbeZo Damızlık Seçim Asistanı", "", "  📊 ANOVA ANCOVA ve Çevre Faktörlerinin Eliminasyonu Yazılımı", "", "  👤 Geliştirici: Deniz Örnekoğlu", "  🏛️ Kurum: Örnekkent Akademisi", "  🎓 Fakülte: Veteriner Fakültesi - Zootekni ABD", "", "  📅 Versiyon: 1.0 - 2.0 - 3.0 - 4.0 - 5.0 - 6.0  (2019-2026)", "", "  © Tüm hakları saklıdır."})
        Me.ListBoxEnformasyon.Location = New System.Drawing.Point(12, 12)
        Me.ListBoxEnformasyon.Margin = New System.Windows.Forms.Padding(2)
        Me.ListBoxEnformasyon.Name = "ListBoxEnformasyon"
        Me.ListBoxEnformasyon.SelectionMode = System.Windows.Forms.SelectionMode.None
        Me.ListBoxEnformasyon.Size = New System.Drawing.Size(600, 282)
        Me.ListBoxEnformasyon.TabIndex = 0
        '
        'FrmEnformasyon
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(624, 306)
        Me.Controls.Add(Me.ListBoxEnformasyon)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmEnformasyon"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Bilgi"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ListBoxEnformasyon As ListBox
End Class
