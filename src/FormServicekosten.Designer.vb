<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormServicekosten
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormServicekosten))
        Me.DataGridViewProlongatie = New System.Windows.Forms.DataGridView
        Me.Label1 = New System.Windows.Forms.Label
        Me.ButtonProlongatie = New System.Windows.Forms.Button
        Me.ButtonSluiten = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        CType(Me.DataGridViewProlongatie, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataGridViewProlongatie
        '
        Me.DataGridViewProlongatie.AllowUserToAddRows = False
        Me.DataGridViewProlongatie.AllowUserToDeleteRows = False
        Me.DataGridViewProlongatie.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewProlongatie.Location = New System.Drawing.Point(13, 43)
        Me.DataGridViewProlongatie.Name = "DataGridViewProlongatie"
        Me.DataGridViewProlongatie.ReadOnly = True
        Me.DataGridViewProlongatie.Size = New System.Drawing.Size(240, 150)
        Me.DataGridViewProlongatie.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.DataGridViewProlongatie, "Overzicht van de prolongaties")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(180, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Selecteer eerstvolgende prolongatie."
        '
        'ButtonProlongatie
        '
        Me.ButtonProlongatie.Location = New System.Drawing.Point(13, 226)
        Me.ButtonProlongatie.Name = "ButtonProlongatie"
        Me.ButtonProlongatie.Size = New System.Drawing.Size(126, 23)
        Me.ButtonProlongatie.TabIndex = 0
        Me.ButtonProlongatie.Text = "Prolongatie uitvoeren"
        Me.ToolTip1.SetToolTip(Me.ButtonProlongatie, "Start de verwerking")
        Me.ButtonProlongatie.UseVisualStyleBackColor = True
        '
        'ButtonSluiten
        '
        Me.ButtonSluiten.Location = New System.Drawing.Point(380, 226)
        Me.ButtonSluiten.Name = "ButtonSluiten"
        Me.ButtonSluiten.Size = New System.Drawing.Size(75, 23)
        Me.ButtonSluiten.TabIndex = 3
        Me.ButtonSluiten.Text = "Sluiten"
        Me.ToolTip1.SetToolTip(Me.ButtonSluiten, "Verlaat dit scherm")
        Me.ButtonSluiten.UseVisualStyleBackColor = True
        '
        'FormServicekosten
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(467, 266)
        Me.Controls.Add(Me.ButtonSluiten)
        Me.Controls.Add(Me.ButtonProlongatie)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.DataGridViewProlongatie)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "FormServicekosten"
        Me.Text = "Financieel - Boekingen - Prolongatie Servicekosten"
        CType(Me.DataGridViewProlongatie, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DataGridViewProlongatie As System.Windows.Forms.DataGridView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ButtonProlongatie As System.Windows.Forms.Button
    Friend WithEvents ButtonSluiten As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
End Class
