<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormBankrekeningen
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormBankrekeningen))
        Me.DataGridViewBank = New System.Windows.Forms.DataGridView()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TextBoxNaam = New System.Windows.Forms.TextBox()
        Me.TextBoxTNV = New System.Windows.Forms.TextBox()
        Me.TextBoxPlaats = New System.Windows.Forms.TextBox()
        Me.TextBoxRekNummer = New System.Windows.Forms.TextBox()
        Me.TextBoxSaldo = New System.Windows.Forms.TextBox()
        Me.ButtonNieuw = New System.Windows.Forms.Button()
        Me.ButtonWijzigen = New System.Windows.Forms.Button()
        Me.ButtonOpslaan = New System.Windows.Forms.Button()
        Me.ButtonSluiten = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.LabelNieuw = New System.Windows.Forms.Label()
        Me.LabelWijzigen = New System.Windows.Forms.Label()
        Me.ComboBoxRekSoort = New System.Windows.Forms.ComboBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ButtonVerwijderen = New System.Windows.Forms.Button()
        Me.TextBoxBIC = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        CType(Me.DataGridViewBank, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataGridViewBank
        '
        Me.DataGridViewBank.AllowUserToAddRows = False
        Me.DataGridViewBank.AllowUserToDeleteRows = False
        Me.DataGridViewBank.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewBank.Location = New System.Drawing.Point(13, 32)
        Me.DataGridViewBank.Name = "DataGridViewBank"
        Me.DataGridViewBank.ReadOnly = True
        Me.DataGridViewBank.Size = New System.Drawing.Size(145, 150)
        Me.DataGridViewBank.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.DataGridViewBank, "Overzicht beschikbare bankrekeningen.")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(264, 36)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(61, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Banknaam:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(287, 62)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(38, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "T.n.v.:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(286, 88)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(39, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Plaats:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(290, 114)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(35, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "IBAN:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(241, 166)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(84, 13)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "Soort Rekening:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(288, 198)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(37, 13)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "Saldo:"
        '
        'TextBoxNaam
        '
        Me.TextBoxNaam.Location = New System.Drawing.Point(331, 33)
        Me.TextBoxNaam.Name = "TextBoxNaam"
        Me.TextBoxNaam.Size = New System.Drawing.Size(159, 20)
        Me.TextBoxNaam.TabIndex = 7
        '
        'TextBoxTNV
        '
        Me.TextBoxTNV.Location = New System.Drawing.Point(331, 59)
        Me.TextBoxTNV.Name = "TextBoxTNV"
        Me.TextBoxTNV.Size = New System.Drawing.Size(159, 20)
        Me.TextBoxTNV.TabIndex = 8
        '
        'TextBoxPlaats
        '
        Me.TextBoxPlaats.Location = New System.Drawing.Point(331, 85)
        Me.TextBoxPlaats.Name = "TextBoxPlaats"
        Me.TextBoxPlaats.Size = New System.Drawing.Size(159, 20)
        Me.TextBoxPlaats.TabIndex = 9
        '
        'TextBoxRekNummer
        '
        Me.TextBoxRekNummer.Location = New System.Drawing.Point(331, 111)
        Me.TextBoxRekNummer.Name = "TextBoxRekNummer"
        Me.TextBoxRekNummer.Size = New System.Drawing.Size(159, 20)
        Me.TextBoxRekNummer.TabIndex = 10
        '
        'TextBoxSaldo
        '
        Me.TextBoxSaldo.Location = New System.Drawing.Point(331, 195)
        Me.TextBoxSaldo.Name = "TextBoxSaldo"
        Me.TextBoxSaldo.ReadOnly = True
        Me.TextBoxSaldo.Size = New System.Drawing.Size(159, 20)
        Me.TextBoxSaldo.TabIndex = 12
        '
        'ButtonNieuw
        '
        Me.ButtonNieuw.Location = New System.Drawing.Point(12, 231)
        Me.ButtonNieuw.Name = "ButtonNieuw"
        Me.ButtonNieuw.Size = New System.Drawing.Size(75, 23)
        Me.ButtonNieuw.TabIndex = 13
        Me.ButtonNieuw.Text = "Nieuw"
        Me.ToolTip1.SetToolTip(Me.ButtonNieuw, "Maak invoervelden leeg voor invoer nieuwe bankrekening.")
        Me.ButtonNieuw.UseVisualStyleBackColor = True
        '
        'ButtonWijzigen
        '
        Me.ButtonWijzigen.Location = New System.Drawing.Point(93, 231)
        Me.ButtonWijzigen.Name = "ButtonWijzigen"
        Me.ButtonWijzigen.Size = New System.Drawing.Size(75, 23)
        Me.ButtonWijzigen.TabIndex = 14
        Me.ButtonWijzigen.Text = "Wijzigen"
        Me.ToolTip1.SetToolTip(Me.ButtonWijzigen, "Wijzigingen opslaan.")
        Me.ButtonWijzigen.UseVisualStyleBackColor = True
        '
        'ButtonOpslaan
        '
        Me.ButtonOpslaan.Location = New System.Drawing.Point(174, 231)
        Me.ButtonOpslaan.Name = "ButtonOpslaan"
        Me.ButtonOpslaan.Size = New System.Drawing.Size(75, 23)
        Me.ButtonOpslaan.TabIndex = 15
        Me.ButtonOpslaan.Text = "Opslaan"
        Me.ToolTip1.SetToolTip(Me.ButtonOpslaan, "Opslaan nieuwe bankrekening.")
        Me.ButtonOpslaan.UseVisualStyleBackColor = True
        '
        'ButtonSluiten
        '
        Me.ButtonSluiten.Location = New System.Drawing.Point(415, 231)
        Me.ButtonSluiten.Name = "ButtonSluiten"
        Me.ButtonSluiten.Size = New System.Drawing.Size(75, 23)
        Me.ButtonSluiten.TabIndex = 16
        Me.ButtonSluiten.Text = "Sluiten"
        Me.ToolTip1.SetToolTip(Me.ButtonSluiten, "Verlaat dit scherm.")
        Me.ButtonSluiten.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(13, 13)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(193, 13)
        Me.Label7.TabIndex = 17
        Me.Label7.Text = "Maak een selectie in onderstaande lijst."
        '
        'LabelNieuw
        '
        Me.LabelNieuw.AutoSize = True
        Me.LabelNieuw.Location = New System.Drawing.Point(252, 9)
        Me.LabelNieuw.Name = "LabelNieuw"
        Me.LabelNieuw.Size = New System.Drawing.Size(238, 13)
        Me.LabelNieuw.TabIndex = 18
        Me.LabelNieuw.Text = "Voer de nieuwe gegevens in en druk op Opslaan"
        '
        'LabelWijzigen
        '
        Me.LabelWijzigen.AutoSize = True
        Me.LabelWijzigen.Location = New System.Drawing.Point(241, 9)
        Me.LabelWijzigen.Name = "LabelWijzigen"
        Me.LabelWijzigen.Size = New System.Drawing.Size(264, 13)
        Me.LabelWijzigen.TabIndex = 19
        Me.LabelWijzigen.Text = "Pas onderstaande gegevens aan en druk op Wijzigen."
        '
        'ComboBoxRekSoort
        '
        Me.ComboBoxRekSoort.FormattingEnabled = True
        Me.ComboBoxRekSoort.Items.AddRange(New Object() {"Betaalrekening", "Bankrekening", "Spaarrekening"})
        Me.ComboBoxRekSoort.Location = New System.Drawing.Point(331, 163)
        Me.ComboBoxRekSoort.Name = "ComboBoxRekSoort"
        Me.ComboBoxRekSoort.Size = New System.Drawing.Size(159, 21)
        Me.ComboBoxRekSoort.TabIndex = 11
        '
        'ButtonVerwijderen
        '
        Me.ButtonVerwijderen.Location = New System.Drawing.Point(255, 231)
        Me.ButtonVerwijderen.Name = "ButtonVerwijderen"
        Me.ButtonVerwijderen.Size = New System.Drawing.Size(75, 23)
        Me.ButtonVerwijderen.TabIndex = 20
        Me.ButtonVerwijderen.Text = "Verwijderen"
        Me.ButtonVerwijderen.UseVisualStyleBackColor = True
        '
        'TextBoxBIC
        '
        Me.TextBoxBIC.Location = New System.Drawing.Point(331, 138)
        Me.TextBoxBIC.Name = "TextBoxBIC"
        Me.TextBoxBIC.Size = New System.Drawing.Size(159, 20)
        Me.TextBoxBIC.TabIndex = 21
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(298, 141)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(27, 13)
        Me.Label8.TabIndex = 22
        Me.Label8.Text = "BIC:"
        '
        'FormBankrekeningen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(507, 266)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.TextBoxBIC)
        Me.Controls.Add(Me.ButtonVerwijderen)
        Me.Controls.Add(Me.ComboBoxRekSoort)
        Me.Controls.Add(Me.LabelWijzigen)
        Me.Controls.Add(Me.LabelNieuw)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.ButtonSluiten)
        Me.Controls.Add(Me.ButtonOpslaan)
        Me.Controls.Add(Me.ButtonWijzigen)
        Me.Controls.Add(Me.ButtonNieuw)
        Me.Controls.Add(Me.TextBoxSaldo)
        Me.Controls.Add(Me.TextBoxRekNummer)
        Me.Controls.Add(Me.TextBoxPlaats)
        Me.Controls.Add(Me.TextBoxTNV)
        Me.Controls.Add(Me.TextBoxNaam)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.DataGridViewBank)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FormBankrekeningen"
        Me.Text = "Administratief  - VvE-Gegevens - Bankrekeningen"
        CType(Me.DataGridViewBank, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DataGridViewBank As System.Windows.Forms.DataGridView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TextBoxNaam As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxTNV As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxPlaats As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxRekNummer As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxSaldo As System.Windows.Forms.TextBox
    Friend WithEvents ButtonNieuw As System.Windows.Forms.Button
    Friend WithEvents ButtonWijzigen As System.Windows.Forms.Button
    Friend WithEvents ButtonOpslaan As System.Windows.Forms.Button
    Friend WithEvents ButtonSluiten As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents LabelNieuw As System.Windows.Forms.Label
    Friend WithEvents LabelWijzigen As System.Windows.Forms.Label
    Friend WithEvents ComboBoxRekSoort As System.Windows.Forms.ComboBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ButtonVerwijderen As System.Windows.Forms.Button
    Friend WithEvents TextBoxBIC As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
End Class
