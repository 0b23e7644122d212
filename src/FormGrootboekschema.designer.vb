<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormGrootboekschema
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormGrootboekschema))
        Me.ListBoxGBRlijst = New System.Windows.Forms.ListBox
        Me.ListBoxGBRschema = New System.Windows.Forms.ListBox
        Me.ButtonNaarSchema = New System.Windows.Forms.Button
        Me.ButtonUitSchema = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.ButtonSluiten = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ButtonGBRwijzigen = New System.Windows.Forms.Button
        Me.ComboBoxGBRgroep = New System.Windows.Forms.ComboBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.TextBoxGBRnaam = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.ButtonAanpassen = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'ListBoxGBRlijst
        '
        Me.ListBoxGBRlijst.FormattingEnabled = True
        Me.ListBoxGBRlijst.Location = New System.Drawing.Point(12, 43)
        Me.ListBoxGBRlijst.Name = "ListBoxGBRlijst"
        Me.ListBoxGBRlijst.Size = New System.Drawing.Size(270, 95)
        Me.ListBoxGBRlijst.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.ListBoxGBRlijst, "Overzicht grootboekrekeningen.")
        '
        'ListBoxGBRschema
        '
        Me.ListBoxGBRschema.FormattingEnabled = True
        Me.ListBoxGBRschema.Location = New System.Drawing.Point(329, 43)
        Me.ListBoxGBRschema.Name = "ListBoxGBRschema"
        Me.ListBoxGBRschema.Size = New System.Drawing.Size(270, 95)
        Me.ListBoxGBRschema.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.ListBoxGBRschema, "Overzicht grootboek schema.")
        '
        'ButtonNaarSchema
        '
        Me.ButtonNaarSchema.Enabled = False
        Me.ButtonNaarSchema.Location = New System.Drawing.Point(289, 58)
        Me.ButtonNaarSchema.Name = "ButtonNaarSchema"
        Me.ButtonNaarSchema.Size = New System.Drawing.Size(34, 23)
        Me.ButtonNaarSchema.TabIndex = 2
        Me.ButtonNaarSchema.Text = ">>"
        Me.ToolTip1.SetToolTip(Me.ButtonNaarSchema, "Selectie toevoegen aan schema.")
        Me.ButtonNaarSchema.UseVisualStyleBackColor = True
        '
        'ButtonUitSchema
        '
        Me.ButtonUitSchema.Enabled = False
        Me.ButtonUitSchema.Location = New System.Drawing.Point(289, 101)
        Me.ButtonUitSchema.Name = "ButtonUitSchema"
        Me.ButtonUitSchema.Size = New System.Drawing.Size(34, 23)
        Me.ButtonUitSchema.TabIndex = 3
        Me.ButtonUitSchema.Text = "<<"
        Me.ToolTip1.SetToolTip(Me.ButtonUitSchema, "Selectie verwijderen uit schema.")
        Me.ButtonUitSchema.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(13, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(212, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Beschikbare Grootboek Rekeningen"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(326, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(115, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Grootboek Schema"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(9, 141)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(262, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Selecteer een rekening nummer uit bovenstaande lijst."
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(9, 162)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(216, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Met de knop >> wordt het rekening nummer "
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(9, 179)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(146, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "aan het schema toegevoegd."
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(326, 141)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(262, 13)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "Selecteer een rekening nummer uit bovenstaande lijst."
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(326, 162)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(213, 13)
        Me.Label7.TabIndex = 10
        Me.Label7.Text = "Met de knop << wordt het rekening nummer"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(326, 179)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(132, 13)
        Me.Label8.TabIndex = 11
        Me.Label8.Text = "Uit het schema verwijderd."
        '
        'ButtonSluiten
        '
        Me.ButtonSluiten.Location = New System.Drawing.Point(525, 299)
        Me.ButtonSluiten.Name = "ButtonSluiten"
        Me.ButtonSluiten.Size = New System.Drawing.Size(75, 23)
        Me.ButtonSluiten.TabIndex = 12
        Me.ButtonSluiten.Text = "Sluiten"
        Me.ToolTip1.SetToolTip(Me.ButtonSluiten, "Verlaat dit scherm.")
        Me.ButtonSluiten.UseVisualStyleBackColor = True
        '
        'ButtonGBRwijzigen
        '
        Me.ButtonGBRwijzigen.Location = New System.Drawing.Point(329, 204)
        Me.ButtonGBRwijzigen.Name = "ButtonGBRwijzigen"
        Me.ButtonGBRwijzigen.Size = New System.Drawing.Size(270, 23)
        Me.ButtonGBRwijzigen.TabIndex = 14
        Me.ButtonGBRwijzigen.Text = "Naam aanpassen van schema selectie"
        Me.ButtonGBRwijzigen.UseVisualStyleBackColor = True
        '
        'ComboBoxGBRgroep
        '
        Me.ComboBoxGBRgroep.FormattingEnabled = True
        Me.ComboBoxGBRgroep.Items.AddRange(New Object() {"Alle beschikbare rekeningen", "01xx - Reserves", "11xx - Kasboeken", "112x - Bankrekeningen", "114x - Spaarrekeningen", "13xx - Vorderingen", "14xx - Kortlopende schulden", "21xx - Tussenrekeningen", "40xx - Verzekeringen", "41xx - Dagelijks onderhoud", "42xx - Nutsvoorzieningen", "43xx - Verenigingskosten", "44xx - Dotaties reserve", "45xx - Overige kosten", "80xx - Opbrengsten"})
        Me.ComboBoxGBRgroep.Location = New System.Drawing.Point(12, 261)
        Me.ComboBoxGBRgroep.Name = "ComboBoxGBRgroep"
        Me.ComboBoxGBRgroep.Size = New System.Drawing.Size(269, 21)
        Me.ComboBoxGBRgroep.TabIndex = 15
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(12, 242)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(241, 13)
        Me.Label9.TabIndex = 16
        Me.Label9.Text = "Filter beschikbare rekeningen binnen een groep..."
        '
        'TextBoxGBRnaam
        '
        Me.TextBoxGBRnaam.Location = New System.Drawing.Point(329, 261)
        Me.TextBoxGBRnaam.Name = "TextBoxGBRnaam"
        Me.TextBoxGBRnaam.Size = New System.Drawing.Size(270, 20)
        Me.TextBoxGBRnaam.TabIndex = 20
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(329, 241)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(250, 13)
        Me.Label11.TabIndex = 21
        Me.Label11.Text = "Pas onderstaande naam aan en klik op aanpassen."
        '
        'ButtonAanpassen
        '
        Me.ButtonAanpassen.Location = New System.Drawing.Point(329, 299)
        Me.ButtonAanpassen.Name = "ButtonAanpassen"
        Me.ButtonAanpassen.Size = New System.Drawing.Size(75, 23)
        Me.ButtonAanpassen.TabIndex = 22
        Me.ButtonAanpassen.Text = "Aanpassen"
        Me.ButtonAanpassen.UseVisualStyleBackColor = True
        '
        'FormGrootboekschema
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(612, 335)
        Me.Controls.Add(Me.ButtonAanpassen)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.TextBoxGBRnaam)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.ComboBoxGBRgroep)
        Me.Controls.Add(Me.ButtonGBRwijzigen)
        Me.Controls.Add(Me.ButtonSluiten)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ButtonUitSchema)
        Me.Controls.Add(Me.ButtonNaarSchema)
        Me.Controls.Add(Me.ListBoxGBRschema)
        Me.Controls.Add(Me.ListBoxGBRlijst)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FormGrootboekschema"
        Me.Text = "Financieel  - Instellingen - Grootboek Schema"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ListBoxGBRlijst As System.Windows.Forms.ListBox
    Friend WithEvents ListBoxGBRschema As System.Windows.Forms.ListBox
    Friend WithEvents ButtonNaarSchema As System.Windows.Forms.Button
    Friend WithEvents ButtonUitSchema As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents ButtonSluiten As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ButtonGBRwijzigen As System.Windows.Forms.Button
    Friend WithEvents ComboBoxGBRgroep As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TextBoxGBRnaam As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents ButtonAanpassen As System.Windows.Forms.Button

End Class
