<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMemoriaal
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMemoriaal))
        Me.ComboBoxVan = New System.Windows.Forms.ComboBox
        Me.ComboBoxNaar = New System.Windows.Forms.ComboBox
        Me.TextBoxOmschrijving = New System.Windows.Forms.TextBox
        Me.TextBoxBedrag = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.DataGridViewMemoriaal = New System.Windows.Forms.DataGridView
        Me.ButtonNieuw = New System.Windows.Forms.Button
        Me.ButtonOpslaan = New System.Windows.Forms.Button
        Me.ButtonWijzigen = New System.Windows.Forms.Button
        Me.ButtonBoeken = New System.Windows.Forms.Button
        Me.ButtonAnnuleren = New System.Windows.Forms.Button
        Me.ButtonSluiten = New System.Windows.Forms.Button
        Me.Label7 = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ComboBoxFilter = New System.Windows.Forms.ComboBox
        Me.LabelFilter = New System.Windows.Forms.Label
        CType(Me.DataGridViewMemoriaal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ComboBoxVan
        '
        Me.ComboBoxVan.FormattingEnabled = True
        Me.ComboBoxVan.Location = New System.Drawing.Point(47, 174)
        Me.ComboBoxVan.Name = "ComboBoxVan"
        Me.ComboBoxVan.Size = New System.Drawing.Size(225, 21)
        Me.ComboBoxVan.TabIndex = 0
        '
        'ComboBoxNaar
        '
        Me.ComboBoxNaar.FormattingEnabled = True
        Me.ComboBoxNaar.Location = New System.Drawing.Point(47, 201)
        Me.ComboBoxNaar.Name = "ComboBoxNaar"
        Me.ComboBoxNaar.Size = New System.Drawing.Size(225, 21)
        Me.ComboBoxNaar.TabIndex = 1
        '
        'TextBoxOmschrijving
        '
        Me.TextBoxOmschrijving.Location = New System.Drawing.Point(278, 188)
        Me.TextBoxOmschrijving.Name = "TextBoxOmschrijving"
        Me.TextBoxOmschrijving.Size = New System.Drawing.Size(160, 20)
        Me.TextBoxOmschrijving.TabIndex = 2
        '
        'TextBoxBedrag
        '
        Me.TextBoxBedrag.Location = New System.Drawing.Point(444, 188)
        Me.TextBoxBedrag.Name = "TextBoxBedrag"
        Me.TextBoxBedrag.Size = New System.Drawing.Size(69, 20)
        Me.TextBoxBedrag.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 177)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 13)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Van:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 204)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(33, 13)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Naar:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(47, 155)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(101, 13)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Grootboekrekening:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(275, 155)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(70, 13)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "Omschrijving:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(472, 155)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(41, 13)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "Bedrag"
        '
        'DataGridViewMemoriaal
        '
        Me.DataGridViewMemoriaal.AllowUserToAddRows = False
        Me.DataGridViewMemoriaal.AllowUserToDeleteRows = False
        Me.DataGridViewMemoriaal.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewMemoriaal.Location = New System.Drawing.Point(47, 23)
        Me.DataGridViewMemoriaal.Name = "DataGridViewMemoriaal"
        Me.DataGridViewMemoriaal.ReadOnly = True
        Me.DataGridViewMemoriaal.Size = New System.Drawing.Size(541, 115)
        Me.DataGridViewMemoriaal.TabIndex = 14
        '
        'ButtonNieuw
        '
        Me.ButtonNieuw.Location = New System.Drawing.Point(13, 231)
        Me.ButtonNieuw.Name = "ButtonNieuw"
        Me.ButtonNieuw.Size = New System.Drawing.Size(75, 23)
        Me.ButtonNieuw.TabIndex = 15
        Me.ButtonNieuw.Text = "Nieuw"
        Me.ToolTip1.SetToolTip(Me.ButtonNieuw, "Maak invoervelden leeg voor invoer nieuwe gegevens.")
        Me.ButtonNieuw.UseVisualStyleBackColor = True
        '
        'ButtonOpslaan
        '
        Me.ButtonOpslaan.Location = New System.Drawing.Point(96, 231)
        Me.ButtonOpslaan.Name = "ButtonOpslaan"
        Me.ButtonOpslaan.Size = New System.Drawing.Size(75, 23)
        Me.ButtonOpslaan.TabIndex = 16
        Me.ButtonOpslaan.Text = "Opslaan"
        Me.ToolTip1.SetToolTip(Me.ButtonOpslaan, "Nieuwe gegevens opslaan.")
        Me.ButtonOpslaan.UseVisualStyleBackColor = True
        '
        'ButtonWijzigen
        '
        Me.ButtonWijzigen.Location = New System.Drawing.Point(177, 231)
        Me.ButtonWijzigen.Name = "ButtonWijzigen"
        Me.ButtonWijzigen.Size = New System.Drawing.Size(75, 23)
        Me.ButtonWijzigen.TabIndex = 17
        Me.ButtonWijzigen.Text = "Wijzigen"
        Me.ToolTip1.SetToolTip(Me.ButtonWijzigen, "Gewijzigde gegevens opslaan.")
        Me.ButtonWijzigen.UseVisualStyleBackColor = True
        '
        'ButtonBoeken
        '
        Me.ButtonBoeken.Location = New System.Drawing.Point(259, 231)
        Me.ButtonBoeken.Name = "ButtonBoeken"
        Me.ButtonBoeken.Size = New System.Drawing.Size(75, 23)
        Me.ButtonBoeken.TabIndex = 18
        Me.ButtonBoeken.Text = "Boeken"
        Me.ToolTip1.SetToolTip(Me.ButtonBoeken, "Gegevens verwerken in de administratie.")
        Me.ButtonBoeken.UseVisualStyleBackColor = True
        '
        'ButtonAnnuleren
        '
        Me.ButtonAnnuleren.Location = New System.Drawing.Point(340, 231)
        Me.ButtonAnnuleren.Name = "ButtonAnnuleren"
        Me.ButtonAnnuleren.Size = New System.Drawing.Size(75, 23)
        Me.ButtonAnnuleren.TabIndex = 19
        Me.ButtonAnnuleren.Text = "Annuleren"
        Me.ToolTip1.SetToolTip(Me.ButtonAnnuleren, "Verweking annuleren.")
        Me.ButtonAnnuleren.UseVisualStyleBackColor = True
        '
        'ButtonSluiten
        '
        Me.ButtonSluiten.Location = New System.Drawing.Point(555, 231)
        Me.ButtonSluiten.Name = "ButtonSluiten"
        Me.ButtonSluiten.Size = New System.Drawing.Size(75, 23)
        Me.ButtonSluiten.TabIndex = 20
        Me.ButtonSluiten.Text = "Sluiten"
        Me.ToolTip1.SetToolTip(Me.ButtonSluiten, "Verlaat dit scherm.")
        Me.ButtonSluiten.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(47, 4)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(164, 13)
        Me.Label7.TabIndex = 21
        Me.Label7.Text = "Ingevoerde memoriaalboekingen."
        '
        'ComboBoxFilter
        '
        Me.ComboBoxFilter.FormattingEnabled = True
        Me.ComboBoxFilter.Items.AddRange(New Object() {"Alle boekingen", "Opgeslagen", "Geboekt", "Geannuleerd"})
        Me.ComboBoxFilter.Location = New System.Drawing.Point(531, 187)
        Me.ComboBoxFilter.Name = "ComboBoxFilter"
        Me.ComboBoxFilter.Size = New System.Drawing.Size(99, 21)
        Me.ComboBoxFilter.TabIndex = 22
        '
        'LabelFilter
        '
        Me.LabelFilter.AutoSize = True
        Me.LabelFilter.Location = New System.Drawing.Point(545, 171)
        Me.LabelFilter.Name = "LabelFilter"
        Me.LabelFilter.Size = New System.Drawing.Size(85, 13)
        Me.LabelFilter.TabIndex = 23
        Me.LabelFilter.Text = "Filter boekingen."
        '
        'FormMemoriaal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(642, 266)
        Me.Controls.Add(Me.LabelFilter)
        Me.Controls.Add(Me.ComboBoxFilter)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.ButtonSluiten)
        Me.Controls.Add(Me.ButtonAnnuleren)
        Me.Controls.Add(Me.ButtonBoeken)
        Me.Controls.Add(Me.ButtonWijzigen)
        Me.Controls.Add(Me.ButtonOpslaan)
        Me.Controls.Add(Me.ButtonNieuw)
        Me.Controls.Add(Me.DataGridViewMemoriaal)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TextBoxBedrag)
        Me.Controls.Add(Me.TextBoxOmschrijving)
        Me.Controls.Add(Me.ComboBoxNaar)
        Me.Controls.Add(Me.ComboBoxVan)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FormMemoriaal"
        Me.Text = "Financieel  - Boekingen - Memoriaal"
        CType(Me.DataGridViewMemoriaal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ComboBoxVan As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxNaar As System.Windows.Forms.ComboBox
    Friend WithEvents TextBoxOmschrijving As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxBedrag As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents DataGridViewMemoriaal As System.Windows.Forms.DataGridView
    Friend WithEvents ButtonNieuw As System.Windows.Forms.Button
    Friend WithEvents ButtonOpslaan As System.Windows.Forms.Button
    Friend WithEvents ButtonWijzigen As System.Windows.Forms.Button
    Friend WithEvents ButtonBoeken As System.Windows.Forms.Button
    Friend WithEvents ButtonAnnuleren As System.Windows.Forms.Button
    Friend WithEvents ButtonSluiten As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ComboBoxFilter As System.Windows.Forms.ComboBox
    Friend WithEvents LabelFilter As System.Windows.Forms.Label
End Class
