<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormBeginbalans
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormBeginbalans))
        Me.DataGridViewBeginbalans = New System.Windows.Forms.DataGridView
        Me.ColumnRekeningnummer = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ColumnOmschrijving = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ColumnDebet = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ColumnCredit = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.LabelBoekjaar = New System.Windows.Forms.Label
        Me.ButtonOpslaan = New System.Windows.Forms.Button
        Me.ButtonSluiten = New System.Windows.Forms.Button
        CType(Me.DataGridViewBeginbalans, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataGridViewBeginbalans
        '
        Me.DataGridViewBeginbalans.AllowUserToAddRows = False
        Me.DataGridViewBeginbalans.AllowUserToDeleteRows = False
        Me.DataGridViewBeginbalans.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewBeginbalans.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColumnRekeningnummer, Me.ColumnOmschrijving, Me.ColumnDebet, Me.ColumnCredit})
        Me.DataGridViewBeginbalans.Location = New System.Drawing.Point(12, 35)
        Me.DataGridViewBeginbalans.Name = "DataGridViewBeginbalans"
        Me.DataGridViewBeginbalans.Size = New System.Drawing.Size(560, 300)
        Me.DataGridViewBeginbalans.TabIndex = 0
        '
        'ColumnRekeningnummer
        '
        Me.ColumnRekeningnummer.HeaderText = "Rekening"
        Me.ColumnRekeningnummer.Name = "ColumnRekeningnummer"
        Me.ColumnRekeningnummer.ReadOnly = True
        Me.ColumnRekeningnummer.Width = 70
        '
        'ColumnOmschrijving
        '
        Me.ColumnOmschrijving.HeaderText = "Omschrijving"
        Me.ColumnOmschrijving.Name = "ColumnOmschrijving"
        Me.ColumnOmschrijving.ReadOnly = True
        Me.ColumnOmschrijving.Width = 230
        '
        'ColumnDebet
        '
        Me.ColumnDebet.HeaderText = "Debet"
        Me.ColumnDebet.Name = "ColumnDebet"
        Me.ColumnDebet.Width = 100
        '
        'ColumnCredit
        '
        Me.ColumnCredit.HeaderText = "Credit"
        Me.ColumnCredit.Name = "ColumnCredit"
        Me.ColumnCredit.Width = 100
        '
        'LabelBoekjaar
        '
        Me.LabelBoekjaar.AutoSize = True
        Me.LabelBoekjaar.Location = New System.Drawing.Point(12, 12)
        Me.LabelBoekjaar.Name = "LabelBoekjaar"
        Me.LabelBoekjaar.Size = New System.Drawing.Size(120, 13)
        Me.LabelBoekjaar.TabIndex = 1
        Me.LabelBoekjaar.Text = "Beginbalans per 01-01"
        '
        'ButtonOpslaan
        '
        Me.ButtonOpslaan.Location = New System.Drawing.Point(416, 345)
        Me.ButtonOpslaan.Name = "ButtonOpslaan"
        Me.ButtonOpslaan.Size = New System.Drawing.Size(75, 23)
        Me.ButtonOpslaan.TabIndex = 2
        Me.ButtonOpslaan.Text = "Opslaan"
        Me.ButtonOpslaan.UseVisualStyleBackColor = True
        '
        'ButtonSluiten
        '
        Me.ButtonSluiten.Location = New System.Drawing.Point(497, 345)
        Me.ButtonSluiten.Name = "ButtonSluiten"
        Me.ButtonSluiten.Size = New System.Drawing.Size(75, 23)
        Me.ButtonSluiten.TabIndex = 3
        Me.ButtonSluiten.Text = "Sluiten"
        Me.ButtonSluiten.UseVisualStyleBackColor = True
        '
        'FormBeginbalans
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(584, 380)
        Me.Controls.Add(Me.ButtonSluiten)
        Me.Controls.Add(Me.ButtonOpslaan)
        Me.Controls.Add(Me.LabelBoekjaar)
        Me.Controls.Add(Me.DataGridViewBeginbalans)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FormBeginbalans"
        Me.Text = "Financieel  - Instellingen - Beginbalans"
        CType(Me.DataGridViewBeginbalans, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DataGridViewBeginbalans As System.Windows.Forms.DataGridView
    Friend WithEvents ColumnRekeningnummer As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnOmschrijving As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnDebet As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnCredit As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LabelBoekjaar As System.Windows.Forms.Label
    Friend WithEvents ButtonOpslaan As System.Windows.Forms.Button
    Friend WithEvents ButtonSluiten As System.Windows.Forms.Button
End Class
