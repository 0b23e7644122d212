<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormVerdeelsleutels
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormVerdeelsleutels))
        Me.DataGridViewVs = New System.Windows.Forms.DataGridView()
        Me.RegisternaamDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.ButtonSluiten = New System.Windows.Forms.Button()
        Me.RegisternaamDataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BreukdeelDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VerdeelsleutelADataGridViewCheckBoxColumn = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.VerdeelsleutelBDataGridViewCheckBoxColumn = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.TextBoxOmschrijving = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ButtonNieuw = New System.Windows.Forms.Button()
        Me.ButtonWijzigen = New System.Windows.Forms.Button()
        Me.TextBoxCode = New System.Windows.Forms.TextBox()
        Me.TextBoxBreukdeel = New System.Windows.Forms.TextBox()
        CType(Me.DataGridViewVs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataGridViewVs
        '
        Me.DataGridViewVs.AllowUserToAddRows = False
        Me.DataGridViewVs.AllowUserToDeleteRows = False
        Me.DataGridViewVs.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewVs.Location = New System.Drawing.Point(13, 31)
        Me.DataGridViewVs.Name = "DataGridViewVs"
        Me.DataGridViewVs.ReadOnly = True
        Me.DataGridViewVs.Size = New System.Drawing.Size(453, 115)
        Me.DataGridViewVs.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.DataGridViewVs, "Overzicht verdeelsleutels")
        '
        'RegisternaamDataGridViewTextBoxColumn
        '
        Me.RegisternaamDataGridViewTextBoxColumn.DataPropertyName = "Registernaam"
        Me.RegisternaamDataGridViewTextBoxColumn.HeaderText = "Appartement index"
        Me.RegisternaamDataGridViewTextBoxColumn.Name = "RegisternaamDataGridViewTextBoxColumn"
        Me.RegisternaamDataGridViewTextBoxColumn.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.RegisternaamDataGridViewTextBoxColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'ButtonSluiten
        '
        Me.ButtonSluiten.Location = New System.Drawing.Point(408, 219)
        Me.ButtonSluiten.Name = "ButtonSluiten"
        Me.ButtonSluiten.Size = New System.Drawing.Size(75, 23)
        Me.ButtonSluiten.TabIndex = 6
        Me.ButtonSluiten.Text = "Sluiten"
        Me.ToolTip1.SetToolTip(Me.ButtonSluiten, "Sluit dit venster")
        Me.ButtonSluiten.UseVisualStyleBackColor = True
        '
        'RegisternaamDataGridViewTextBoxColumn1
        '
        Me.RegisternaamDataGridViewTextBoxColumn1.DataPropertyName = "Registernaam"
        Me.RegisternaamDataGridViewTextBoxColumn1.HeaderText = "App. Index"
        Me.RegisternaamDataGridViewTextBoxColumn1.Name = "RegisternaamDataGridViewTextBoxColumn1"
        '
        'BreukdeelDataGridViewTextBoxColumn
        '
        Me.BreukdeelDataGridViewTextBoxColumn.DataPropertyName = "Breukdeel"
        Me.BreukdeelDataGridViewTextBoxColumn.HeaderText = "Breukdeel"
        Me.BreukdeelDataGridViewTextBoxColumn.Name = "BreukdeelDataGridViewTextBoxColumn"
        Me.BreukdeelDataGridViewTextBoxColumn.Width = 60
        '
        'VerdeelsleutelADataGridViewCheckBoxColumn
        '
        Me.VerdeelsleutelADataGridViewCheckBoxColumn.DataPropertyName = "Verdeelsleutel-A"
        Me.VerdeelsleutelADataGridViewCheckBoxColumn.HeaderText = "Code-A"
        Me.VerdeelsleutelADataGridViewCheckBoxColumn.Name = "VerdeelsleutelADataGridViewCheckBoxColumn"
        Me.VerdeelsleutelADataGridViewCheckBoxColumn.Visible = False
        Me.VerdeelsleutelADataGridViewCheckBoxColumn.Width = 50
        '
        'VerdeelsleutelBDataGridViewCheckBoxColumn
        '
        Me.VerdeelsleutelBDataGridViewCheckBoxColumn.DataPropertyName = "Verdeelsleutel-B"
        Me.VerdeelsleutelBDataGridViewCheckBoxColumn.HeaderText = "Code-B"
        Me.VerdeelsleutelBDataGridViewCheckBoxColumn.Name = "VerdeelsleutelBDataGridViewCheckBoxColumn"
        Me.VerdeelsleutelBDataGridViewCheckBoxColumn.Width = 50
        '
        'TextBoxOmschrijving
        '
        Me.TextBoxOmschrijving.Location = New System.Drawing.Point(103, 152)
        Me.TextBoxOmschrijving.Name = "TextBoxOmschrijving"
        Me.TextBoxOmschrijving.ReadOnly = True
        Me.TextBoxOmschrijving.Size = New System.Drawing.Size(231, 20)
        Me.TextBoxOmschrijving.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.TextBoxOmschrijving, "De omschrijving van de verdeelsleutel")
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(13, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(248, 13)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "Verdeelsleutels toevoegen of omschrijving wijzigen."
        '
        'ButtonNieuw
        '
        Me.ButtonNieuw.Location = New System.Drawing.Point(13, 219)
        Me.ButtonNieuw.Name = "ButtonNieuw"
        Me.ButtonNieuw.Size = New System.Drawing.Size(75, 23)
        Me.ButtonNieuw.TabIndex = 4
        Me.ButtonNieuw.Text = "Nieuw"
        Me.ToolTip1.SetToolTip(Me.ButtonNieuw, "Nieuwe gegevens invoeren")
        Me.ButtonNieuw.UseVisualStyleBackColor = True
        '
        'ButtonWijzigen
        '
        Me.ButtonWijzigen.Location = New System.Drawing.Point(94, 219)
        Me.ButtonWijzigen.Name = "ButtonWijzigen"
        Me.ButtonWijzigen.Size = New System.Drawing.Size(75, 23)
        Me.ButtonWijzigen.TabIndex = 5
        Me.ButtonWijzigen.Text = "Wijzigen"
        Me.ToolTip1.SetToolTip(Me.ButtonWijzigen, "Geselecteerde gegevens wijzigen")
        Me.ButtonWijzigen.UseVisualStyleBackColor = True
        '
        'TextBoxCode
        '
        Me.TextBoxCode.Location = New System.Drawing.Point(52, 152)
        Me.TextBoxCode.Name = "TextBoxCode"
        Me.TextBoxCode.ReadOnly = True
        Me.TextBoxCode.Size = New System.Drawing.Size(45, 20)
        Me.TextBoxCode.TabIndex = 1
        '
        'TextBoxBreukdeel
        '
        Me.TextBoxBreukdeel.Location = New System.Drawing.Point(340, 152)
        Me.TextBoxBreukdeel.Name = "TextBoxBreukdeel"
        Me.TextBoxBreukdeel.ReadOnly = True
        Me.TextBoxBreukdeel.Size = New System.Drawing.Size(91, 20)
        Me.TextBoxBreukdeel.TabIndex = 3
        '
        'FormVerdeelsleutels
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(495, 257)
        Me.Controls.Add(Me.TextBoxBreukdeel)
        Me.Controls.Add(Me.TextBoxCode)
        Me.Controls.Add(Me.ButtonWijzigen)
        Me.Controls.Add(Me.ButtonNieuw)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TextBoxOmschrijving)
        Me.Controls.Add(Me.ButtonSluiten)
        Me.Controls.Add(Me.DataGridViewVs)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FormVerdeelsleutels"
        Me.Text = "Administratief - VvE-Gegevens - Verdeelsleutels"
        CType(Me.DataGridViewVs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DataGridViewVs As System.Windows.Forms.DataGridView
    Friend WithEvents RegisternaamDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents ButtonSluiten As System.Windows.Forms.Button
    Friend WithEvents RegisternaamDataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BreukdeelDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VerdeelsleutelADataGridViewCheckBoxColumn As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents VerdeelsleutelBDataGridViewCheckBoxColumn As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents TextBoxOmschrijving As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ButtonNieuw As System.Windows.Forms.Button
    Friend WithEvents ButtonWijzigen As System.Windows.Forms.Button
    Friend WithEvents TextBoxCode As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxBreukdeel As System.Windows.Forms.TextBox
End Class
