<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormBankafschriften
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormBankafschriften))
        Me.TextBoxStatus = New System.Windows.Forms.TextBox()
        Me.LabelNieuw = New System.Windows.Forms.Label()
        Me.LabelFilterSelectie = New System.Windows.Forms.Label()
        Me.LabelFilter = New System.Windows.Forms.Label()
        Me.ComboBoxFilter = New System.Windows.Forms.ComboBox()
        Me.LabelVerwerken = New System.Windows.Forms.Label()
        Me.ComboBoxVerwerking = New System.Windows.Forms.ComboBox()
        Me.TextBoxBij = New System.Windows.Forms.TextBox()
        Me.TextBoxAf = New System.Windows.Forms.TextBox()
        Me.TextBoxOmschrijving = New System.Windows.Forms.TextBox()
        Me.TextBoxAfschriftnummer = New System.Windows.Forms.TextBox()
        Me.ButtonAnnuleren = New System.Windows.Forms.Button()
        Me.ButtonBoeken = New System.Windows.Forms.Button()
        Me.ButtonWijzigen = New System.Windows.Forms.Button()
        Me.ButtonOpslaan = New System.Windows.Forms.Button()
        Me.ButtonNieuw = New System.Windows.Forms.Button()
        Me.ButtonSluiten = New System.Windows.Forms.Button()
        Me.TextBoxBoekstuk = New System.Windows.Forms.TextBox()
        Me.TextBoxTegenrekening = New System.Windows.Forms.TextBox()
        Me.LabelWijzigen = New System.Windows.Forms.Label()
        Me.DataGridViewAfschr = New System.Windows.Forms.DataGridView()
        Me.TextBoxVorigSaldo = New System.Windows.Forms.TextBox()
        Me.TextBoxNieuwSaldo = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.MaskedTextBoxDatum = New System.Windows.Forms.MaskedTextBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ButtonInlezen = New System.Windows.Forms.Button()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        CType(Me.DataGridViewAfschr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TextBoxStatus
        '
        Me.TextBoxStatus.BackColor = System.Drawing.SystemColors.Info
        Me.TextBoxStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxStatus.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextBoxStatus.Location = New System.Drawing.Point(682, 211)
        Me.TextBoxStatus.Name = "TextBoxStatus"
        Me.TextBoxStatus.ReadOnly = True
        Me.TextBoxStatus.Size = New System.Drawing.Size(100, 20)
        Me.TextBoxStatus.TabIndex = 65
        Me.ToolTip1.SetToolTip(Me.TextBoxStatus, "Status verwerking.")
        '
        'LabelNieuw
        '
        Me.LabelNieuw.AutoSize = True
        Me.LabelNieuw.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelNieuw.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelNieuw.Location = New System.Drawing.Point(49, 244)
        Me.LabelNieuw.Name = "LabelNieuw"
        Me.LabelNieuw.Size = New System.Drawing.Size(444, 13)
        Me.LabelNieuw.TabIndex = 55
        Me.LabelNieuw.Text = "Gebruik de velden hierboven voor het invoeren van een nieuw bankafschrift."
        Me.LabelNieuw.Visible = False
        '
        'LabelFilterSelectie
        '
        Me.LabelFilterSelectie.AutoSize = True
        Me.LabelFilterSelectie.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LabelFilterSelectie.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelFilterSelectie.Location = New System.Drawing.Point(31, 21)
        Me.LabelFilterSelectie.Name = "LabelFilterSelectie"
        Me.LabelFilterSelectie.Size = New System.Drawing.Size(0, 13)
        Me.LabelFilterSelectie.TabIndex = 54
        '
        'LabelFilter
        '
        Me.LabelFilter.AutoSize = True
        Me.LabelFilter.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelFilter.Location = New System.Drawing.Point(726, 12)
        Me.LabelFilter.Name = "LabelFilter"
        Me.LabelFilter.Size = New System.Drawing.Size(32, 13)
        Me.LabelFilter.TabIndex = 53
        Me.LabelFilter.Text = "Filter:"
        '
        'ComboBoxFilter
        '
        Me.ComboBoxFilter.FormattingEnabled = True
        Me.ComboBoxFilter.Items.AddRange(New Object() {"Alle", "Ingelezen", "Opgeslagen", "Verwerkt", "Geannuleerd"})
        Me.ComboBoxFilter.Location = New System.Drawing.Point(699, 28)
        Me.ComboBoxFilter.Name = "ComboBoxFilter"
        Me.ComboBoxFilter.Size = New System.Drawing.Size(88, 21)
        Me.ComboBoxFilter.TabIndex = 80
        Me.ToolTip1.SetToolTip(Me.ComboBoxFilter, "Filter de gegevens op status in het overzicht.")
        '
        'LabelVerwerken
        '
        Me.LabelVerwerken.AutoSize = True
        Me.LabelVerwerken.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LabelVerwerken.Location = New System.Drawing.Point(466, 315)
        Me.LabelVerwerken.Name = "LabelVerwerken"
        Me.LabelVerwerken.Size = New System.Drawing.Size(77, 13)
        Me.LabelVerwerken.TabIndex = 51
        Me.LabelVerwerken.Text = "Verwerken als:"
        '
        'ComboBoxVerwerking
        '
        Me.ComboBoxVerwerking.FormattingEnabled = True
        Me.ComboBoxVerwerking.Location = New System.Drawing.Point(417, 331)
        Me.ComboBoxVerwerking.Name = "ComboBoxVerwerking"
        Me.ComboBoxVerwerking.Size = New System.Drawing.Size(219, 21)
        Me.ComboBoxVerwerking.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.ComboBoxVerwerking, "Verwerkingsmethode kiezen.")
        '
        'TextBoxBij
        '
        Me.TextBoxBij.Location = New System.Drawing.Point(612, 211)
        Me.TextBoxBij.Name = "TextBoxBij"
        Me.TextBoxBij.Size = New System.Drawing.Size(71, 20)
        Me.TextBoxBij.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.TextBoxBij, "Bedrag bij")
        '
        'TextBoxAf
        '
        Me.TextBoxAf.Location = New System.Drawing.Point(543, 211)
        Me.TextBoxAf.Name = "TextBoxAf"
        Me.TextBoxAf.Size = New System.Drawing.Size(69, 20)
        Me.TextBoxAf.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.TextBoxAf, "Bedrag af")
        '
        'TextBoxOmschrijving
        '
        Me.TextBoxOmschrijving.Location = New System.Drawing.Point(383, 211)
        Me.TextBoxOmschrijving.Name = "TextBoxOmschrijving"
        Me.TextBoxOmschrijving.Size = New System.Drawing.Size(160, 20)
        Me.TextBoxOmschrijving.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.TextBoxOmschrijving, "Omschrijving.")
        '
        'TextBoxAfschriftnummer
        '
        Me.TextBoxAfschriftnummer.Location = New System.Drawing.Point(158, 211)
        Me.TextBoxAfschriftnummer.Name = "TextBoxAfschriftnummer"
        Me.TextBoxAfschriftnummer.Size = New System.Drawing.Size(39, 20)
        Me.TextBoxAfschriftnummer.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.TextBoxAfschriftnummer, "Afschrift volgnr.")
        '
        'ButtonAnnuleren
        '
        Me.ButtonAnnuleren.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonAnnuleren.Location = New System.Drawing.Point(336, 331)
        Me.ButtonAnnuleren.Name = "ButtonAnnuleren"
        Me.ButtonAnnuleren.Size = New System.Drawing.Size(75, 23)
        Me.ButtonAnnuleren.TabIndex = 44
        Me.ButtonAnnuleren.Text = "Annuleren"
        Me.ToolTip1.SetToolTip(Me.ButtonAnnuleren, "Geselecteerde gegevens annuleren.")
        Me.ButtonAnnuleren.UseVisualStyleBackColor = True
        '
        'ButtonBoeken
        '
        Me.ButtonBoeken.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonBoeken.Location = New System.Drawing.Point(255, 331)
        Me.ButtonBoeken.Name = "ButtonBoeken"
        Me.ButtonBoeken.Size = New System.Drawing.Size(75, 23)
        Me.ButtonBoeken.TabIndex = 43
        Me.ButtonBoeken.Text = "Boeken"
        Me.ToolTip1.SetToolTip(Me.ButtonBoeken, "Geselecteerde gegevens verwerken in de administratie.")
        Me.ButtonBoeken.UseVisualStyleBackColor = True
        '
        'ButtonWijzigen
        '
        Me.ButtonWijzigen.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonWijzigen.Location = New System.Drawing.Point(174, 331)
        Me.ButtonWijzigen.Name = "ButtonWijzigen"
        Me.ButtonWijzigen.Size = New System.Drawing.Size(75, 23)
        Me.ButtonWijzigen.TabIndex = 42
        Me.ButtonWijzigen.Text = "Wijzigen"
        Me.ToolTip1.SetToolTip(Me.ButtonWijzigen, "Wijzigingen opslaan.")
        Me.ButtonWijzigen.UseVisualStyleBackColor = True
        '
        'ButtonOpslaan
        '
        Me.ButtonOpslaan.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonOpslaan.Location = New System.Drawing.Point(93, 331)
        Me.ButtonOpslaan.Name = "ButtonOpslaan"
        Me.ButtonOpslaan.Size = New System.Drawing.Size(75, 23)
        Me.ButtonOpslaan.TabIndex = 41
        Me.ButtonOpslaan.Text = "Opslaan"
        Me.ToolTip1.SetToolTip(Me.ButtonOpslaan, "Nieuwe invoer opslaan.")
        Me.ButtonOpslaan.UseVisualStyleBackColor = True
        '
        'ButtonNieuw
        '
        Me.ButtonNieuw.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonNieuw.Location = New System.Drawing.Point(12, 331)
        Me.ButtonNieuw.Name = "ButtonNieuw"
        Me.ButtonNieuw.Size = New System.Drawing.Size(75, 23)
        Me.ButtonNieuw.TabIndex = 40
        Me.ButtonNieuw.Text = "Nieuw"
        Me.ToolTip1.SetToolTip(Me.ButtonNieuw, "Nieuw bankafschrift invoeren.")
        Me.ButtonNieuw.UseVisualStyleBackColor = True
        '
        'ButtonSluiten
        '
        Me.ButtonSluiten.Location = New System.Drawing.Point(724, 331)
        Me.ButtonSluiten.Name = "ButtonSluiten"
        Me.ButtonSluiten.Size = New System.Drawing.Size(75, 23)
        Me.ButtonSluiten.TabIndex = 66
        Me.ButtonSluiten.Text = "Sluiten"
        Me.ToolTip1.SetToolTip(Me.ButtonSluiten, "Verlaat dit scherm.")
        Me.ButtonSluiten.UseVisualStyleBackColor = True
        '
        'TextBoxBoekstuk
        '
        Me.TextBoxBoekstuk.BackColor = System.Drawing.SystemColors.Info
        Me.TextBoxBoekstuk.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxBoekstuk.Location = New System.Drawing.Point(53, 211)
        Me.TextBoxBoekstuk.Name = "TextBoxBoekstuk"
        Me.TextBoxBoekstuk.ReadOnly = True
        Me.TextBoxBoekstuk.Size = New System.Drawing.Size(30, 20)
        Me.TextBoxBoekstuk.TabIndex = 67
        '
        'TextBoxTegenrekening
        '
        Me.TextBoxTegenrekening.BackColor = System.Drawing.SystemColors.Info
        Me.TextBoxTegenrekening.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxTegenrekening.Location = New System.Drawing.Point(197, 211)
        Me.TextBoxTegenrekening.Name = "TextBoxTegenrekening"
        Me.TextBoxTegenrekening.ReadOnly = True
        Me.TextBoxTegenrekening.Size = New System.Drawing.Size(186, 20)
        Me.TextBoxTegenrekening.TabIndex = 68
        '
        'LabelWijzigen
        '
        Me.LabelWijzigen.AutoSize = True
        Me.LabelWijzigen.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelWijzigen.Location = New System.Drawing.Point(50, 244)
        Me.LabelWijzigen.Name = "LabelWijzigen"
        Me.LabelWijzigen.Size = New System.Drawing.Size(484, 13)
        Me.LabelWijzigen.TabIndex = 69
        Me.LabelWijzigen.Text = "Gebruik de velden hierboven voor het wijzigen van het geselecteerde bankafschrift." & _
            ""
        Me.LabelWijzigen.Visible = False
        '
        'DataGridViewAfschr
        '
        Me.DataGridViewAfschr.AllowUserToAddRows = False
        Me.DataGridViewAfschr.AllowUserToDeleteRows = False
        Me.DataGridViewAfschr.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewAfschr.Location = New System.Drawing.Point(12, 55)
        Me.DataGridViewAfschr.Name = "DataGridViewAfschr"
        Me.DataGridViewAfschr.ReadOnly = True
        Me.DataGridViewAfschr.Size = New System.Drawing.Size(775, 150)
        Me.DataGridViewAfschr.TabIndex = 81
        Me.ToolTip1.SetToolTip(Me.DataGridViewAfschr, "Overzicht bankafschriften.")
        '
        'TextBoxVorigSaldo
        '
        Me.TextBoxVorigSaldo.BackColor = System.Drawing.SystemColors.Info
        Me.TextBoxVorigSaldo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxVorigSaldo.Location = New System.Drawing.Point(682, 244)
        Me.TextBoxVorigSaldo.Name = "TextBoxVorigSaldo"
        Me.TextBoxVorigSaldo.ReadOnly = True
        Me.TextBoxVorigSaldo.Size = New System.Drawing.Size(100, 20)
        Me.TextBoxVorigSaldo.TabIndex = 71
        '
        'TextBoxNieuwSaldo
        '
        Me.TextBoxNieuwSaldo.BackColor = System.Drawing.SystemColors.Info
        Me.TextBoxNieuwSaldo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxNieuwSaldo.Location = New System.Drawing.Point(682, 271)
        Me.TextBoxNieuwSaldo.Name = "TextBoxNieuwSaldo"
        Me.TextBoxNieuwSaldo.ReadOnly = True
        Me.TextBoxNieuwSaldo.Size = New System.Drawing.Size(100, 20)
        Me.TextBoxNieuwSaldo.TabIndex = 72
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(617, 247)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(62, 13)
        Me.Label1.TabIndex = 73
        Me.Label1.Text = "Vorig saldo:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(611, 274)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(68, 13)
        Me.Label2.TabIndex = 74
        Me.Label2.Text = "Nieuw saldo:"
        '
        'MaskedTextBoxDatum
        '
        Me.MaskedTextBoxDatum.Location = New System.Drawing.Point(83, 211)
        Me.MaskedTextBoxDatum.Mask = "00/00/0000"
        Me.MaskedTextBoxDatum.Name = "MaskedTextBoxDatum"
        Me.MaskedTextBoxDatum.Size = New System.Drawing.Size(75, 20)
        Me.MaskedTextBoxDatum.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.MaskedTextBoxDatum, "Datum van de betaling/ontvangst zoals vermeld op het afschrift.")
        Me.MaskedTextBoxDatum.ValidatingType = GetType(Date)
        '
        'ButtonInlezen
        '
        Me.ButtonInlezen.Location = New System.Drawing.Point(12, 284)
        Me.ButtonInlezen.Name = "ButtonInlezen"
        Me.ButtonInlezen.Size = New System.Drawing.Size(156, 23)
        Me.ButtonInlezen.TabIndex = 82
        Me.ButtonInlezen.Text = "CAMT bestand inlezen"
        Me.ButtonInlezen.UseVisualStyleBackColor = True
        '
        'FormBankafschriften
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(811, 366)
        Me.Controls.Add(Me.ButtonInlezen)
        Me.Controls.Add(Me.MaskedTextBoxDatum)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TextBoxNieuwSaldo)
        Me.Controls.Add(Me.TextBoxVorigSaldo)
        Me.Controls.Add(Me.DataGridViewAfschr)
        Me.Controls.Add(Me.LabelWijzigen)
        Me.Controls.Add(Me.TextBoxTegenrekening)
        Me.Controls.Add(Me.TextBoxBoekstuk)
        Me.Controls.Add(Me.ButtonSluiten)
        Me.Controls.Add(Me.TextBoxStatus)
        Me.Controls.Add(Me.LabelNieuw)
        Me.Controls.Add(Me.LabelFilterSelectie)
        Me.Controls.Add(Me.LabelFilter)
        Me.Controls.Add(Me.ComboBoxFilter)
        Me.Controls.Add(Me.LabelVerwerken)
        Me.Controls.Add(Me.ComboBoxVerwerking)
        Me.Controls.Add(Me.TextBoxBij)
        Me.Controls.Add(Me.TextBoxAf)
        Me.Controls.Add(Me.TextBoxOmschrijving)
        Me.Controls.Add(Me.TextBoxAfschriftnummer)
        Me.Controls.Add(Me.ButtonAnnuleren)
        Me.Controls.Add(Me.ButtonBoeken)
        Me.Controls.Add(Me.ButtonWijzigen)
        Me.Controls.Add(Me.ButtonOpslaan)
        Me.Controls.Add(Me.ButtonNieuw)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FormBankafschriften"
        Me.Text = "Financieel  - Boekingen - Bankafschriften"
        CType(Me.DataGridViewAfschr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TextBoxStatus As System.Windows.Forms.TextBox
    Friend WithEvents LabelNieuw As System.Windows.Forms.Label
    Friend WithEvents LabelFilterSelectie As System.Windows.Forms.Label
    Friend WithEvents LabelFilter As System.Windows.Forms.Label
    Friend WithEvents ComboBoxFilter As System.Windows.Forms.ComboBox
    Friend WithEvents LabelVerwerken As System.Windows.Forms.Label
    Friend WithEvents ComboBoxVerwerking As System.Windows.Forms.ComboBox
    Friend WithEvents TextBoxBij As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxAf As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxOmschrijving As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxAfschriftnummer As System.Windows.Forms.TextBox
    Friend WithEvents ButtonAnnuleren As System.Windows.Forms.Button
    Friend WithEvents ButtonBoeken As System.Windows.Forms.Button
    Friend WithEvents ButtonWijzigen As System.Windows.Forms.Button
    Friend WithEvents ButtonOpslaan As System.Windows.Forms.Button
    Friend WithEvents ButtonNieuw As System.Windows.Forms.Button
    Friend WithEvents ButtonSluiten As System.Windows.Forms.Button
    Friend WithEvents TextBoxBoekstuk As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxTegenrekening As System.Windows.Forms.TextBox
    Friend WithEvents LabelWijzigen As System.Windows.Forms.Label
    Friend WithEvents DataGridViewAfschr As System.Windows.Forms.DataGridView
    Friend WithEvents TextBoxVorigSaldo As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxNieuwSaldo As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents MaskedTextBoxDatum As System.Windows.Forms.MaskedTextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ButtonInlezen As System.Windows.Forms.Button
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
End Class
