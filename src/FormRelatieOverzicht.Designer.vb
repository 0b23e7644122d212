<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormRelatieOverzicht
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormRelatieOverzicht))
        Me.RelatiesDataGridView = New System.Windows.Forms.DataGridView()
        Me.ButtonNieuw = New System.Windows.Forms.Button()
        Me.ButtonWijzigen = New System.Windows.Forms.Button()
        Me.ButtonSluiten = New System.Windows.Forms.Button()
        Me.ButtonVerwijderen = New System.Windows.Forms.Button()
        Me.ButtonDetails = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.RelatiesDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RelatiesDataGridView
        '
        Me.RelatiesDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.RelatiesDataGridView.Location = New System.Drawing.Point(13, 23)
        Me.RelatiesDataGridView.Name = "RelatiesDataGridView"
        Me.RelatiesDataGridView.Size = New System.Drawing.Size(463, 150)
        Me.RelatiesDataGridView.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.RelatiesDataGridView, "Overzicht relaties.")
        '
        'ButtonNieuw
        '
        Me.ButtonNieuw.Location = New System.Drawing.Point(13, 231)
        Me.ButtonNieuw.Name = "ButtonNieuw"
        Me.ButtonNieuw.Size = New System.Drawing.Size(75, 23)
        Me.ButtonNieuw.TabIndex = 1
        Me.ButtonNieuw.Text = "Nieuw"
        Me.ToolTip1.SetToolTip(Me.ButtonNieuw, "Open scherm om nieuwe relatie toe te voegen.")
        Me.ButtonNieuw.UseVisualStyleBackColor = True
        '
        'ButtonWijzigen
        '
        Me.ButtonWijzigen.Location = New System.Drawing.Point(94, 231)
        Me.ButtonWijzigen.Name = "ButtonWijzigen"
        Me.ButtonWijzigen.Size = New System.Drawing.Size(75, 23)
        Me.ButtonWijzigen.TabIndex = 2
        Me.ButtonWijzigen.Text = "Wijzigen"
        Me.ToolTip1.SetToolTip(Me.ButtonWijzigen, "Open scherm om geselecteerde relatie te wijzigen.")
        Me.ButtonWijzigen.UseVisualStyleBackColor = True
        '
        'ButtonSluiten
        '
        Me.ButtonSluiten.Location = New System.Drawing.Point(401, 231)
        Me.ButtonSluiten.Name = "ButtonSluiten"
        Me.ButtonSluiten.Size = New System.Drawing.Size(75, 23)
        Me.ButtonSluiten.TabIndex = 3
        Me.ButtonSluiten.Text = "Sluiten"
        Me.ToolTip1.SetToolTip(Me.ButtonSluiten, "Verlaat dit scherm.")
        Me.ButtonSluiten.UseVisualStyleBackColor = True
        '
        'ButtonVerwijderen
        '
        Me.ButtonVerwijderen.Location = New System.Drawing.Point(175, 231)
        Me.ButtonVerwijderen.Name = "ButtonVerwijderen"
        Me.ButtonVerwijderen.Size = New System.Drawing.Size(75, 23)
        Me.ButtonVerwijderen.TabIndex = 4
        Me.ButtonVerwijderen.Text = "Verwijderen"
        Me.ToolTip1.SetToolTip(Me.ButtonVerwijderen, "Verwijder geselecteerde relatie.")
        Me.ButtonVerwijderen.UseVisualStyleBackColor = True
        '
        'ButtonDetails
        '
        Me.ButtonDetails.Location = New System.Drawing.Point(288, 231)
        Me.ButtonDetails.Name = "ButtonDetails"
        Me.ButtonDetails.Size = New System.Drawing.Size(75, 23)
        Me.ButtonDetails.TabIndex = 5
        Me.ButtonDetails.Text = "Details"
        Me.ToolTip1.SetToolTip(Me.ButtonDetails, "Toon detail gegevens van geselecteerde relatie.")
        Me.ButtonDetails.UseVisualStyleBackColor = True
        '
        'FormRelatieOverzicht
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(488, 266)
        Me.Controls.Add(Me.ButtonDetails)
        Me.Controls.Add(Me.ButtonVerwijderen)
        Me.Controls.Add(Me.ButtonSluiten)
        Me.Controls.Add(Me.ButtonWijzigen)
        Me.Controls.Add(Me.ButtonNieuw)
        Me.Controls.Add(Me.RelatiesDataGridView)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FormRelatieOverzicht"
        Me.Text = "Administratief - Relatieoverzicht"
        CType(Me.RelatiesDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents RelatiesDataGridView As System.Windows.Forms.DataGridView
    Friend WithEvents ButtonNieuw As System.Windows.Forms.Button
    Friend WithEvents ButtonWijzigen As System.Windows.Forms.Button
    Friend WithEvents ButtonSluiten As System.Windows.Forms.Button
    Friend WithEvents ButtonVerwijderen As System.Windows.Forms.Button
    Friend WithEvents ButtonDetails As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
