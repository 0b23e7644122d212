<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormBoekingen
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormBoekingen))
        Me.ButtonBankafschriften = New System.Windows.Forms.Button()
        Me.ButtonMemoriaal = New System.Windows.Forms.Button()
        Me.ButtonProlongatie = New System.Windows.Forms.Button()
        Me.ButtonEenmaligebijdrage = New System.Windows.Forms.Button()
        Me.ButtonFacturenBetalen = New System.Windows.Forms.Button()
        Me.ButtonSluiten = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'ButtonBankafschriften
        '
        Me.ButtonBankafschriften.Location = New System.Drawing.Point(12, 12)
        Me.ButtonBankafschriften.Name = "ButtonBankafschriften"
        Me.ButtonBankafschriften.Size = New System.Drawing.Size(200, 29)
        Me.ButtonBankafschriften.TabIndex = 0
        Me.ButtonBankafschriften.Text = "Bankafschriften"
        Me.ToolTip1.SetToolTip(Me.ButtonBankafschriften, "Bankafschriften van een bank- of spaarrekening invoeren, inlezen en boeken")
        Me.ButtonBankafschriften.UseVisualStyleBackColor = True
        '
        'ButtonMemoriaal
        '
        Me.ButtonMemoriaal.Location = New System.Drawing.Point(12, 47)
        Me.ButtonMemoriaal.Name = "ButtonMemoriaal"
        Me.ButtonMemoriaal.Size = New System.Drawing.Size(200, 29)
        Me.ButtonMemoriaal.TabIndex = 1
        Me.ButtonMemoriaal.Text = "Memoriaal"
        Me.ToolTip1.SetToolTip(Me.ButtonMemoriaal, "Memoriaalboekingen invoeren en boeken")
        Me.ButtonMemoriaal.UseVisualStyleBackColor = True
        '
        'ButtonProlongatie
        '
        Me.ButtonProlongatie.Location = New System.Drawing.Point(12, 82)
        Me.ButtonProlongatie.Name = "ButtonProlongatie"
        Me.ButtonProlongatie.Size = New System.Drawing.Size(200, 29)
        Me.ButtonProlongatie.TabIndex = 2
        Me.ButtonProlongatie.Text = "Prolongatie servicekosten"
        Me.ToolTip1.SetToolTip(Me.ButtonProlongatie, "Servicekosten van een maand factureren en boeken")
        Me.ButtonProlongatie.UseVisualStyleBackColor = True
        '
        'ButtonEenmaligebijdrage
        '
        Me.ButtonEenmaligebijdrage.Location = New System.Drawing.Point(12, 117)
        Me.ButtonEenmaligebijdrage.Name = "ButtonEenmaligebijdrage"
        Me.ButtonEenmaligebijdrage.Size = New System.Drawing.Size(200, 29)
        Me.ButtonEenmaligebijdrage.TabIndex = 3
        Me.ButtonEenmaligebijdrage.Text = "Eenmalige bijdrage"
        Me.ToolTip1.SetToolTip(Me.ButtonEenmaligebijdrage, "Een eenmalige bijdrage factureren en boeken")
        Me.ButtonEenmaligebijdrage.UseVisualStyleBackColor = True
        '
        'ButtonFacturenBetalen
        '
        Me.ButtonFacturenBetalen.Location = New System.Drawing.Point(12, 152)
        Me.ButtonFacturenBetalen.Name = "ButtonFacturenBetalen"
        Me.ButtonFacturenBetalen.Size = New System.Drawing.Size(200, 29)
        Me.ButtonFacturenBetalen.TabIndex = 4
        Me.ButtonFacturenBetalen.Text = "Facturen betalen"
        Me.ToolTip1.SetToolTip(Me.ButtonFacturenBetalen, "Openstaande inkoopfacturen in betaling geven")
        Me.ButtonFacturenBetalen.UseVisualStyleBackColor = True
        '
        'ButtonSluiten
        '
        Me.ButtonSluiten.Location = New System.Drawing.Point(12, 197)
        Me.ButtonSluiten.Name = "ButtonSluiten"
        Me.ButtonSluiten.Size = New System.Drawing.Size(200, 29)
        Me.ButtonSluiten.TabIndex = 5
        Me.ButtonSluiten.Text = "Sluiten"
        Me.ToolTip1.SetToolTip(Me.ButtonSluiten, "Sluit dit venster")
        Me.ButtonSluiten.UseVisualStyleBackColor = True
        '
        'FormBoekingen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(224, 238)
        Me.Controls.Add(Me.ButtonSluiten)
        Me.Controls.Add(Me.ButtonFacturenBetalen)
        Me.Controls.Add(Me.ButtonEenmaligebijdrage)
        Me.Controls.Add(Me.ButtonProlongatie)
        Me.Controls.Add(Me.ButtonMemoriaal)
        Me.Controls.Add(Me.ButtonBankafschriften)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FormBoekingen"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Financieel - Boekingen"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ButtonBankafschriften As System.Windows.Forms.Button
    Friend WithEvents ButtonMemoriaal As System.Windows.Forms.Button
    Friend WithEvents ButtonProlongatie As System.Windows.Forms.Button
    Friend WithEvents ButtonEenmaligebijdrage As System.Windows.Forms.Button
    Friend WithEvents ButtonFacturenBetalen As System.Windows.Forms.Button
    Friend WithEvents ButtonSluiten As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
