Imports WindowsApplication1.ModuleQueries
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialogVVEAlgemeen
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
        Dim Naam_volgens_akteLabel As System.Windows.Forms.Label
        Dim Correspondentie_naamLabel As System.Windows.Forms.Label
        Dim Adres_secretariaatLabel As System.Windows.Forms.Label
        Dim Kadastrale_aanduidingLabel As System.Windows.Forms.Label
        Dim KVK_nummerLabel As System.Windows.Forms.Label
        Dim ModelreglementLabel As System.Windows.Forms.Label
        Dim Totaal_stemmenLabel As System.Windows.Forms.Label
        Dim Totaal_breukdeelLabel As System.Windows.Forms.Label
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DialogVVEAlgemeen))
        Me.Opslaan_Button = New System.Windows.Forms.Button
        Me.Naam_volgens_akteTextBox = New System.Windows.Forms.TextBox
        Me.Correspondentie_naamTextBox = New System.Windows.Forms.TextBox
        Me.Adres_secretariaatTextBox = New System.Windows.Forms.TextBox
        Me.Kadastrale_aanduidingTextBox = New System.Windows.Forms.TextBox
        Me.KVK_nummerTextBox = New System.Windows.Forms.TextBox
        Me.ModelreglementTextBox = New System.Windows.Forms.TextBox
        Me.Totaal_stemmenTextBox = New System.Windows.Forms.TextBox
        Me.Totaal_breukdeelTextBox = New System.Windows.Forms.TextBox
        Me.Sluiten_Button = New System.Windows.Forms.Button
        Me.TextBoxPlaats = New System.Windows.Forms.TextBox
        Me.TextBoxPostcode = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.TextBoxTelefoon = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.TextBoxEmail = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Naam_volgens_akteLabel = New System.Windows.Forms.Label
        Correspondentie_naamLabel = New System.Windows.Forms.Label
        Adres_secretariaatLabel = New System.Windows.Forms.Label
        Kadastrale_aanduidingLabel = New System.Windows.Forms.Label
        KVK_nummerLabel = New System.Windows.Forms.Label
        ModelreglementLabel = New System.Windows.Forms.Label
        Totaal_stemmenLabel = New System.Windows.Forms.Label
        Totaal_breukdeelLabel = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'Naam_volgens_akteLabel
        '
        Naam_volgens_akteLabel.AutoSize = True
        Naam_volgens_akteLabel.Location = New System.Drawing.Point(28, 15)
        Naam_volgens_akteLabel.Name = "Naam_volgens_akteLabel"
        Naam_volgens_akteLabel.Size = New System.Drawing.Size(102, 13)
        Naam_volgens_akteLabel.TabIndex = 1
        Naam_volgens_akteLabel.Text = "Naam volgens akte:"
        '
        'Correspondentie_naamLabel
        '
        Correspondentie_naamLabel.AutoSize = True
        Correspondentie_naamLabel.Location = New System.Drawing.Point(14, 41)
        Correspondentie_naamLabel.Name = "Correspondentie_naamLabel"
        Correspondentie_naamLabel.Size = New System.Drawing.Size(116, 13)
        Correspondentie_naamLabel.TabIndex = 3
        Correspondentie_naamLabel.Text = "Correspondentie naam:"
        '
        'Adres_secretariaatLabel
        '
        Adres_secretariaatLabel.AutoSize = True
        Adres_secretariaatLabel.Location = New System.Drawing.Point(35, 67)
        Adres_secretariaatLabel.Name = "Adres_secretariaatLabel"
        Adres_secretariaatLabel.Size = New System.Drawing.Size(95, 13)
        Adres_secretariaatLabel.TabIndex = 5
        Adres_secretariaatLabel.Text = "Adres secretariaat:"
        '
        'Kadastrale_aanduidingLabel
        '
        Kadastrale_aanduidingLabel.AutoSize = True
        Kadastrale_aanduidingLabel.Location = New System.Drawing.Point(15, 198)
        Kadastrale_aanduidingLabel.Name = "Kadastrale_aanduidingLabel"
        Kadastrale_aanduidingLabel.Size = New System.Drawing.Size(115, 13)
        Kadastrale_aanduidingLabel.TabIndex = 7
        Kadastrale_aanduidingLabel.Text = "Kadastrale aanduiding:"
        '
        'KVK_nummerLabel
        '
        KVK_nummerLabel.AutoSize = True
        KVK_nummerLabel.Location = New System.Drawing.Point(59, 250)
        KVK_nummerLabel.Name = "KVK_nummerLabel"
        KVK_nummerLabel.Size = New System.Drawing.Size(71, 13)
        KVK_nummerLabel.TabIndex = 9
        KVK_nummerLabel.Text = "KVK nummer:"
        '
        'ModelreglementLabel
        '
        ModelreglementLabel.AutoSize = True
        ModelreglementLabel.Location = New System.Drawing.Point(45, 224)
        ModelreglementLabel.Name = "ModelreglementLabel"
        ModelreglementLabel.Size = New System.Drawing.Size(85, 13)
        ModelreglementLabel.TabIndex = 11
        ModelreglementLabel.Text = "Modelreglement:"
        '
        'Totaal_stemmenLabel
        '
        Totaal_stemmenLabel.AutoSize = True
        Totaal_stemmenLabel.Location = New System.Drawing.Point(45, 276)
        Totaal_stemmenLabel.Name = "Totaal_stemmenLabel"
        Totaal_stemmenLabel.Size = New System.Drawing.Size(85, 13)
        Totaal_stemmenLabel.TabIndex = 13
        Totaal_stemmenLabel.Text = "Totaal stemmen:"
        '
        'Totaal_breukdeelLabel
        '
        Totaal_breukdeelLabel.AutoSize = True
        Totaal_breukdeelLabel.Location = New System.Drawing.Point(40, 302)
        Totaal_breukdeelLabel.Name = "Totaal_breukdeelLabel"
        Totaal_breukdeelLabel.Size = New System.Drawing.Size(90, 13)
        Totaal_breukdeelLabel.TabIndex = 15
        Totaal_breukdeelLabel.Text = "Totaal breukdeel:"
        '
        'Opslaan_Button
        '
        Me.Opslaan_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Opslaan_Button.Location = New System.Drawing.Point(62, 341)
        Me.Opslaan_Button.Name = "Opslaan_Button"
        Me.Opslaan_Button.Size = New System.Drawing.Size(110, 23)
        Me.Opslaan_Button.TabIndex = 26
        Me.Opslaan_Button.Text = "Gegevens opslaan"
        Me.ToolTip1.SetToolTip(Me.Opslaan_Button, "Sla de ingevoerde en/of gewijzigde gegevens op.")
        '
        'Naam_volgens_akteTextBox
        '
        Me.Naam_volgens_akteTextBox.Location = New System.Drawing.Point(136, 12)
        Me.Naam_volgens_akteTextBox.Name = "Naam_volgens_akteTextBox"
        Me.Naam_volgens_akteTextBox.Size = New System.Drawing.Size(294, 20)
        Me.Naam_volgens_akteTextBox.TabIndex = 2
        '
        'Correspondentie_naamTextBox
        '
        Me.Correspondentie_naamTextBox.Location = New System.Drawing.Point(136, 38)
        Me.Correspondentie_naamTextBox.Name = "Correspondentie_naamTextBox"
        Me.Correspondentie_naamTextBox.Size = New System.Drawing.Size(294, 20)
        Me.Correspondentie_naamTextBox.TabIndex = 4
        '
        'Adres_secretariaatTextBox
        '
        Me.Adres_secretariaatTextBox.Location = New System.Drawing.Point(136, 64)
        Me.Adres_secretariaatTextBox.Name = "Adres_secretariaatTextBox"
        Me.Adres_secretariaatTextBox.Size = New System.Drawing.Size(294, 20)
        Me.Adres_secretariaatTextBox.TabIndex = 6
        '
        'Kadastrale_aanduidingTextBox
        '
        Me.Kadastrale_aanduidingTextBox.Location = New System.Drawing.Point(136, 195)
        Me.Kadastrale_aanduidingTextBox.Name = "Kadastrale_aanduidingTextBox"
        Me.Kadastrale_aanduidingTextBox.Size = New System.Drawing.Size(294, 20)
        Me.Kadastrale_aanduidingTextBox.TabIndex = 16
        '
        'KVK_nummerTextBox
        '
        Me.KVK_nummerTextBox.Location = New System.Drawing.Point(136, 247)
        Me.KVK_nummerTextBox.Name = "KVK_nummerTextBox"
        Me.KVK_nummerTextBox.Size = New System.Drawing.Size(294, 20)
        Me.KVK_nummerTextBox.TabIndex = 20
        '
        'ModelreglementTextBox
        '
        Me.ModelreglementTextBox.Location = New System.Drawing.Point(136, 221)
        Me.ModelreglementTextBox.Name = "ModelreglementTextBox"
        Me.ModelreglementTextBox.Size = New System.Drawing.Size(294, 20)
        Me.ModelreglementTextBox.TabIndex = 18
        '
        'Totaal_stemmenTextBox
        '
        Me.Totaal_stemmenTextBox.Location = New System.Drawing.Point(136, 273)
        Me.Totaal_stemmenTextBox.Name = "Totaal_stemmenTextBox"
        Me.Totaal_stemmenTextBox.Size = New System.Drawing.Size(294, 20)
        Me.Totaal_stemmenTextBox.TabIndex = 22
        '
        'Totaal_breukdeelTextBox
        '
        Me.Totaal_breukdeelTextBox.Location = New System.Drawing.Point(136, 299)
        Me.Totaal_breukdeelTextBox.Name = "Totaal_breukdeelTextBox"
        Me.Totaal_breukdeelTextBox.Size = New System.Drawing.Size(294, 20)
        Me.Totaal_breukdeelTextBox.TabIndex = 24
        '
        'Sluiten_Button
        '
        Me.Sluiten_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Sluiten_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Sluiten_Button.Location = New System.Drawing.Point(380, 341)
        Me.Sluiten_Button.Name = "Sluiten_Button"
        Me.Sluiten_Button.Size = New System.Drawing.Size(67, 23)
        Me.Sluiten_Button.TabIndex = 28
        Me.Sluiten_Button.Text = "Sluiten"
        Me.ToolTip1.SetToolTip(Me.Sluiten_Button, "Verlaat dit scherm.")
        '
        'TextBoxPlaats
        '
        Me.TextBoxPlaats.Location = New System.Drawing.Point(136, 169)
        Me.TextBoxPlaats.Name = "TextBoxPlaats"
        Me.TextBoxPlaats.Size = New System.Drawing.Size(294, 20)
        Me.TextBoxPlaats.TabIndex = 14
        '
        'TextBoxPostcode
        '
        Me.TextBoxPostcode.Location = New System.Drawing.Point(136, 143)
        Me.TextBoxPostcode.Name = "TextBoxPostcode"
        Me.TextBoxPostcode.Size = New System.Drawing.Size(294, 20)
        Me.TextBoxPostcode.TabIndex = 12
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(75, 146)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(55, 13)
        Me.Label1.TabIndex = 19
        Me.Label1.Text = "Postcode:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(91, 172)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(39, 13)
        Me.Label2.TabIndex = 20
        Me.Label2.Text = "Plaats:"
        '
        'TextBoxTelefoon
        '
        Me.TextBoxTelefoon.Location = New System.Drawing.Point(136, 90)
        Me.TextBoxTelefoon.Name = "TextBoxTelefoon"
        Me.TextBoxTelefoon.Size = New System.Drawing.Size(294, 20)
        Me.TextBoxTelefoon.TabIndex = 8
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(41, 93)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(89, 13)
        Me.Label3.TabIndex = 22
        Me.Label3.Text = "Telefoonnummer:"
        '
        'TextBoxEmail
        '
        Me.TextBoxEmail.Location = New System.Drawing.Point(136, 117)
        Me.TextBoxEmail.Name = "TextBoxEmail"
        Me.TextBoxEmail.Size = New System.Drawing.Size(294, 20)
        Me.TextBoxEmail.TabIndex = 10
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(91, 120)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(38, 13)
        Me.Label4.TabIndex = 24
        Me.Label4.Text = "E-mail:"
        '
        'DialogVVEAlgemeen
        '
        Me.AcceptButton = Me.Opslaan_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Sluiten_Button
        Me.ClientSize = New System.Drawing.Size(459, 379)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TextBoxEmail)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TextBoxTelefoon)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TextBoxPostcode)
        Me.Controls.Add(Me.TextBoxPlaats)
        Me.Controls.Add(Me.Sluiten_Button)
        Me.Controls.Add(Totaal_breukdeelLabel)
        Me.Controls.Add(Me.Opslaan_Button)
        Me.Controls.Add(Me.Totaal_breukdeelTextBox)
        Me.Controls.Add(Totaal_stemmenLabel)
        Me.Controls.Add(Me.Totaal_stemmenTextBox)
        Me.Controls.Add(ModelreglementLabel)
        Me.Controls.Add(Me.ModelreglementTextBox)
        Me.Controls.Add(KVK_nummerLabel)
        Me.Controls.Add(Me.KVK_nummerTextBox)
        Me.Controls.Add(Kadastrale_aanduidingLabel)
        Me.Controls.Add(Me.Kadastrale_aanduidingTextBox)
        Me.Controls.Add(Adres_secretariaatLabel)
        Me.Controls.Add(Me.Adres_secretariaatTextBox)
        Me.Controls.Add(Correspondentie_naamLabel)
        Me.Controls.Add(Me.Correspondentie_naamTextBox)
        Me.Controls.Add(Naam_volgens_akteLabel)
        Me.Controls.Add(Me.Naam_volgens_akteTextBox)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DialogVVEAlgemeen"
        Me.ShowInTaskbar = False
        Me.Text = "Administratief  - VvE-Gegevens - Algemeen"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Opslaan_Button As System.Windows.Forms.Button
    Friend WithEvents Naam_volgens_akteTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Correspondentie_naamTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Adres_secretariaatTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Kadastrale_aanduidingTextBox As System.Windows.Forms.TextBox
    Friend WithEvents KVK_nummerTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ModelreglementTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Totaal_stemmenTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Totaal_breukdeelTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Sluiten_Button As System.Windows.Forms.Button
    Friend WithEvents TextBoxPlaats As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxPostcode As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBoxTelefoon As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBoxEmail As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

End Class
