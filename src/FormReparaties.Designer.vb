<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormReparaties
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
        Dim Reparatie_nummerLabel1 As System.Windows.Forms.Label
        Dim Datum_meldingLabel1 As System.Windows.Forms.Label
        Dim Soort_reparatieLabel1 As System.Windows.Forms.Label
        Dim StatusLabel1 As System.Windows.Forms.Label
        Dim Korte_omschrijvingLabel As System.Windows.Forms.Label
        Dim Gemeld_doorLabel As System.Windows.Forms.Label
        Dim Uitvoering_doorLabel As System.Windows.Forms.Label
        Dim Locatie_bouwdeelLabel As System.Windows.Forms.Label
        Dim Contact_leverancierLabel As System.Windows.Forms.Label
        Dim Contact_VvELabel As System.Windows.Forms.Label
        Dim In_behandelingLabel As System.Windows.Forms.Label
        Dim AfspraakLabel As System.Windows.Forms.Label
        Dim AfgehandeldLabel As System.Windows.Forms.Label
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormReparaties))
        Me.TextBoxReparatieNummer = New System.Windows.Forms.TextBox()
        Me.ComboBoxSoortReparatie = New System.Windows.Forms.ComboBox()
        Me.ComboBoxStatus = New System.Windows.Forms.ComboBox()
        Me.TextBoxKorteOmschrijving = New System.Windows.Forms.TextBox()
        Me.TextBoxGemeldDoor = New System.Windows.Forms.TextBox()
        Me.TextBoxUitvoeringDoor = New System.Windows.Forms.TextBox()
        Me.TextBoxLocatie = New System.Windows.Forms.TextBox()
        Me.TextBoxContactLeverancier = New System.Windows.Forms.TextBox()
        Me.TextBoxContactVvE = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.MaskedTextBoxInBehandeling = New System.Windows.Forms.MaskedTextBox()
        Me.MaskedTextboxAfspraak = New System.Windows.Forms.MaskedTextBox()
        Me.MaskedTextBoxAfgehandeld = New System.Windows.Forms.MaskedTextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ButtonSluiten = New System.Windows.Forms.Button()
        Me.ButtonPrint = New System.Windows.Forms.Button()
        Me.DataGridViewReparaties = New System.Windows.Forms.DataGridView()
        Me.ButtonNieuw = New System.Windows.Forms.Button()
        Me.ButtonWijzigen = New System.Windows.Forms.Button()
        Me.ButtonOpslaan = New System.Windows.Forms.Button()
        Me.MaskedTextBoxDatumMelding = New System.Windows.Forms.MaskedTextBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Reparatie_nummerLabel1 = New System.Windows.Forms.Label()
        Datum_meldingLabel1 = New System.Windows.Forms.Label()
        Soort_reparatieLabel1 = New System.Windows.Forms.Label()
        StatusLabel1 = New System.Windows.Forms.Label()
        Korte_omschrijvingLabel = New System.Windows.Forms.Label()
        Gemeld_doorLabel = New System.Windows.Forms.Label()
        Uitvoering_doorLabel = New System.Windows.Forms.Label()
        Locatie_bouwdeelLabel = New System.Windows.Forms.Label()
        Contact_leverancierLabel = New System.Windows.Forms.Label()
        Contact_VvELabel = New System.Windows.Forms.Label()
        In_behandelingLabel = New System.Windows.Forms.Label()
        AfspraakLabel = New System.Windows.Forms.Label()
        AfgehandeldLabel = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        CType(Me.DataGridViewReparaties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Reparatie_nummerLabel1
        '
        Reparatie_nummerLabel1.AutoSize = True
        Reparatie_nummerLabel1.Location = New System.Drawing.Point(38, 217)
        Reparatie_nummerLabel1.Name = "Reparatie_nummerLabel1"
        Reparatie_nummerLabel1.Size = New System.Drawing.Size(96, 13)
        Reparatie_nummerLabel1.TabIndex = 6
        Reparatie_nummerLabel1.Text = "Reparatie nummer:"
        '
        'Datum_meldingLabel1
        '
        Datum_meldingLabel1.AutoSize = True
        Datum_meldingLabel1.Location = New System.Drawing.Point(54, 243)
        Datum_meldingLabel1.Name = "Datum_meldingLabel1"
        Datum_meldingLabel1.Size = New System.Drawing.Size(80, 13)
        Datum_meldingLabel1.TabIndex = 8
        Datum_meldingLabel1.Text = "Datum melding:"
        '
        'Soort_reparatieLabel1
        '
        Soort_reparatieLabel1.AutoSize = True
        Soort_reparatieLabel1.Location = New System.Drawing.Point(55, 269)
        Soort_reparatieLabel1.Name = "Soort_reparatieLabel1"
        Soort_reparatieLabel1.Size = New System.Drawing.Size(79, 13)
        Soort_reparatieLabel1.TabIndex = 10
        Soort_reparatieLabel1.Text = "Soort reparatie:"
        '
        'StatusLabel1
        '
        StatusLabel1.AutoSize = True
        StatusLabel1.Location = New System.Drawing.Point(94, 296)
        StatusLabel1.Name = "StatusLabel1"
        StatusLabel1.Size = New System.Drawing.Size(40, 13)
        StatusLabel1.TabIndex = 12
        StatusLabel1.Text = "Status:"
        '
        'Korte_omschrijvingLabel
        '
        Korte_omschrijvingLabel.AutoSize = True
        Korte_omschrijvingLabel.Location = New System.Drawing.Point(38, 323)
        Korte_omschrijvingLabel.Name = "Korte_omschrijvingLabel"
        Korte_omschrijvingLabel.Size = New System.Drawing.Size(96, 13)
        Korte_omschrijvingLabel.TabIndex = 14
        Korte_omschrijvingLabel.Text = "Korte omschrijving:"
        '
        'Gemeld_doorLabel
        '
        Gemeld_doorLabel.AutoSize = True
        Gemeld_doorLabel.Location = New System.Drawing.Point(64, 371)
        Gemeld_doorLabel.Name = "Gemeld_doorLabel"
        Gemeld_doorLabel.Size = New System.Drawing.Size(70, 13)
        Gemeld_doorLabel.TabIndex = 16
        Gemeld_doorLabel.Text = "Gemeld door:"
        '
        'Uitvoering_doorLabel
        '
        Uitvoering_doorLabel.AutoSize = True
        Uitvoering_doorLabel.Location = New System.Drawing.Point(52, 397)
        Uitvoering_doorLabel.Name = "Uitvoering_doorLabel"
        Uitvoering_doorLabel.Size = New System.Drawing.Size(82, 13)
        Uitvoering_doorLabel.TabIndex = 18
        Uitvoering_doorLabel.Text = "Uitvoering door:"
        '
        'Locatie_bouwdeelLabel
        '
        Locatie_bouwdeelLabel.AutoSize = True
        Locatie_bouwdeelLabel.Location = New System.Drawing.Point(38, 423)
        Locatie_bouwdeelLabel.Name = "Locatie_bouwdeelLabel"
        Locatie_bouwdeelLabel.Size = New System.Drawing.Size(96, 13)
        Locatie_bouwdeelLabel.TabIndex = 20
        Locatie_bouwdeelLabel.Text = "Locatie/bouwdeel:"
        '
        'Contact_leverancierLabel
        '
        Contact_leverancierLabel.AutoSize = True
        Contact_leverancierLabel.Location = New System.Drawing.Point(32, 449)
        Contact_leverancierLabel.Name = "Contact_leverancierLabel"
        Contact_leverancierLabel.Size = New System.Drawing.Size(102, 13)
        Contact_leverancierLabel.TabIndex = 22
        Contact_leverancierLabel.Text = "Contact leverancier:"
        '
        'Contact_VvELabel
        '
        Contact_VvELabel.AutoSize = True
        Contact_VvELabel.Location = New System.Drawing.Point(64, 475)
        Contact_VvELabel.Name = "Contact_VvELabel"
        Contact_VvELabel.Size = New System.Drawing.Size(70, 13)
        Contact_VvELabel.TabIndex = 24
        Contact_VvELabel.Text = "Contact VvE:"
        '
        'In_behandelingLabel
        '
        In_behandelingLabel.AutoSize = True
        In_behandelingLabel.Location = New System.Drawing.Point(10, 22)
        In_behandelingLabel.Name = "In_behandelingLabel"
        In_behandelingLabel.Size = New System.Drawing.Size(80, 13)
        In_behandelingLabel.TabIndex = 0
        In_behandelingLabel.Text = "In behandeling:"
        '
        'AfspraakLabel
        '
        AfspraakLabel.AutoSize = True
        AfspraakLabel.Location = New System.Drawing.Point(38, 48)
        AfspraakLabel.Name = "AfspraakLabel"
        AfspraakLabel.Size = New System.Drawing.Size(52, 13)
        AfspraakLabel.TabIndex = 2
        AfspraakLabel.Text = "Afspraak:"
        '
        'AfgehandeldLabel
        '
        AfgehandeldLabel.AutoSize = True
        AfgehandeldLabel.Location = New System.Drawing.Point(20, 74)
        AfgehandeldLabel.Name = "AfgehandeldLabel"
        AfgehandeldLabel.Size = New System.Drawing.Size(70, 13)
        AfgehandeldLabel.TabIndex = 4
        AfgehandeldLabel.Text = "Afgehandeld:"
        '
        'TextBoxReparatieNummer
        '
        Me.TextBoxReparatieNummer.Location = New System.Drawing.Point(140, 214)
        Me.TextBoxReparatieNummer.Name = "TextBoxReparatieNummer"
        Me.TextBoxReparatieNummer.ReadOnly = True
        Me.TextBoxReparatieNummer.Size = New System.Drawing.Size(41, 20)
        Me.TextBoxReparatieNummer.TabIndex = 19
        '
        'ComboBoxSoortReparatie
        '
        Me.ComboBoxSoortReparatie.FormattingEnabled = True
        Me.ComboBoxSoortReparatie.Items.AddRange(New Object() {"Bouwkundig", "Elektr. install.", "Hydrofoor", "Intercom", "Lekkage", "Lift", "Toegangs poort", "Verlichting", "Vuilwaterpomp"})
        Me.ComboBoxSoortReparatie.Location = New System.Drawing.Point(140, 266)
        Me.ComboBoxSoortReparatie.Name = "ComboBoxSoortReparatie"
        Me.ComboBoxSoortReparatie.Size = New System.Drawing.Size(121, 21)
        Me.ComboBoxSoortReparatie.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.ComboBoxSoortReparatie, "Maak een keuze uit de lijst")
        '
        'ComboBoxStatus
        '
        Me.ComboBoxStatus.FormattingEnabled = True
        Me.ComboBoxStatus.Items.AddRange(New Object() {"Aangemeld", "In behandeling", "Afspraak", "Afgehandeld"})
        Me.ComboBoxStatus.Location = New System.Drawing.Point(140, 293)
        Me.ComboBoxStatus.Name = "ComboBoxStatus"
        Me.ComboBoxStatus.Size = New System.Drawing.Size(121, 21)
        Me.ComboBoxStatus.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.ComboBoxStatus, "Maak een keuze uit de lijst")
        '
        'TextBoxKorteOmschrijving
        '
        Me.TextBoxKorteOmschrijving.Location = New System.Drawing.Point(140, 320)
        Me.TextBoxKorteOmschrijving.Multiline = True
        Me.TextBoxKorteOmschrijving.Name = "TextBoxKorteOmschrijving"
        Me.TextBoxKorteOmschrijving.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxKorteOmschrijving.Size = New System.Drawing.Size(342, 42)
        Me.TextBoxKorteOmschrijving.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.TextBoxKorteOmschrijving, "Omschrijving")
        '
        'TextBoxGemeldDoor
        '
        Me.TextBoxGemeldDoor.Location = New System.Drawing.Point(140, 368)
        Me.TextBoxGemeldDoor.Name = "TextBoxGemeldDoor"
        Me.TextBoxGemeldDoor.Size = New System.Drawing.Size(121, 20)
        Me.TextBoxGemeldDoor.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.TextBoxGemeldDoor, "Wie heeft het defect gemeld")
        '
        'TextBoxUitvoeringDoor
        '
        Me.TextBoxUitvoeringDoor.Location = New System.Drawing.Point(140, 394)
        Me.TextBoxUitvoeringDoor.Name = "TextBoxUitvoeringDoor"
        Me.TextBoxUitvoeringDoor.Size = New System.Drawing.Size(121, 20)
        Me.TextBoxUitvoeringDoor.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.TextBoxUitvoeringDoor, "Wie voert de reparatie uit")
        '
        'TextBoxLocatie
        '
        Me.TextBoxLocatie.Location = New System.Drawing.Point(140, 420)
        Me.TextBoxLocatie.Name = "TextBoxLocatie"
        Me.TextBoxLocatie.Size = New System.Drawing.Size(121, 20)
        Me.TextBoxLocatie.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.TextBoxLocatie, "Waar wordt de reparatie uitgevoerd.")
        '
        'TextBoxContactLeverancier
        '
        Me.TextBoxContactLeverancier.Location = New System.Drawing.Point(140, 446)
        Me.TextBoxContactLeverancier.Name = "TextBoxContactLeverancier"
        Me.TextBoxContactLeverancier.Size = New System.Drawing.Size(121, 20)
        Me.TextBoxContactLeverancier.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.TextBoxContactLeverancier, "Naam contactpersoon")
        '
        'TextBoxContactVvE
        '
        Me.TextBoxContactVvE.Location = New System.Drawing.Point(140, 472)
        Me.TextBoxContactVvE.Name = "TextBoxContactVvE"
        Me.TextBoxContactVvE.Size = New System.Drawing.Size(121, 20)
        Me.TextBoxContactVvE.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.TextBoxContactVvE, "Naam contactpersoon")
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.MaskedTextBoxInBehandeling)
        Me.GroupBox1.Controls.Add(Me.MaskedTextboxAfspraak)
        Me.GroupBox1.Controls.Add(Me.MaskedTextBoxAfgehandeld)
        Me.GroupBox1.Controls.Add(AfgehandeldLabel)
        Me.GroupBox1.Controls.Add(AfspraakLabel)
        Me.GroupBox1.Controls.Add(In_behandelingLabel)
        Me.GroupBox1.Location = New System.Drawing.Point(282, 388)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(278, 104)
        Me.GroupBox1.TabIndex = 26
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Voortgang"
        '
        'MaskedTextBoxInBehandeling
        '
        Me.MaskedTextBoxInBehandeling.Location = New System.Drawing.Point(97, 22)
        Me.MaskedTextBoxInBehandeling.Mask = "00/00/0000"
        Me.MaskedTextBoxInBehandeling.Name = "MaskedTextBoxInBehandeling"
        Me.MaskedTextBoxInBehandeling.Size = New System.Drawing.Size(100, 20)
        Me.MaskedTextBoxInBehandeling.TabIndex = 10
        Me.ToolTip1.SetToolTip(Me.MaskedTextBoxInBehandeling, "Datum")
        Me.MaskedTextBoxInBehandeling.ValidatingType = GetType(Date)
        '
        'MaskedTextboxAfspraak
        '
        Me.MaskedTextboxAfspraak.Location = New System.Drawing.Point(97, 48)
        Me.MaskedTextboxAfspraak.Mask = "00/00/0000"
        Me.MaskedTextboxAfspraak.Name = "MaskedTextboxAfspraak"
        Me.MaskedTextboxAfspraak.Size = New System.Drawing.Size(100, 20)
        Me.MaskedTextboxAfspraak.TabIndex = 11
        Me.ToolTip1.SetToolTip(Me.MaskedTextboxAfspraak, "Datum")
        Me.MaskedTextboxAfspraak.ValidatingType = GetType(Date)
        '
        'MaskedTextBoxAfgehandeld
        '
        Me.MaskedTextBoxAfgehandeld.Location = New System.Drawing.Point(97, 74)
        Me.MaskedTextBoxAfgehandeld.Mask = "00/00/0000"
        Me.MaskedTextBoxAfgehandeld.Name = "MaskedTextBoxAfgehandeld"
        Me.MaskedTextBoxAfgehandeld.Size = New System.Drawing.Size(100, 20)
        Me.MaskedTextBoxAfgehandeld.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.MaskedTextBoxAfgehandeld, "Datum")
        Me.MaskedTextBoxAfgehandeld.ValidatingType = GetType(Date)
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(41, 340)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(83, 13)
        Me.Label1.TabIndex = 27
        Me.Label1.Text = "(max. 200 char.)"
        '
        'ButtonSluiten
        '
        Me.ButtonSluiten.Location = New System.Drawing.Point(485, 498)
        Me.ButtonSluiten.Name = "ButtonSluiten"
        Me.ButtonSluiten.Size = New System.Drawing.Size(75, 23)
        Me.ButtonSluiten.TabIndex = 17
        Me.ButtonSluiten.Text = "Sluiten"
        Me.ToolTip1.SetToolTip(Me.ButtonSluiten, "Verlaat dit scherm.")
        Me.ButtonSluiten.UseVisualStyleBackColor = True
        '
        'ButtonPrint
        '
        Me.ButtonPrint.Location = New System.Drawing.Point(355, 498)
        Me.ButtonPrint.Name = "ButtonPrint"
        Me.ButtonPrint.Size = New System.Drawing.Size(90, 23)
        Me.ButtonPrint.TabIndex = 16
        Me.ButtonPrint.Text = "Print bestand"
        Me.ToolTip1.SetToolTip(Me.ButtonPrint, "Open tekstbestand om af te drukken.")
        Me.ButtonPrint.UseVisualStyleBackColor = True
        '
        'DataGridViewReparaties
        '
        Me.DataGridViewReparaties.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewReparaties.Location = New System.Drawing.Point(13, 13)
        Me.DataGridViewReparaties.Name = "DataGridViewReparaties"
        Me.DataGridViewReparaties.Size = New System.Drawing.Size(469, 150)
        Me.DataGridViewReparaties.TabIndex = 18
        Me.ToolTip1.SetToolTip(Me.DataGridViewReparaties, "Overzicht ingevoerde gegevens.")
        '
        'ButtonNieuw
        '
        Me.ButtonNieuw.Location = New System.Drawing.Point(13, 498)
        Me.ButtonNieuw.Name = "ButtonNieuw"
        Me.ButtonNieuw.Size = New System.Drawing.Size(75, 23)
        Me.ButtonNieuw.TabIndex = 13
        Me.ButtonNieuw.Text = "Nieuw"
        Me.ToolTip1.SetToolTip(Me.ButtonNieuw, "Maak invoervelden leeg om nieuwe gegevens in te voeren.")
        Me.ButtonNieuw.UseVisualStyleBackColor = True
        '
        'ButtonWijzigen
        '
        Me.ButtonWijzigen.Location = New System.Drawing.Point(95, 498)
        Me.ButtonWijzigen.Name = "ButtonWijzigen"
        Me.ButtonWijzigen.Size = New System.Drawing.Size(75, 23)
        Me.ButtonWijzigen.TabIndex = 14
        Me.ButtonWijzigen.Text = "Wijzigen"
        Me.ToolTip1.SetToolTip(Me.ButtonWijzigen, "Gewijzigde gegevens opslaan.")
        Me.ButtonWijzigen.UseVisualStyleBackColor = True
        '
        'ButtonOpslaan
        '
        Me.ButtonOpslaan.Location = New System.Drawing.Point(176, 498)
        Me.ButtonOpslaan.Name = "ButtonOpslaan"
        Me.ButtonOpslaan.Size = New System.Drawing.Size(75, 23)
        Me.ButtonOpslaan.TabIndex = 15
        Me.ButtonOpslaan.Text = "Opslaan"
        Me.ToolTip1.SetToolTip(Me.ButtonOpslaan, "Nieuw ingevoerde gegevens opslaan.")
        Me.ButtonOpslaan.UseVisualStyleBackColor = True
        '
        'MaskedTextBoxDatumMelding
        '
        Me.MaskedTextBoxDatumMelding.Location = New System.Drawing.Point(140, 241)
        Me.MaskedTextBoxDatumMelding.Mask = "00/00/0000"
        Me.MaskedTextBoxDatumMelding.Name = "MaskedTextBoxDatumMelding"
        Me.MaskedTextBoxDatumMelding.Size = New System.Drawing.Size(100, 20)
        Me.MaskedTextBoxDatumMelding.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.MaskedTextBoxDatumMelding, "Datum")
        Me.MaskedTextBoxDatumMelding.ValidatingType = GetType(Date)
        '
        'FormReparaties
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(572, 529)
        Me.Controls.Add(Me.MaskedTextBoxDatumMelding)
        Me.Controls.Add(Me.ButtonOpslaan)
        Me.Controls.Add(Me.ButtonWijzigen)
        Me.Controls.Add(Me.ButtonNieuw)
        Me.Controls.Add(Me.DataGridViewReparaties)
        Me.Controls.Add(Me.ButtonPrint)
        Me.Controls.Add(Me.ButtonSluiten)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Contact_VvELabel)
        Me.Controls.Add(Me.TextBoxContactVvE)
        Me.Controls.Add(Contact_leverancierLabel)
        Me.Controls.Add(Me.TextBoxContactLeverancier)
        Me.Controls.Add(Locatie_bouwdeelLabel)
        Me.Controls.Add(Me.TextBoxLocatie)
        Me.Controls.Add(Uitvoering_doorLabel)
        Me.Controls.Add(Me.TextBoxUitvoeringDoor)
        Me.Controls.Add(Gemeld_doorLabel)
        Me.Controls.Add(Me.TextBoxGemeldDoor)
        Me.Controls.Add(Korte_omschrijvingLabel)
        Me.Controls.Add(Me.TextBoxKorteOmschrijving)
        Me.Controls.Add(StatusLabel1)
        Me.Controls.Add(Me.ComboBoxStatus)
        Me.Controls.Add(Soort_reparatieLabel1)
        Me.Controls.Add(Me.ComboBoxSoortReparatie)
        Me.Controls.Add(Datum_meldingLabel1)
        Me.Controls.Add(Me.TextBoxReparatieNummer)
        Me.Controls.Add(Reparatie_nummerLabel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FormReparaties"
        Me.Text = "Technisch - Reparaties"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.DataGridViewReparaties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TextBoxReparatieNummer As System.Windows.Forms.TextBox
    Friend WithEvents ComboBoxSoortReparatie As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxStatus As System.Windows.Forms.ComboBox
    Friend WithEvents TextBoxKorteOmschrijving As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxGemeldDoor As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxUitvoeringDoor As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxLocatie As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxContactLeverancier As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxContactVvE As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ButtonSluiten As System.Windows.Forms.Button
    Friend WithEvents ButtonPrint As System.Windows.Forms.Button
    Friend WithEvents DataGridViewReparaties As System.Windows.Forms.DataGridView
    Friend WithEvents ButtonNieuw As System.Windows.Forms.Button
    Friend WithEvents ButtonWijzigen As System.Windows.Forms.Button
    Friend WithEvents ButtonOpslaan As System.Windows.Forms.Button
    Friend WithEvents MaskedTextBoxDatumMelding As MaskedTextBox
    Friend WithEvents MaskedTextBoxInBehandeling As MaskedTextBox
    Friend WithEvents MaskedTextboxAfspraak As MaskedTextBox
    Friend WithEvents MaskedTextBoxAfgehandeld As MaskedTextBox
    Friend WithEvents ToolTip1 As ToolTip
End Class
