<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormContracten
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
        Dim LeverancierLabel1 As System.Windows.Forms.Label
        Dim BijzonderhedenLabel As System.Windows.Forms.Label
        Dim Contract_nummerLabel As System.Windows.Forms.Label
        Dim StartLabel As System.Windows.Forms.Label
        Dim EindLabel As System.Windows.Forms.Label
        Dim VerlengingLabel As System.Windows.Forms.Label
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormContracten))
        Me.CategorieTextBox = New System.Windows.Forms.TextBox
        Me.Soort_contractTextBox = New System.Windows.Forms.TextBox
        Me.LeverancierTextBox = New System.Windows.Forms.TextBox
        Me.VolgnummerTextBox = New System.Windows.Forms.TextBox
        Me.TextBoxVolgnummer = New System.Windows.Forms.TextBox
        Me.ComboBoxLeverancier = New System.Windows.Forms.ComboBox
        Me.TextBoxBijzonderheden = New System.Windows.Forms.TextBox
        Me.TextBoxContractnummer = New System.Windows.Forms.TextBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.MaskedTextBoxVerlenging = New System.Windows.Forms.MaskedTextBox
        Me.MaskedTextBoxEind = New System.Windows.Forms.MaskedTextBox
        Me.MaskedTextBoxStart = New System.Windows.Forms.MaskedTextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.ButtonInzien = New System.Windows.Forms.Button
        Me.ButtonSluiten = New System.Windows.Forms.Button
        Me.ButtonNieuw = New System.Windows.Forms.Button
        Me.ButtonWijzigen = New System.Windows.Forms.Button
        Me.ButtonOpslaan = New System.Windows.Forms.Button
        Me.DataGridViewContracten = New System.Windows.Forms.DataGridView
        Me.ButtonVerwijder = New System.Windows.Forms.Button
        Me.TextBoxMap = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        VolgnummerLabel1 = New System.Windows.Forms.Label
        LeverancierLabel1 = New System.Windows.Forms.Label
        BijzonderhedenLabel = New System.Windows.Forms.Label
        Contract_nummerLabel = New System.Windows.Forms.Label
        StartLabel = New System.Windows.Forms.Label
        EindLabel = New System.Windows.Forms.Label
        VerlengingLabel = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        CType(Me.DataGridViewContracten, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'VolgnummerLabel1
        '
        VolgnummerLabel1.AutoSize = True
        VolgnummerLabel1.Location = New System.Drawing.Point(31, 231)
        VolgnummerLabel1.Name = "VolgnummerLabel1"
        VolgnummerLabel1.Size = New System.Drawing.Size(68, 13)
        VolgnummerLabel1.TabIndex = 6
        VolgnummerLabel1.Text = "Volgnummer:"
        '
        'LeverancierLabel1
        '
        LeverancierLabel1.AutoSize = True
        LeverancierLabel1.Location = New System.Drawing.Point(33, 257)
        LeverancierLabel1.Name = "LeverancierLabel1"
        LeverancierLabel1.Size = New System.Drawing.Size(66, 13)
        LeverancierLabel1.TabIndex = 8
        LeverancierLabel1.Text = "Leverancier:"
        '
        'BijzonderhedenLabel
        '
        BijzonderhedenLabel.AutoSize = True
        BijzonderhedenLabel.Location = New System.Drawing.Point(16, 284)
        BijzonderhedenLabel.Name = "BijzonderhedenLabel"
        BijzonderhedenLabel.Size = New System.Drawing.Size(83, 13)
        BijzonderhedenLabel.TabIndex = 14
        BijzonderhedenLabel.Text = "Bijzonderheden:"
        '
        'Contract_nummerLabel
        '
        Contract_nummerLabel.AutoSize = True
        Contract_nummerLabel.Location = New System.Drawing.Point(9, 333)
        Contract_nummerLabel.Name = "Contract_nummerLabel"
        Contract_nummerLabel.Size = New System.Drawing.Size(90, 13)
        Contract_nummerLabel.TabIndex = 16
        Contract_nummerLabel.Text = "Contract nummer:"
        '
        'StartLabel
        '
        StartLabel.AutoSize = True
        StartLabel.Location = New System.Drawing.Point(39, 22)
        StartLabel.Name = "StartLabel"
        StartLabel.Size = New System.Drawing.Size(32, 13)
        StartLabel.TabIndex = 0
        StartLabel.Text = "Start:"
        '
        'EindLabel
        '
        EindLabel.AutoSize = True
        EindLabel.Location = New System.Drawing.Point(40, 48)
        EindLabel.Name = "EindLabel"
        EindLabel.Size = New System.Drawing.Size(31, 13)
        EindLabel.TabIndex = 2
        EindLabel.Text = "Eind:"
        '
        'VerlengingLabel
        '
        VerlengingLabel.AutoSize = True
        VerlengingLabel.Location = New System.Drawing.Point(11, 74)
        VerlengingLabel.Name = "VerlengingLabel"
        VerlengingLabel.Size = New System.Drawing.Size(60, 13)
        VerlengingLabel.TabIndex = 4
        VerlengingLabel.Text = "Verlenging:"
        '
        'CategorieTextBox
        '
        Me.CategorieTextBox.Location = New System.Drawing.Point(321, 3)
        Me.CategorieTextBox.Name = "CategorieTextBox"
        Me.CategorieTextBox.Size = New System.Drawing.Size(144, 20)
        Me.CategorieTextBox.TabIndex = 5
        '
        'Soort_contractTextBox
        '
        Me.Soort_contractTextBox.Location = New System.Drawing.Point(215, 3)
        Me.Soort_contractTextBox.Name = "Soort_contractTextBox"
        Me.Soort_contractTextBox.Size = New System.Drawing.Size(100, 20)
        Me.Soort_contractTextBox.TabIndex = 4
        '
        'LeverancierTextBox
        '
        Me.LeverancierTextBox.Location = New System.Drawing.Point(74, 3)
        Me.LeverancierTextBox.Name = "LeverancierTextBox"
        Me.LeverancierTextBox.Size = New System.Drawing.Size(135, 20)
        Me.LeverancierTextBox.TabIndex = 3
        '
        'VolgnummerTextBox
        '
        Me.VolgnummerTextBox.Enabled = False
        Me.VolgnummerTextBox.Location = New System.Drawing.Point(3, 3)
        Me.VolgnummerTextBox.Name = "VolgnummerTextBox"
        Me.VolgnummerTextBox.Size = New System.Drawing.Size(65, 20)
        Me.VolgnummerTextBox.TabIndex = 1
        '
        'TextBoxVolgnummer
        '
        Me.TextBoxVolgnummer.Location = New System.Drawing.Point(105, 228)
        Me.TextBoxVolgnummer.Name = "TextBoxVolgnummer"
        Me.TextBoxVolgnummer.ReadOnly = True
        Me.TextBoxVolgnummer.Size = New System.Drawing.Size(41, 20)
        Me.TextBoxVolgnummer.TabIndex = 7
        '
        'ComboBoxLeverancier
        '
        Me.ComboBoxLeverancier.FormattingEnabled = True
        Me.ComboBoxLeverancier.Location = New System.Drawing.Point(105, 254)
        Me.ComboBoxLeverancier.Name = "ComboBoxLeverancier"
        Me.ComboBoxLeverancier.Size = New System.Drawing.Size(299, 21)
        Me.ComboBoxLeverancier.TabIndex = 1
        '
        'TextBoxBijzonderheden
        '
        Me.TextBoxBijzonderheden.Location = New System.Drawing.Point(105, 281)
        Me.TextBoxBijzonderheden.Multiline = True
        Me.TextBoxBijzonderheden.Name = "TextBoxBijzonderheden"
        Me.TextBoxBijzonderheden.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxBijzonderheden.Size = New System.Drawing.Size(299, 43)
        Me.TextBoxBijzonderheden.TabIndex = 2
        '
        'TextBoxContractnummer
        '
        Me.TextBoxContractnummer.Location = New System.Drawing.Point(105, 330)
        Me.TextBoxContractnummer.Name = "TextBoxContractnummer"
        Me.TextBoxContractnummer.Size = New System.Drawing.Size(100, 20)
        Me.TextBoxContractnummer.TabIndex = 3
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.MaskedTextBoxVerlenging)
        Me.GroupBox1.Controls.Add(Me.MaskedTextBoxEind)
        Me.GroupBox1.Controls.Add(Me.MaskedTextBoxStart)
        Me.GroupBox1.Controls.Add(VerlengingLabel)
        Me.GroupBox1.Controls.Add(EindLabel)
        Me.GroupBox1.Controls.Add(StartLabel)
        Me.GroupBox1.Location = New System.Drawing.Point(296, 333)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(264, 97)
        Me.GroupBox1.TabIndex = 18
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Contract looptijd"
        '
        'MaskedTextBoxVerlenging
        '
        Me.MaskedTextBoxVerlenging.Location = New System.Drawing.Point(77, 71)
        Me.MaskedTextBoxVerlenging.Mask = "00/00/0000"
        Me.MaskedTextBoxVerlenging.Name = "MaskedTextBoxVerlenging"
        Me.MaskedTextBoxVerlenging.Size = New System.Drawing.Size(100, 20)
        Me.MaskedTextBoxVerlenging.TabIndex = 7
        Me.MaskedTextBoxVerlenging.ValidatingType = GetType(Date)
        '
        'MaskedTextBoxEind
        '
        Me.MaskedTextBoxEind.Location = New System.Drawing.Point(77, 45)
        Me.MaskedTextBoxEind.Mask = "00/00/0000"
        Me.MaskedTextBoxEind.Name = "MaskedTextBoxEind"
        Me.MaskedTextBoxEind.Size = New System.Drawing.Size(100, 20)
        Me.MaskedTextBoxEind.TabIndex = 6
        Me.MaskedTextBoxEind.ValidatingType = GetType(Date)
        '
        'MaskedTextBoxStart
        '
        Me.MaskedTextBoxStart.Location = New System.Drawing.Point(77, 19)
        Me.MaskedTextBoxStart.Mask = "00/00/0000"
        Me.MaskedTextBoxStart.Name = "MaskedTextBoxStart"
        Me.MaskedTextBoxStart.Size = New System.Drawing.Size(100, 20)
        Me.MaskedTextBoxStart.TabIndex = 5
        Me.MaskedTextBoxStart.ValidatingType = GetType(Date)
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 297)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(83, 13)
        Me.Label1.TabIndex = 19
        Me.Label1.Text = "(max. 200 char.)"
        '
        'ButtonInzien
        '
        Me.ButtonInzien.Location = New System.Drawing.Point(336, 436)
        Me.ButtonInzien.Name = "ButtonInzien"
        Me.ButtonInzien.Size = New System.Drawing.Size(99, 23)
        Me.ButtonInzien.TabIndex = 20
        Me.ButtonInzien.Text = "Contract inzien"
        Me.ToolTip1.SetToolTip(Me.ButtonInzien, "Toon het document in pdf formaat.")
        Me.ButtonInzien.UseVisualStyleBackColor = True
        '
        'ButtonSluiten
        '
        Me.ButtonSluiten.Location = New System.Drawing.Point(485, 436)
        Me.ButtonSluiten.Name = "ButtonSluiten"
        Me.ButtonSluiten.Size = New System.Drawing.Size(75, 23)
        Me.ButtonSluiten.TabIndex = 21
        Me.ButtonSluiten.Text = "Sluiten"
        Me.ToolTip1.SetToolTip(Me.ButtonSluiten, "Verlaat dit scherm.")
        Me.ButtonSluiten.UseVisualStyleBackColor = True
        '
        'ButtonNieuw
        '
        Me.ButtonNieuw.Location = New System.Drawing.Point(12, 436)
        Me.ButtonNieuw.Name = "ButtonNieuw"
        Me.ButtonNieuw.Size = New System.Drawing.Size(75, 23)
        Me.ButtonNieuw.TabIndex = 22
        Me.ButtonNieuw.Text = "Nieuw"
        Me.ToolTip1.SetToolTip(Me.ButtonNieuw, "Maak invoervelden leeg om nieuwe gegevens in te voeren.")
        Me.ButtonNieuw.UseVisualStyleBackColor = True
        '
        'ButtonWijzigen
        '
        Me.ButtonWijzigen.Location = New System.Drawing.Point(93, 436)
        Me.ButtonWijzigen.Name = "ButtonWijzigen"
        Me.ButtonWijzigen.Size = New System.Drawing.Size(75, 23)
        Me.ButtonWijzigen.TabIndex = 23
        Me.ButtonWijzigen.Text = "Wijzigen"
        Me.ToolTip1.SetToolTip(Me.ButtonWijzigen, "Wijzigingen opslaan.")
        Me.ButtonWijzigen.UseVisualStyleBackColor = True
        '
        'ButtonOpslaan
        '
        Me.ButtonOpslaan.Location = New System.Drawing.Point(174, 436)
        Me.ButtonOpslaan.Name = "ButtonOpslaan"
        Me.ButtonOpslaan.Size = New System.Drawing.Size(75, 23)
        Me.ButtonOpslaan.TabIndex = 24
        Me.ButtonOpslaan.Text = "Opslaan"
        Me.ToolTip1.SetToolTip(Me.ButtonOpslaan, "Nieuwe gegevens opslaan.")
        Me.ButtonOpslaan.UseVisualStyleBackColor = True
        '
        'DataGridViewContracten
        '
        Me.DataGridViewContracten.AllowUserToAddRows = False
        Me.DataGridViewContracten.AllowUserToDeleteRows = False
        Me.DataGridViewContracten.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewContracten.Location = New System.Drawing.Point(22, 43)
        Me.DataGridViewContracten.Name = "DataGridViewContracten"
        Me.DataGridViewContracten.ReadOnly = True
        Me.DataGridViewContracten.Size = New System.Drawing.Size(398, 150)
        Me.DataGridViewContracten.TabIndex = 25
        Me.ToolTip1.SetToolTip(Me.DataGridViewContracten, "Overzicht ingevoerde gegevens.")
        '
        'ButtonVerwijder
        '
        Me.ButtonVerwijder.Location = New System.Drawing.Point(255, 436)
        Me.ButtonVerwijder.Name = "ButtonVerwijder"
        Me.ButtonVerwijder.Size = New System.Drawing.Size(75, 23)
        Me.ButtonVerwijder.TabIndex = 26
        Me.ButtonVerwijder.Text = "Verwijderen"
        Me.ToolTip1.SetToolTip(Me.ButtonVerwijder, "Geselecteerde gegevens verwijderen.")
        Me.ButtonVerwijder.UseVisualStyleBackColor = True
        '
        'TextBoxMap
        '
        Me.TextBoxMap.Location = New System.Drawing.Point(105, 357)
        Me.TextBoxMap.Name = "TextBoxMap"
        Me.TextBoxMap.Size = New System.Drawing.Size(173, 20)
        Me.TextBoxMap.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.TextBoxMap, "Geef het pad op waar de contracten en polissen zijn opgeslagen.")
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(1, 360)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(101, 13)
        Me.Label2.TabIndex = 28
        Me.Label2.Text = "Lokatie contr.  map:"
        '
        'FormContracten
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(572, 470)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TextBoxMap)
        Me.Controls.Add(Me.ButtonVerwijder)
        Me.Controls.Add(Me.DataGridViewContracten)
        Me.Controls.Add(Me.ButtonOpslaan)
        Me.Controls.Add(Me.ButtonWijzigen)
        Me.Controls.Add(Me.ButtonNieuw)
        Me.Controls.Add(Me.ButtonSluiten)
        Me.Controls.Add(Me.ButtonInzien)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Contract_nummerLabel)
        Me.Controls.Add(Me.TextBoxContractnummer)
        Me.Controls.Add(BijzonderhedenLabel)
        Me.Controls.Add(Me.TextBoxBijzonderheden)
        Me.Controls.Add(LeverancierLabel1)
        Me.Controls.Add(Me.ComboBoxLeverancier)
        Me.Controls.Add(VolgnummerLabel1)
        Me.Controls.Add(Me.TextBoxVolgnummer)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FormContracten"
        Me.Text = "Administratief  - Contracten en verzekeringen"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.DataGridViewContracten, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CategorieTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Soort_contractTextBox As System.Windows.Forms.TextBox
    Friend WithEvents LeverancierTextBox As System.Windows.Forms.TextBox
    Friend WithEvents VolgnummerTextBox As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxVolgnummer As System.Windows.Forms.TextBox
    Friend WithEvents ComboBoxLeverancier As System.Windows.Forms.ComboBox
    Friend WithEvents TextBoxBijzonderheden As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxContractnummer As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ButtonInzien As System.Windows.Forms.Button
    Friend WithEvents ButtonSluiten As System.Windows.Forms.Button
    Friend WithEvents ButtonNieuw As System.Windows.Forms.Button
    Friend WithEvents ButtonWijzigen As System.Windows.Forms.Button
    Friend WithEvents ButtonOpslaan As System.Windows.Forms.Button
    Friend WithEvents DataGridViewContracten As System.Windows.Forms.DataGridView
    Friend WithEvents ButtonVerwijder As System.Windows.Forms.Button
    Friend WithEvents TextBoxMap As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents MaskedTextBoxVerlenging As System.Windows.Forms.MaskedTextBox
    Friend WithEvents MaskedTextBoxEind As System.Windows.Forms.MaskedTextBox
    Friend WithEvents MaskedTextBoxStart As System.Windows.Forms.MaskedTextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
