<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormOnderhoud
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
        Dim VolgnummerLabel1 As System.Windows.Forms.Label
        Dim Plan_datumLabel1 As System.Windows.Forms.Label
        Dim Soort_werkLabel1 As System.Windows.Forms.Label
        Dim StatusLabel1 As System.Windows.Forms.Label
        Dim OmschrijvingLabel As System.Windows.Forms.Label
        Dim Uitvoering_doorLabel As System.Windows.Forms.Label
        Dim Locatie_bouwdeelLabel As System.Windows.Forms.Label
        Dim Contact_leverancierLabel As System.Windows.Forms.Label
        Dim Contact_VvELabel As System.Windows.Forms.Label
        Dim OpgevoerdLabel As System.Windows.Forms.Label
        Dim AfspraakLabel As System.Windows.Forms.Label
        Dim UitgevoerdLabel As System.Windows.Forms.Label
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormOnderhoud))
        Me.TextBoxVolgnummer = New System.Windows.Forms.TextBox
        Me.ComboBoxSoortWerk = New System.Windows.Forms.ComboBox
        Me.ComboBoxStatus = New System.Windows.Forms.ComboBox
        Me.TextBoxOmschrijving = New System.Windows.Forms.TextBox
        Me.TextBoxUitvoeringDoor = New System.Windows.Forms.TextBox
        Me.TextBoxLocatie = New System.Windows.Forms.TextBox
        Me.TextBoxContactLeverancier = New System.Windows.Forms.TextBox
        Me.TextBoxContactVvE = New System.Windows.Forms.TextBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.MaskedTextBoxUitgevoerd = New System.Windows.Forms.MaskedTextBox
        Me.MaskedTextBoxAfspraak = New System.Windows.Forms.MaskedTextBox
        Me.MaskedTextBoxOpgevoerd = New System.Windows.Forms.MaskedTextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.ButtonSluiten = New System.Windows.Forms.Button
        Me.ButtonPrint = New System.Windows.Forms.Button
        Me.DataGridViewOnderhoud = New System.Windows.Forms.DataGridView
        Me.ButtonNieuw = New System.Windows.Forms.Button
        Me.ButtonWijzigen = New System.Windows.Forms.Button
        Me.ButtonOpslaan = New System.Windows.Forms.Button
        Me.MaskedTextBoxPlanDatum = New System.Windows.Forms.MaskedTextBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        VolgnummerLabel1 = New System.Windows.Forms.Label
        Plan_datumLabel1 = New System.Windows.Forms.Label
        Soort_werkLabel1 = New System.Windows.Forms.Label
        StatusLabel1 = New System.Windows.Forms.Label
        OmschrijvingLabel = New System.Windows.Forms.Label
        Uitvoering_doorLabel = New System.Windows.Forms.Label
        Locatie_bouwdeelLabel = New System.Windows.Forms.Label
        Contact_leverancierLabel = New System.Windows.Forms.Label
        Contact_VvELabel = New System.Windows.Forms.Label
        OpgevoerdLabel = New System.Windows.Forms.Label
        AfspraakLabel = New System.Windows.Forms.Label
        UitgevoerdLabel = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        CType(Me.DataGridViewOnderhoud, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'VolgnummerLabel1
        '
        VolgnummerLabel1.AutoSize = True
        VolgnummerLabel1.Location = New System.Drawing.Point(66, 217)
        VolgnummerLabel1.Name = "VolgnummerLabel1"
        VolgnummerLabel1.Size = New System.Drawing.Size(68, 13)
        VolgnummerLabel1.TabIndex = 6
        VolgnummerLabel1.Text = "Volgnummer:"
        '
        'Plan_datumLabel1
        '
        Plan_datumLabel1.AutoSize = True
        Plan_datumLabel1.Location = New System.Drawing.Point(71, 243)
        Plan_datumLabel1.Name = "Plan_datumLabel1"
        Plan_datumLabel1.Size = New System.Drawing.Size(63, 13)
        Plan_datumLabel1.TabIndex = 8
        Plan_datumLabel1.Text = "Plan datum:"
        '
        'Soort_werkLabel1
        '
        Soort_werkLabel1.AutoSize = True
        Soort_werkLabel1.Location = New System.Drawing.Point(73, 269)
        Soort_werkLabel1.Name = "Soort_werkLabel1"
        Soort_werkLabel1.Size = New System.Drawing.Size(61, 13)
        Soort_werkLabel1.TabIndex = 10
        Soort_werkLabel1.Text = "Soort werk:"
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
        'OmschrijvingLabel
        '
        OmschrijvingLabel.AutoSize = True
        OmschrijvingLabel.Location = New System.Drawing.Point(64, 323)
        OmschrijvingLabel.Name = "OmschrijvingLabel"
        OmschrijvingLabel.Size = New System.Drawing.Size(70, 13)
        OmschrijvingLabel.TabIndex = 14
        OmschrijvingLabel.Text = "Omschrijving:"
        '
        'Uitvoering_doorLabel
        '
        Uitvoering_doorLabel.AutoSize = True
        Uitvoering_doorLabel.Location = New System.Drawing.Point(51, 384)
        Uitvoering_doorLabel.Name = "Uitvoering_doorLabel"
        Uitvoering_doorLabel.Size = New System.Drawing.Size(82, 13)
        Uitvoering_doorLabel.TabIndex = 16
        Uitvoering_doorLabel.Text = "Uitvoering door:"
        '
        'Locatie_bouwdeelLabel
        '
        Locatie_bouwdeelLabel.AutoSize = True
        Locatie_bouwdeelLabel.Location = New System.Drawing.Point(38, 410)
        Locatie_bouwdeelLabel.Name = "Locatie_bouwdeelLabel"
        Locatie_bouwdeelLabel.Size = New System.Drawing.Size(96, 13)
        Locatie_bouwdeelLabel.TabIndex = 18
        Locatie_bouwdeelLabel.Text = "Locatie/bouwdeel:"
        '
        'Contact_leverancierLabel
        '
        Contact_leverancierLabel.AutoSize = True
        Contact_leverancierLabel.Location = New System.Drawing.Point(32, 436)
        Contact_leverancierLabel.Name = "Contact_leverancierLabel"
        Contact_leverancierLabel.Size = New System.Drawing.Size(102, 13)
        Contact_leverancierLabel.TabIndex = 20
        Contact_leverancierLabel.Text = "Contact leverancier:"
        '
        'Contact_VvELabel
        '
        Contact_VvELabel.AutoSize = True
        Contact_VvELabel.Location = New System.Drawing.Point(63, 462)
        Contact_VvELabel.Name = "Contact_VvELabel"
        Contact_VvELabel.Size = New System.Drawing.Size(70, 13)
        Contact_VvELabel.TabIndex = 22
        Contact_VvELabel.Text = "Contact VvE:"
        '
        'OpgevoerdLabel
        '
        OpgevoerdLabel.AutoSize = True
        OpgevoerdLabel.Location = New System.Drawing.Point(31, 22)
        OpgevoerdLabel.Name = "OpgevoerdLabel"
        OpgevoerdLabel.Size = New System.Drawing.Size(63, 13)
        OpgevoerdLabel.TabIndex = 0
        OpgevoerdLabel.Text = "Opgevoerd:"
        '
        'AfspraakLabel
        '
        AfspraakLabel.AutoSize = True
        AfspraakLabel.Location = New System.Drawing.Point(42, 48)
        AfspraakLabel.Name = "AfspraakLabel"
        AfspraakLabel.Size = New System.Drawing.Size(52, 13)
        AfspraakLabel.TabIndex = 2
        AfspraakLabel.Text = "Afspraak:"
        '
        'UitgevoerdLabel
        '
        UitgevoerdLabel.AutoSize = True
        UitgevoerdLabel.Location = New System.Drawing.Point(32, 74)
        UitgevoerdLabel.Name = "UitgevoerdLabel"
        UitgevoerdLabel.Size = New System.Drawing.Size(62, 13)
        UitgevoerdLabel.TabIndex = 4
        UitgevoerdLabel.Text = "Uitgevoerd:"
        '
        'TextBoxVolgnummer
        '
        Me.TextBoxVolgnummer.Location = New System.Drawing.Point(140, 214)
        Me.TextBoxVolgnummer.Name = "TextBoxVolgnummer"
        Me.TextBoxVolgnummer.ReadOnly = True
        Me.TextBoxVolgnummer.Size = New System.Drawing.Size(43, 20)
        Me.TextBoxVolgnummer.TabIndex = 25
        '
        'ComboBoxSoortWerk
        '
        Me.ComboBoxSoortWerk.FormattingEnabled = True
        Me.ComboBoxSoortWerk.Items.AddRange(New Object() {"Schilderwerk", "Techn. Install.", "Verlichting", "Dakbedekking", "Elektr. Installatie", "Bouwkundig"})
        Me.ComboBoxSoortWerk.Location = New System.Drawing.Point(140, 266)
        Me.ComboBoxSoortWerk.Name = "ComboBoxSoortWerk"
        Me.ComboBoxSoortWerk.Size = New System.Drawing.Size(121, 21)
        Me.ComboBoxSoortWerk.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.ComboBoxSoortWerk, "Maak een keuze uit de lijst")
        '
        'ComboBoxStatus
        '
        Me.ComboBoxStatus.FormattingEnabled = True
        Me.ComboBoxStatus.Items.AddRange(New Object() {"Opgevoerd", "Afspraak", "Uitgevoerd"})
        Me.ComboBoxStatus.Location = New System.Drawing.Point(140, 293)
        Me.ComboBoxStatus.Name = "ComboBoxStatus"
        Me.ComboBoxStatus.Size = New System.Drawing.Size(121, 21)
        Me.ComboBoxStatus.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.ComboBoxStatus, "Maak een keuze uit de lijst")
        '
        'TextBoxOmschrijving
        '
        Me.TextBoxOmschrijving.Location = New System.Drawing.Point(140, 320)
        Me.TextBoxOmschrijving.Multiline = True
        Me.TextBoxOmschrijving.Name = "TextBoxOmschrijving"
        Me.TextBoxOmschrijving.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxOmschrijving.Size = New System.Drawing.Size(312, 55)
        Me.TextBoxOmschrijving.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.TextBoxOmschrijving, "Omschrijving werkzaamheden")
        '
        'TextBoxUitvoeringDoor
        '
        Me.TextBoxUitvoeringDoor.Location = New System.Drawing.Point(140, 381)
        Me.TextBoxUitvoeringDoor.Name = "TextBoxUitvoeringDoor"
        Me.TextBoxUitvoeringDoor.Size = New System.Drawing.Size(121, 20)
        Me.TextBoxUitvoeringDoor.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.TextBoxUitvoeringDoor, "Wie voert het onderhoud uit")
        '
        'TextBoxLocatie
        '
        Me.TextBoxLocatie.Location = New System.Drawing.Point(140, 407)
        Me.TextBoxLocatie.Name = "TextBoxLocatie"
        Me.TextBoxLocatie.Size = New System.Drawing.Size(121, 20)
        Me.TextBoxLocatie.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.TextBoxLocatie, "Waar wordt het onderhoud uitgevoerd")
        '
        'TextBoxContactLeverancier
        '
        Me.TextBoxContactLeverancier.Location = New System.Drawing.Point(140, 433)
        Me.TextBoxContactLeverancier.Name = "TextBoxContactLeverancier"
        Me.TextBoxContactLeverancier.Size = New System.Drawing.Size(121, 20)
        Me.TextBoxContactLeverancier.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.TextBoxContactLeverancier, "Naam contactpersoon")
        '
        'TextBoxContactVvE
        '
        Me.TextBoxContactVvE.Location = New System.Drawing.Point(140, 459)
        Me.TextBoxContactVvE.Name = "TextBoxContactVvE"
        Me.TextBoxContactVvE.Size = New System.Drawing.Size(121, 20)
        Me.TextBoxContactVvE.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.TextBoxContactVvE, "Naam contactpersoon")
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.MaskedTextBoxUitgevoerd)
        Me.GroupBox1.Controls.Add(Me.MaskedTextBoxAfspraak)
        Me.GroupBox1.Controls.Add(Me.MaskedTextBoxOpgevoerd)
        Me.GroupBox1.Controls.Add(UitgevoerdLabel)
        Me.GroupBox1.Controls.Add(AfspraakLabel)
        Me.GroupBox1.Controls.Add(OpgevoerdLabel)
        Me.GroupBox1.Location = New System.Drawing.Point(282, 388)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(278, 104)
        Me.GroupBox1.TabIndex = 24
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Voortgang"
        '
        'MaskedTextBoxUitgevoerd
        '
        Me.MaskedTextBoxUitgevoerd.Location = New System.Drawing.Point(101, 72)
        Me.MaskedTextBoxUitgevoerd.Mask = "00/00/0000"
        Me.MaskedTextBoxUitgevoerd.Name = "MaskedTextBoxUitgevoerd"
        Me.MaskedTextBoxUitgevoerd.Size = New System.Drawing.Size(100, 20)
        Me.MaskedTextBoxUitgevoerd.TabIndex = 11
        Me.ToolTip1.SetToolTip(Me.MaskedTextBoxUitgevoerd, "Datum")
        Me.MaskedTextBoxUitgevoerd.ValidatingType = GetType(Date)
        '
        'MaskedTextBoxAfspraak
        '
        Me.MaskedTextBoxAfspraak.Location = New System.Drawing.Point(101, 45)
        Me.MaskedTextBoxAfspraak.Mask = "00/00/0000"
        Me.MaskedTextBoxAfspraak.Name = "MaskedTextBoxAfspraak"
        Me.MaskedTextBoxAfspraak.Size = New System.Drawing.Size(100, 20)
        Me.MaskedTextBoxAfspraak.TabIndex = 10
        Me.ToolTip1.SetToolTip(Me.MaskedTextBoxAfspraak, "Datum")
        Me.MaskedTextBoxAfspraak.ValidatingType = GetType(Date)
        '
        'MaskedTextBoxOpgevoerd
        '
        Me.MaskedTextBoxOpgevoerd.Location = New System.Drawing.Point(101, 19)
        Me.MaskedTextBoxOpgevoerd.Mask = "00/00/0000"
        Me.MaskedTextBoxOpgevoerd.Name = "MaskedTextBoxOpgevoerd"
        Me.MaskedTextBoxOpgevoerd.Size = New System.Drawing.Size(100, 20)
        Me.MaskedTextBoxOpgevoerd.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.MaskedTextBoxOpgevoerd, "Datum")
        Me.MaskedTextBoxOpgevoerd.ValidatingType = GetType(Date)
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(51, 336)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(83, 13)
        Me.Label1.TabIndex = 25
        Me.Label1.Text = "(max. 200 char.)"
        '
        'ButtonSluiten
        '
        Me.ButtonSluiten.Location = New System.Drawing.Point(503, 498)
        Me.ButtonSluiten.Name = "ButtonSluiten"
        Me.ButtonSluiten.Size = New System.Drawing.Size(75, 23)
        Me.ButtonSluiten.TabIndex = 26
        Me.ButtonSluiten.Text = "Sluiten"
        Me.ToolTip1.SetToolTip(Me.ButtonSluiten, "Verlaat dit scherm.")
        Me.ButtonSluiten.UseVisualStyleBackColor = True
        '
        'ButtonPrint
        '
        Me.ButtonPrint.Location = New System.Drawing.Point(405, 498)
        Me.ButtonPrint.Name = "ButtonPrint"
        Me.ButtonPrint.Size = New System.Drawing.Size(92, 23)
        Me.ButtonPrint.TabIndex = 27
        Me.ButtonPrint.Text = "Print bestand"
        Me.ToolTip1.SetToolTip(Me.ButtonPrint, "Open tekstbestand om af te drukken.")
        Me.ButtonPrint.UseVisualStyleBackColor = True
        '
        'DataGridViewOnderhoud
        '
        Me.DataGridViewOnderhoud.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewOnderhoud.Location = New System.Drawing.Point(13, 13)
        Me.DataGridViewOnderhoud.Name = "DataGridViewOnderhoud"
        Me.DataGridViewOnderhoud.Size = New System.Drawing.Size(439, 150)
        Me.DataGridViewOnderhoud.TabIndex = 28
        Me.ToolTip1.SetToolTip(Me.DataGridViewOnderhoud, "Overzicht ingevoerde gegevens.")
        '
        'ButtonNieuw
        '
        Me.ButtonNieuw.Location = New System.Drawing.Point(12, 498)
        Me.ButtonNieuw.Name = "ButtonNieuw"
        Me.ButtonNieuw.Size = New System.Drawing.Size(75, 23)
        Me.ButtonNieuw.TabIndex = 29
        Me.ButtonNieuw.Text = "Nieuw"
        Me.ToolTip1.SetToolTip(Me.ButtonNieuw, "Maak invoervelden leeg om nieuwe gegevens in te voeren.")
        Me.ButtonNieuw.UseVisualStyleBackColor = True
        '
        'ButtonWijzigen
        '
        Me.ButtonWijzigen.Location = New System.Drawing.Point(93, 498)
        Me.ButtonWijzigen.Name = "ButtonWijzigen"
        Me.ButtonWijzigen.Size = New System.Drawing.Size(75, 23)
        Me.ButtonWijzigen.TabIndex = 30
        Me.ButtonWijzigen.Text = "Wijzigen"
        Me.ToolTip1.SetToolTip(Me.ButtonWijzigen, "Gewijzigde gegevens opslaan.")
        Me.ButtonWijzigen.UseVisualStyleBackColor = True
        '
        'ButtonOpslaan
        '
        Me.ButtonOpslaan.Location = New System.Drawing.Point(174, 498)
        Me.ButtonOpslaan.Name = "ButtonOpslaan"
        Me.ButtonOpslaan.Size = New System.Drawing.Size(75, 23)
        Me.ButtonOpslaan.TabIndex = 31
        Me.ButtonOpslaan.Text = "Opslaan"
        Me.ToolTip1.SetToolTip(Me.ButtonOpslaan, "Nieuwe gegevens opslaan.")
        Me.ButtonOpslaan.UseVisualStyleBackColor = True
        '
        'MaskedTextBoxPlanDatum
        '
        Me.MaskedTextBoxPlanDatum.Location = New System.Drawing.Point(141, 241)
        Me.MaskedTextBoxPlanDatum.Mask = "00/00/0000"
        Me.MaskedTextBoxPlanDatum.Name = "MaskedTextBoxPlanDatum"
        Me.MaskedTextBoxPlanDatum.Size = New System.Drawing.Size(100, 20)
        Me.MaskedTextBoxPlanDatum.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.MaskedTextBoxPlanDatum, "Datum")
        Me.MaskedTextBoxPlanDatum.ValidatingType = GetType(Date)
        '
        'FormOnderhoud
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(590, 529)
        Me.Controls.Add(Me.MaskedTextBoxPlanDatum)
        Me.Controls.Add(Me.ButtonOpslaan)
        Me.Controls.Add(Me.ButtonWijzigen)
        Me.Controls.Add(Me.ButtonNieuw)
        Me.Controls.Add(Me.DataGridViewOnderhoud)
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
        Me.Controls.Add(OmschrijvingLabel)
        Me.Controls.Add(Me.TextBoxOmschrijving)
        Me.Controls.Add(StatusLabel1)
        Me.Controls.Add(Me.ComboBoxStatus)
        Me.Controls.Add(Soort_werkLabel1)
        Me.Controls.Add(Me.ComboBoxSoortWerk)
        Me.Controls.Add(Plan_datumLabel1)
        Me.Controls.Add(Me.TextBoxVolgnummer)
        Me.Controls.Add(VolgnummerLabel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FormOnderhoud"
        Me.Text = "Technisch  - Onderhoud"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.DataGridViewOnderhoud, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TextBoxVolgnummer As System.Windows.Forms.TextBox
    Friend WithEvents ComboBoxSoortWerk As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxStatus As System.Windows.Forms.ComboBox
    Friend WithEvents TextBoxOmschrijving As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxUitvoeringDoor As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxLocatie As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxContactLeverancier As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxContactVvE As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ButtonSluiten As System.Windows.Forms.Button
    Friend WithEvents ButtonPrint As System.Windows.Forms.Button
    Friend WithEvents DataGridViewOnderhoud As System.Windows.Forms.DataGridView
    Friend WithEvents ButtonNieuw As System.Windows.Forms.Button
    Friend WithEvents ButtonWijzigen As System.Windows.Forms.Button
    Friend WithEvents ButtonOpslaan As System.Windows.Forms.Button
    Friend WithEvents MaskedTextBoxUitgevoerd As System.Windows.Forms.MaskedTextBox
    Friend WithEvents MaskedTextBoxAfspraak As System.Windows.Forms.MaskedTextBox
    Friend WithEvents MaskedTextBoxOpgevoerd As System.Windows.Forms.MaskedTextBox
    Friend WithEvents MaskedTextBoxPlanDatum As System.Windows.Forms.MaskedTextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
