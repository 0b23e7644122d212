<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormAppartementenLijst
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormAppartementenLijst))
        Me.ButtonVerwijderen = New System.Windows.Forms.Button()
        Me.ButtonToevoegen = New System.Windows.Forms.Button()
        Me.ButtonWijzigen = New System.Windows.Forms.Button()
        Me.SluitenButton = New System.Windows.Forms.Button()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ButtonVerwijderen
        '
        Me.ButtonVerwijderen.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonVerwijderen.Location = New System.Drawing.Point(174, 317)
        Me.ButtonVerwijderen.Name = "ButtonVerwijderen"
        Me.ButtonVerwijderen.Size = New System.Drawing.Size(75, 23)
        Me.ButtonVerwijderen.TabIndex = 22
        Me.ButtonVerwijderen.Text = "Verwijderen"
        Me.ToolTip1.SetToolTip(Me.ButtonVerwijderen, "Verwijder de geselecteerde gegevens.")
        Me.ButtonVerwijderen.UseVisualStyleBackColor = True
        '
        'ButtonToevoegen
        '
        Me.ButtonToevoegen.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonToevoegen.Location = New System.Drawing.Point(12, 317)
        Me.ButtonToevoegen.Name = "ButtonToevoegen"
        Me.ButtonToevoegen.Size = New System.Drawing.Size(75, 23)
        Me.ButtonToevoegen.TabIndex = 21
        Me.ButtonToevoegen.Text = "Toevoegen"
        Me.ToolTip1.SetToolTip(Me.ButtonToevoegen, "Opent scherm voor toevoegen nieuwe gegevens.")
        Me.ButtonToevoegen.UseVisualStyleBackColor = True
        '
        'ButtonWijzigen
        '
        Me.ButtonWijzigen.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ButtonWijzigen.Location = New System.Drawing.Point(93, 317)
        Me.ButtonWijzigen.Name = "ButtonWijzigen"
        Me.ButtonWijzigen.Size = New System.Drawing.Size(75, 23)
        Me.ButtonWijzigen.TabIndex = 20
        Me.ButtonWijzigen.Text = "Wijzigen"
        Me.ToolTip1.SetToolTip(Me.ButtonWijzigen, "Opent scherm voor wijzigen van geselecteerde gegevens.")
        Me.ButtonWijzigen.UseVisualStyleBackColor = True
        '
        'SluitenButton
        '
        Me.SluitenButton.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.SluitenButton.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.SluitenButton.Location = New System.Drawing.Point(486, 318)
        Me.SluitenButton.Name = "SluitenButton"
        Me.SluitenButton.Size = New System.Drawing.Size(67, 23)
        Me.SluitenButton.TabIndex = 13
        Me.SluitenButton.Text = "Sluiten"
        Me.ToolTip1.SetToolTip(Me.SluitenButton, "Verlaat dit scherm.")
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Location = New System.Drawing.Point(13, 13)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.Size = New System.Drawing.Size(540, 280)
        Me.DataGridView1.TabIndex = 23
        Me.ToolTip1.SetToolTip(Me.DataGridView1, "Overzicht van ingevoerde gegevens.")
        '
        'FormAppartementenLijst
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(565, 363)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.ButtonVerwijderen)
        Me.Controls.Add(Me.ButtonToevoegen)
        Me.Controls.Add(Me.ButtonWijzigen)
        Me.Controls.Add(Me.SluitenButton)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FormAppartementenLijst"
        Me.Text = "Administratief - VvE Gegevens - Appartementen"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ButtonVerwijderen As System.Windows.Forms.Button
    Friend WithEvents ButtonToevoegen As System.Windows.Forms.Button
    Friend WithEvents ButtonWijzigen As System.Windows.Forms.Button
    Friend WithEvents SluitenButton As System.Windows.Forms.Button
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
