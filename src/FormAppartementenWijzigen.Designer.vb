<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormAppartementenWijzigen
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormAppartementenWijzigen))
        Me.ButtonSluiten = New System.Windows.Forms.Button()
        Me.ButtonWijzigen = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBoxRegisternaam = New System.Windows.Forms.TextBox()
        Me.TextBoxBreukdeel = New System.Windows.Forms.TextBox()
        Me.TextBoxStemmen = New System.Windows.Forms.TextBox()
        Me.TextBoxBestemming = New System.Windows.Forms.TextBox()
        Me.TextBoxNaam = New System.Windows.Forms.TextBox()
        Me.TextBoxIndex = New System.Windows.Forms.TextBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'ButtonSluiten
        '
        Me.ButtonSluiten.Location = New System.Drawing.Point(313, 225)
        Me.ButtonSluiten.Name = "ButtonSluiten"
        Me.ButtonSluiten.Size = New System.Drawing.Size(75, 23)
        Me.ButtonSluiten.TabIndex = 27
        Me.ButtonSluiten.Text = "Sluiten"
        Me.ToolTip1.SetToolTip(Me.ButtonSluiten, "Verlaat dit scherm.")
        Me.ButtonSluiten.UseVisualStyleBackColor = True
        '
        'ButtonWijzigen
        '
        Me.ButtonWijzigen.Location = New System.Drawing.Point(13, 225)
        Me.ButtonWijzigen.Name = "ButtonWijzigen"
        Me.ButtonWijzigen.Size = New System.Drawing.Size(75, 23)
        Me.ButtonWijzigen.TabIndex = 26
        Me.ButtonWijzigen.Text = "Wijzigen"
        Me.ToolTip1.SetToolTip(Me.ButtonWijzigen, "Wijzigingen opslaan.")
        Me.ButtonWijzigen.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(67, 152)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(75, 13)
        Me.Label6.TabIndex = 25
        Me.Label6.Text = "Registernaam:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(84, 126)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(58, 13)
        Me.Label5.TabIndex = 24
        Me.Label5.Text = "Breukdeel:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(57, 100)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(85, 13)
        Me.Label4.TabIndex = 23
        Me.Label4.Text = "Aantal stemmen:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(75, 74)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(67, 13)
        Me.Label3.TabIndex = 22
        Me.Label3.Text = "Bestemming:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(104, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(38, 13)
        Me.Label2.TabIndex = 21
        Me.Label2.Text = "Naam:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(66, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(76, 13)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "Index nummer:"
        '
        'TextBoxRegisternaam
        '
        Me.TextBoxRegisternaam.Location = New System.Drawing.Point(148, 149)
        Me.TextBoxRegisternaam.Name = "TextBoxRegisternaam"
        Me.TextBoxRegisternaam.ReadOnly = True
        Me.TextBoxRegisternaam.Size = New System.Drawing.Size(240, 20)
        Me.TextBoxRegisternaam.TabIndex = 19
        '
        'TextBoxBreukdeel
        '
        Me.TextBoxBreukdeel.Location = New System.Drawing.Point(148, 123)
        Me.TextBoxBreukdeel.Name = "TextBoxBreukdeel"
        Me.TextBoxBreukdeel.Size = New System.Drawing.Size(100, 20)
        Me.TextBoxBreukdeel.TabIndex = 18
        '
        'TextBoxStemmen
        '
        Me.TextBoxStemmen.Location = New System.Drawing.Point(148, 97)
        Me.TextBoxStemmen.Name = "TextBoxStemmen"
        Me.TextBoxStemmen.Size = New System.Drawing.Size(100, 20)
        Me.TextBoxStemmen.TabIndex = 17
        '
        'TextBoxBestemming
        '
        Me.TextBoxBestemming.Location = New System.Drawing.Point(148, 71)
        Me.TextBoxBestemming.Name = "TextBoxBestemming"
        Me.TextBoxBestemming.Size = New System.Drawing.Size(190, 20)
        Me.TextBoxBestemming.TabIndex = 16
        '
        'TextBoxNaam
        '
        Me.TextBoxNaam.Location = New System.Drawing.Point(148, 45)
        Me.TextBoxNaam.Name = "TextBoxNaam"
        Me.TextBoxNaam.Size = New System.Drawing.Size(190, 20)
        Me.TextBoxNaam.TabIndex = 15
        '
        'TextBoxIndex
        '
        Me.TextBoxIndex.Location = New System.Drawing.Point(148, 19)
        Me.TextBoxIndex.Name = "TextBoxIndex"
        Me.TextBoxIndex.ReadOnly = True
        Me.TextBoxIndex.Size = New System.Drawing.Size(100, 20)
        Me.TextBoxIndex.TabIndex = 14
        '
        'FormAppartementenWijzigen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(400, 266)
        Me.Controls.Add(Me.ButtonSluiten)
        Me.Controls.Add(Me.ButtonWijzigen)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TextBoxRegisternaam)
        Me.Controls.Add(Me.TextBoxBreukdeel)
        Me.Controls.Add(Me.TextBoxStemmen)
        Me.Controls.Add(Me.TextBoxBestemming)
        Me.Controls.Add(Me.TextBoxNaam)
        Me.Controls.Add(Me.TextBoxIndex)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FormAppartementenWijzigen"
        Me.Text = "Admin. - App.  Wijzigen"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ButtonSluiten As System.Windows.Forms.Button
    Friend WithEvents ButtonWijzigen As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBoxRegisternaam As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxBreukdeel As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxStemmen As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxBestemming As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxNaam As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxIndex As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
