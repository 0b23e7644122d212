<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormEenmaligebijdrage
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormEenmaligebijdrage))
        Me.Label1 = New System.Windows.Forms.Label
        Me.ComboBoxBegroting = New System.Windows.Forms.ComboBox
        Me.ButtonVerwerken = New System.Windows.Forms.Button
        Me.ButtonSluiten = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(244, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Selecteer de begroting van de eenmalige bijdrage."
        '
        'ComboBoxBegroting
        '
        Me.ComboBoxBegroting.FormattingEnabled = True
        Me.ComboBoxBegroting.Location = New System.Drawing.Point(16, 52)
        Me.ComboBoxBegroting.Name = "ComboBoxBegroting"
        Me.ComboBoxBegroting.Size = New System.Drawing.Size(144, 21)
        Me.ComboBoxBegroting.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.ComboBoxBegroting, "Keuze lijst eenmalige begroting")
        '
        'ButtonVerwerken
        '
        Me.ButtonVerwerken.Enabled = False
        Me.ButtonVerwerken.Location = New System.Drawing.Point(16, 128)
        Me.ButtonVerwerken.Name = "ButtonVerwerken"
        Me.ButtonVerwerken.Size = New System.Drawing.Size(75, 23)
        Me.ButtonVerwerken.TabIndex = 2
        Me.ButtonVerwerken.Text = "Verwerken"
        Me.ToolTip1.SetToolTip(Me.ButtonVerwerken, "Verwerk deze eenmalige bijdrage in de administratie.")
        Me.ButtonVerwerken.UseVisualStyleBackColor = True
        '
        'ButtonSluiten
        '
        Me.ButtonSluiten.Location = New System.Drawing.Point(289, 128)
        Me.ButtonSluiten.Name = "ButtonSluiten"
        Me.ButtonSluiten.Size = New System.Drawing.Size(75, 23)
        Me.ButtonSluiten.TabIndex = 3
        Me.ButtonSluiten.Text = "Sluiten"
        Me.ToolTip1.SetToolTip(Me.ButtonSluiten, "Verlaat dit scherm.")
        Me.ButtonSluiten.UseVisualStyleBackColor = True
        '
        'FormEenmaligebijdrage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(376, 165)
        Me.Controls.Add(Me.ButtonSluiten)
        Me.Controls.Add(Me.ButtonVerwerken)
        Me.Controls.Add(Me.ComboBoxBegroting)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FormEenmaligebijdrage"
        Me.Text = "Financieel - Selectie - Eenmalige bijdrage"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxBegroting As System.Windows.Forms.ComboBox
    Friend WithEvents ButtonVerwerken As System.Windows.Forms.Button
    Friend WithEvents ButtonSluiten As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
