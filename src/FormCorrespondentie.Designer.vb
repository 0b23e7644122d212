<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormCorrespondentie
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormCorrespondentie))
        Me.Label1 = New System.Windows.Forms.Label
        Me.ComboBoxBriefmodellen = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.ComboBox2 = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.TextBox5 = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.MaskedTextBox1 = New System.Windows.Forms.MaskedTextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.MaskedTextBox2 = New System.Windows.Forms.MaskedTextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.MaskedTextBox3 = New System.Windows.Forms.MaskedTextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.MaskedTextBox4 = New System.Windows.Forms.MaskedTextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.MaskedTextBox5 = New System.Windows.Forms.MaskedTextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.TextBox7 = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.TextBoxAfsluiting = New System.Windows.Forms.TextBox
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.ButtonMaakbrief = New System.Windows.Forms.Button
        Me.ButtonSluiten = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(66, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Briefmodel:"
        '
        'ComboBoxBriefmodellen
        '
        Me.ComboBoxBriefmodellen.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxBriefmodellen.FormattingEnabled = True
        Me.ComboBoxBriefmodellen.Items.AddRange(New Object() {"Mededeling nieuwe periodieke bijdrage - aan eigenaars.", "Mededeling eenmalige bijdrage - aan eigenaars.", "Betalingsherinnering - aan eigenaar.", "Aanmaning - aan eigenaar. (veertien dagen brief)", "Verzoek tot invordering - aan incassobureau.", "Mededeling incassobureau ingeschakeld - aan eigenaar.", "Overeenkomst betalingsregeling - aan eigenaar.", "Informatie aan notaris i.v.m. eigendomsoverdracht.", "Welkom aan nieuwe eigenaar.", "Aandeel in reservefonds - aan eigenaars.", "Uitnodiging + volmacht voor jaarvergadering - aan eigenaars.", "Begeleidend schrijven bij notulen van jaarvergadering - aan eigenaars.", "Standaard brief in vrij formaat."})
        Me.ComboBoxBriefmodellen.Location = New System.Drawing.Point(200, 15)
        Me.ComboBoxBriefmodellen.Name = "ComboBoxBriefmodellen"
        Me.ComboBoxBriefmodellen.Size = New System.Drawing.Size(420, 21)
        Me.ComboBoxBriefmodellen.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.ComboBoxBriefmodellen, "Kies het model van de brief.")
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 45)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(198, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Eigenaar / relatie / betaaldatum:"
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(200, 42)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(300, 21)
        Me.ComboBox1.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.ComboBox1, "Kies de eigenaar, relatie, verkoper, koper of vergaderlocatie; bij de eenmalige bijdrage de betaaldatum.")
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 72)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(84, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Incassobureau:"
        '
        'ComboBox2
        '
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Location = New System.Drawing.Point(200, 69)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(300, 21)
        Me.ComboBox2.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.ComboBox2, "Kies het incassobureau.")
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 99)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(198, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Achterstand / saldo / kosten (€):"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(200, 96)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(100, 20)
        Me.TextBox1.TabIndex = 7
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 126)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(192, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Periode / achterstand / aanvang:"
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(200, 123)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(300, 20)
        Me.TextBox2.TabIndex = 9
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 153)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(144, 13)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Aflossing per maand (€):"
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(200, 150)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(100, 20)
        Me.TextBox3.TabIndex = 11
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 180)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(120, 13)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "Periode (aanmaning):"
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(200, 177)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(300, 20)
        Me.TextBox5.TabIndex = 13
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(12, 207)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(174, 13)
        Me.Label8.TabIndex = 14
        Me.Label8.Text = "Datum vergadering / regeling:"
        '
        'MaskedTextBox1
        '
        Me.MaskedTextBox1.Location = New System.Drawing.Point(200, 204)
        Me.MaskedTextBox1.Mask = "00/00/0000"
        Me.MaskedTextBox1.Name = "MaskedTextBox1"
        Me.MaskedTextBox1.Size = New System.Drawing.Size(100, 20)
        Me.MaskedTextBox1.TabIndex = 15
        Me.ToolTip1.SetToolTip(Me.MaskedTextBox1, "Datum van de vergadering of van de betalingsregeling.")
        Me.MaskedTextBox1.ValidatingType = GetType(Date)
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(12, 234)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(138, 13)
        Me.Label9.TabIndex = 16
        Me.Label9.Text = "Datum laatste betaling:"
        '
        'MaskedTextBox2
        '
        Me.MaskedTextBox2.Location = New System.Drawing.Point(200, 231)
        Me.MaskedTextBox2.Mask = "00/00/0000"
        Me.MaskedTextBox2.Name = "MaskedTextBox2"
        Me.MaskedTextBox2.Size = New System.Drawing.Size(100, 20)
        Me.MaskedTextBox2.TabIndex = 17
        Me.MaskedTextBox2.ValidatingType = GetType(Date)
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(12, 261)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(120, 13)
        Me.Label10.TabIndex = 18
        Me.Label10.Text = "Vragen indienen tot:"
        '
        'MaskedTextBox3
        '
        Me.MaskedTextBox3.Location = New System.Drawing.Point(200, 258)
        Me.MaskedTextBox3.Mask = "00/00/0000"
        Me.MaskedTextBox3.Name = "MaskedTextBox3"
        Me.MaskedTextBox3.Size = New System.Drawing.Size(100, 20)
        Me.MaskedTextBox3.TabIndex = 19
        Me.MaskedTextBox3.ValidatingType = GetType(Date)
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(12, 288)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(132, 13)
        Me.Label11.TabIndex = 20
        Me.Label11.Text = "Ingangsdatum regeling:"
        '
        'MaskedTextBox4
        '
        Me.MaskedTextBox4.Location = New System.Drawing.Point(200, 285)
        Me.MaskedTextBox4.Mask = "00/00/0000"
        Me.MaskedTextBox4.Name = "MaskedTextBox4"
        Me.MaskedTextBox4.Size = New System.Drawing.Size(100, 20)
        Me.MaskedTextBox4.TabIndex = 21
        Me.MaskedTextBox4.ValidatingType = GetType(Date)
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(12, 315)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(114, 13)
        Me.Label12.TabIndex = 22
        Me.Label12.Text = "Einddatum regeling:"
        '
        'MaskedTextBox5
        '
        Me.MaskedTextBox5.Location = New System.Drawing.Point(200, 312)
        Me.MaskedTextBox5.Mask = "00/00/0000"
        Me.MaskedTextBox5.Name = "MaskedTextBox5"
        Me.MaskedTextBox5.Size = New System.Drawing.Size(100, 20)
        Me.MaskedTextBox5.TabIndex = 23
        Me.MaskedTextBox5.ValidatingType = GetType(Date)
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(12, 342)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(54, 13)
        Me.Label13.TabIndex = 24
        Me.Label13.Text = "Bijlagen:"
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(200, 339)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(300, 20)
        Me.TextBox7.TabIndex = 25
        Me.ToolTip1.SetToolTip(Me.TextBox7, "Kop boven de bijlagen bij de uitnodiging.")
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(12, 369)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(66, 13)
        Me.Label14.TabIndex = 26
        Me.Label14.Text = "Afsluiting:"
        '
        'TextBoxAfsluiting
        '
        Me.TextBoxAfsluiting.Location = New System.Drawing.Point(200, 366)
        Me.TextBoxAfsluiting.Multiline = True
        Me.TextBoxAfsluiting.Name = "TextBoxAfsluiting"
        Me.TextBoxAfsluiting.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxAfsluiting.Size = New System.Drawing.Size(420, 60)
        Me.TextBoxAfsluiting.TabIndex = 27
        Me.TextBoxAfsluiting.Text = "Met vriendelijke groet," & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Het bestuur"
        Me.ToolTip1.SetToolTip(Me.TextBoxAfsluiting, "Afsluiting onder iedere brief.")
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(200, 435)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(96, 17)
        Me.CheckBox1.TabIndex = 28
        Me.CheckBox1.Text = "Logo invoegen"
        Me.ToolTip1.SetToolTip(Me.CheckBox1, "Zet het logo (AppData\Data\Logo.jpg) boven iedere brief.")
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'ButtonMaakbrief
        '
        Me.ButtonMaakbrief.Location = New System.Drawing.Point(200, 465)
        Me.ButtonMaakbrief.Name = "ButtonMaakbrief"
        Me.ButtonMaakbrief.Size = New System.Drawing.Size(75, 23)
        Me.ButtonMaakbrief.TabIndex = 29
        Me.ButtonMaakbrief.Text = "Maak brief"
        Me.ToolTip1.SetToolTip(Me.ButtonMaakbrief, "Maak de gekozen brief in Word.")
        Me.ButtonMaakbrief.UseVisualStyleBackColor = True
        AddHandler Me.ButtonMaakbrief.Click, AddressOf Me.ButtonMaakbrief_Click
        '
        'ButtonSluiten
        '
        Me.ButtonSluiten.Location = New System.Drawing.Point(545, 465)
        Me.ButtonSluiten.Name = "ButtonSluiten"
        Me.ButtonSluiten.Size = New System.Drawing.Size(75, 23)
        Me.ButtonSluiten.TabIndex = 30
        Me.ButtonSluiten.Text = "Sluiten"
        Me.ToolTip1.SetToolTip(Me.ButtonSluiten, "Verlaat dit scherm.")
        Me.ButtonSluiten.UseVisualStyleBackColor = True
        AddHandler Me.ButtonSluiten.Click, AddressOf Me.ButtonSluiten_Click
        '
        'FormCorrespondentie
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(634, 500)
        Me.Controls.Add(Me.ButtonSluiten)
        Me.Controls.Add(Me.ButtonMaakbrief)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.TextBoxAfsluiting)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.TextBox7)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.MaskedTextBox5)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.MaskedTextBox4)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.MaskedTextBox3)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.MaskedTextBox2)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.MaskedTextBox1)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.TextBox5)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.ComboBox2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ComboBoxBriefmodellen)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FormCorrespondentie"
        Me.Text = "Correspondentie - Briefmodellen"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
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
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents ButtonMaakbrief As System.Windows.Forms.Button
    Friend WithEvents ButtonSluiten As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
