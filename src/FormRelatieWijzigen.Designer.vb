<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormRelatieWijzigen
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormRelatieWijzigen))
        Me.TextBoxRelatienummer = New System.Windows.Forms.TextBox()
        Me.TextBoxNaam = New System.Windows.Forms.TextBox()
        Me.TextBoxTussenvoegsel = New System.Windows.Forms.TextBox()
        Me.TextBoxVoorletters = New System.Windows.Forms.TextBox()
        Me.TextBoxCompositNaam = New System.Windows.Forms.TextBox()
        Me.TextBoxNaamAan1 = New System.Windows.Forms.TextBox()
        Me.TextBoxNaamAan2 = New System.Windows.Forms.TextBox()
        Me.TextBoxAanhef = New System.Windows.Forms.TextBox()
        Me.TextBoxAdres = New System.Windows.Forms.TextBox()
        Me.TextBoxPostcode = New System.Windows.Forms.TextBox()
        Me.TextBoxWoonplaats = New System.Windows.Forms.TextBox()
        Me.ComboBoxCategorie = New System.Windows.Forms.ComboBox()
        Me.TextBoxBankGiro = New System.Windows.Forms.TextBox()
        Me.CheckBoxDebiteur = New System.Windows.Forms.CheckBox()
        Me.CheckBoxCrediteur = New System.Windows.Forms.CheckBox()
        Me.CheckBoxAutoIncasso = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.ButtonWijzigen = New System.Windows.Forms.Button()
        Me.ButtonSluiten = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'TextBoxRelatienummer
        '
        Me.TextBoxRelatienummer.Location = New System.Drawing.Point(148, 25)
        Me.TextBoxRelatienummer.Name = "TextBoxRelatienummer"
        Me.TextBoxRelatienummer.ReadOnly = True
        Me.TextBoxRelatienummer.Size = New System.Drawing.Size(100, 20)
        Me.TextBoxRelatienummer.TabIndex = 0
        '
        'TextBoxNaam
        '
        Me.TextBoxNaam.Location = New System.Drawing.Point(148, 51)
        Me.TextBoxNaam.Name = "TextBoxNaam"
        Me.TextBoxNaam.Size = New System.Drawing.Size(190, 20)
        Me.TextBoxNaam.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.TextBoxNaam, "Achternaam of bedrijfsnaam.")
        '
        'TextBoxTussenvoegsel
        '
        Me.TextBoxTussenvoegsel.Location = New System.Drawing.Point(148, 77)
        Me.TextBoxTussenvoegsel.Name = "TextBoxTussenvoegsel"
        Me.TextBoxTussenvoegsel.Size = New System.Drawing.Size(100, 20)
        Me.TextBoxTussenvoegsel.TabIndex = 2
        '
        'TextBoxVoorletters
        '
        Me.TextBoxVoorletters.Location = New System.Drawing.Point(148, 103)
        Me.TextBoxVoorletters.Name = "TextBoxVoorletters"
        Me.TextBoxVoorletters.Size = New System.Drawing.Size(100, 20)
        Me.TextBoxVoorletters.TabIndex = 3
        '
        'TextBoxCompositNaam
        '
        Me.TextBoxCompositNaam.Location = New System.Drawing.Point(148, 129)
        Me.TextBoxCompositNaam.Name = "TextBoxCompositNaam"
        Me.TextBoxCompositNaam.ReadOnly = True
        Me.TextBoxCompositNaam.Size = New System.Drawing.Size(240, 20)
        Me.TextBoxCompositNaam.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.TextBoxCompositNaam, "Wordt gemaakt uit naam, voorletters en tussenvoegsel.")
        '
        'TextBoxNaamAan1
        '
        Me.TextBoxNaamAan1.Location = New System.Drawing.Point(148, 155)
        Me.TextBoxNaamAan1.Name = "TextBoxNaamAan1"
        Me.TextBoxNaamAan1.Size = New System.Drawing.Size(240, 20)
        Me.TextBoxNaamAan1.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.TextBoxNaamAan1, "Naam zoals die boven een brief komt.")
        '
        'TextBoxNaamAan2
        '
        Me.TextBoxNaamAan2.Location = New System.Drawing.Point(148, 181)
        Me.TextBoxNaamAan2.Name = "TextBoxNaamAan2"
        Me.TextBoxNaamAan2.Size = New System.Drawing.Size(240, 20)
        Me.TextBoxNaamAan2.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.TextBoxNaamAan2, "Tweede naam boven een brief, bijvoorbeeld van een mede-eigenaar.")
        '
        'TextBoxAanhef
        '
        Me.TextBoxAanhef.Location = New System.Drawing.Point(148, 207)
        Me.TextBoxAanhef.Name = "TextBoxAanhef"
        Me.TextBoxAanhef.Size = New System.Drawing.Size(240, 20)
        Me.TextBoxAanhef.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.TextBoxAanhef, "Komt in een brief na 'Geachte '.")
        '
        'TextBoxAdres
        '
        Me.TextBoxAdres.Location = New System.Drawing.Point(148, 233)
        Me.TextBoxAdres.Name = "TextBoxAdres"
        Me.TextBoxAdres.Size = New System.Drawing.Size(240, 20)
        Me.TextBoxAdres.TabIndex = 8
        '
        'TextBoxPostcode
        '
        Me.TextBoxPostcode.Location = New System.Drawing.Point(148, 259)
        Me.TextBoxPostcode.Name = "TextBoxPostcode"
        Me.TextBoxPostcode.Size = New System.Drawing.Size(100, 20)
        Me.TextBoxPostcode.TabIndex = 9
        '
        'TextBoxWoonplaats
        '
        Me.TextBoxWoonplaats.Location = New System.Drawing.Point(148, 285)
        Me.TextBoxWoonplaats.Name = "TextBoxWoonplaats"
        Me.TextBoxWoonplaats.Size = New System.Drawing.Size(190, 20)
        Me.TextBoxWoonplaats.TabIndex = 10
        '
        'ComboBoxCategorie
        '
        Me.ComboBoxCategorie.FormattingEnabled = True
        Me.ComboBoxCategorie.Items.AddRange(New Object() {"App. Eigenaar", "Notaris", "Incassobureau", "Overig"})
        Me.ComboBoxCategorie.Location = New System.Drawing.Point(148, 311)
        Me.ComboBoxCategorie.Name = "ComboBoxCategorie"
        Me.ComboBoxCategorie.Size = New System.Drawing.Size(150, 21)
        Me.ComboBoxCategorie.TabIndex = 11
        Me.ToolTip1.SetToolTip(Me.ComboBoxCategorie, "Maak een keuze uit de lijst")
        '
        'TextBoxBankGiro
        '
        Me.TextBoxBankGiro.Location = New System.Drawing.Point(148, 337)
        Me.TextBoxBankGiro.Name = "TextBoxBankGiro"
        Me.TextBoxBankGiro.Size = New System.Drawing.Size(190, 20)
        Me.TextBoxBankGiro.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.TextBoxBankGiro, "Bankrekening (IBAN) van de relatie.")
        '
        'CheckBoxDebiteur
        '
        Me.CheckBoxDebiteur.AutoSize = True
        Me.CheckBoxDebiteur.Location = New System.Drawing.Point(148, 363)
        Me.CheckBoxDebiteur.Name = "CheckBoxDebiteur"
        Me.CheckBoxDebiteur.Size = New System.Drawing.Size(68, 17)
        Me.CheckBoxDebiteur.TabIndex = 13
        Me.CheckBoxDebiteur.Text = "Debiteur"
        Me.ToolTip1.SetToolTip(Me.CheckBoxDebiteur, "Relatie betaalt servicekosten.")
        Me.CheckBoxDebiteur.UseVisualStyleBackColor = True
        '
        'CheckBoxCrediteur
        '
        Me.CheckBoxCrediteur.AutoSize = True
        Me.CheckBoxCrediteur.Location = New System.Drawing.Point(238, 363)
        Me.CheckBoxCrediteur.Name = "CheckBoxCrediteur"
        Me.CheckBoxCrediteur.Size = New System.Drawing.Size(68, 17)
        Me.CheckBoxCrediteur.TabIndex = 14
        Me.CheckBoxCrediteur.Text = "Crediteur"
        Me.ToolTip1.SetToolTip(Me.CheckBoxCrediteur, "Relatie is leverancier.")
        Me.CheckBoxCrediteur.UseVisualStyleBackColor = True
        '
        'CheckBoxAutoIncasso
        '
        Me.CheckBoxAutoIncasso.AutoSize = True
        Me.CheckBoxAutoIncasso.Location = New System.Drawing.Point(148, 386)
        Me.CheckBoxAutoIncasso.Name = "CheckBoxAutoIncasso"
        Me.CheckBoxAutoIncasso.Size = New System.Drawing.Size(126, 17)
        Me.CheckBoxAutoIncasso.TabIndex = 15
        Me.CheckBoxAutoIncasso.Text = "Automatische incasso"
        Me.ToolTip1.SetToolTip(Me.CheckBoxAutoIncasso, "Servicekosten worden via automatische incasso betaald.")
        Me.CheckBoxAutoIncasso.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(64, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(78, 13)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "Relatienummer:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(113, 54)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(29, 13)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "Naam:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(64, 80)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(78, 13)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = "Tussenvoegsel:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(75, 106)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(67, 13)
        Me.Label4.TabIndex = 19
        Me.Label4.Text = "Voorletters:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(37, 132)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(105, 13)
        Me.Label5.TabIndex = 20
        Me.Label5.Text = "Samengestelde naam:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(37, 158)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(105, 13)
        Me.Label6.TabIndex = 21
        Me.Label6.Text = "Naam aan (regel 1):"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(37, 184)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(105, 13)
        Me.Label7.TabIndex = 22
        Me.Label7.Text = "Naam aan (regel 2):"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(102, 210)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(40, 13)
        Me.Label8.TabIndex = 23
        Me.Label8.Text = "Aanhef:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(108, 236)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(34, 13)
        Me.Label9.TabIndex = 24
        Me.Label9.Text = "Adres:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(91, 262)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(51, 13)
        Me.Label10.TabIndex = 25
        Me.Label10.Text = "Postcode:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(81, 288)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(61, 13)
        Me.Label11.TabIndex = 26
        Me.Label11.Text = "Woonplaats:"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(86, 314)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(56, 13)
        Me.Label12.TabIndex = 27
        Me.Label12.Text = "Categorie:"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(70, 340)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(72, 13)
        Me.Label13.TabIndex = 28
        Me.Label13.Text = "Bankrekening:"
        '
        'ButtonWijzigen
        '
        Me.ButtonWijzigen.Location = New System.Drawing.Point(13, 426)
        Me.ButtonWijzigen.Name = "ButtonWijzigen"
        Me.ButtonWijzigen.Size = New System.Drawing.Size(75, 23)
        Me.ButtonWijzigen.TabIndex = 29
        Me.ButtonWijzigen.Text = "Wijzigen"
        Me.ToolTip1.SetToolTip(Me.ButtonWijzigen, "Wijzigingen opslaan.")
        Me.ButtonWijzigen.UseVisualStyleBackColor = True
        '
        'ButtonSluiten
        '
        Me.ButtonSluiten.Location = New System.Drawing.Point(313, 426)
        Me.ButtonSluiten.Name = "ButtonSluiten"
        Me.ButtonSluiten.Size = New System.Drawing.Size(75, 23)
        Me.ButtonSluiten.TabIndex = 30
        Me.ButtonSluiten.Text = "Sluiten"
        Me.ToolTip1.SetToolTip(Me.ButtonSluiten, "Verlaat dit scherm.")
        Me.ButtonSluiten.UseVisualStyleBackColor = True
        '
        'FormRelatieWijzigen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(400, 461)
        Me.Controls.Add(Me.ButtonSluiten)
        Me.Controls.Add(Me.ButtonWijzigen)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CheckBoxAutoIncasso)
        Me.Controls.Add(Me.CheckBoxCrediteur)
        Me.Controls.Add(Me.CheckBoxDebiteur)
        Me.Controls.Add(Me.TextBoxBankGiro)
        Me.Controls.Add(Me.ComboBoxCategorie)
        Me.Controls.Add(Me.TextBoxWoonplaats)
        Me.Controls.Add(Me.TextBoxPostcode)
        Me.Controls.Add(Me.TextBoxAdres)
        Me.Controls.Add(Me.TextBoxAanhef)
        Me.Controls.Add(Me.TextBoxNaamAan2)
        Me.Controls.Add(Me.TextBoxNaamAan1)
        Me.Controls.Add(Me.TextBoxCompositNaam)
        Me.Controls.Add(Me.TextBoxVoorletters)
        Me.Controls.Add(Me.TextBoxTussenvoegsel)
        Me.Controls.Add(Me.TextBoxNaam)
        Me.Controls.Add(Me.TextBoxRelatienummer)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FormRelatieWijzigen"
        Me.Text = "Admin. - Relatie Wijzigen"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TextBoxRelatienummer As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxNaam As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxTussenvoegsel As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxVoorletters As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxCompositNaam As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxNaamAan1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxNaamAan2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxAanhef As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxAdres As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxPostcode As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxWoonplaats As System.Windows.Forms.TextBox
    Friend WithEvents ComboBoxCategorie As System.Windows.Forms.ComboBox
    Friend WithEvents TextBoxBankGiro As System.Windows.Forms.TextBox
    Friend WithEvents CheckBoxDebiteur As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxCrediteur As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxAutoIncasso As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents ButtonWijzigen As System.Windows.Forms.Button
    Friend WithEvents ButtonSluiten As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
