<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialogVerdeelsleutelsWijzigen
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DialogVerdeelsleutelsWijzigen))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.OK_Button = New System.Windows.Forms.Button
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.TextBoxOmschrijving = New System.Windows.Forms.TextBox
        Me.ListBoxAppIndex = New System.Windows.Forms.ListBox
        Me.ButtonAppIndex = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(296, 274)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "Opslaan"
        Me.ToolTip1.SetToolTip(Me.OK_Button, "Bevestig keuze en verlaat dit scherm.")
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Annuleer"
        Me.ToolTip1.SetToolTip(Me.Cancel_Button, "Verlaat dit scherm zonder keuze.")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 56)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(70, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Omschrijving:"
        '
        'TextBoxOmschrijving
        '
        Me.TextBoxOmschrijving.Location = New System.Drawing.Point(85, 53)
        Me.TextBoxOmschrijving.Name = "TextBoxOmschrijving"
        Me.TextBoxOmschrijving.Size = New System.Drawing.Size(271, 20)
        Me.TextBoxOmschrijving.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.TextBoxOmschrijving, "Omschrijving verdeelsleutel.")
        '
        'ListBoxAppIndex
        '
        Me.ListBoxAppIndex.FormattingEnabled = True
        Me.ListBoxAppIndex.Location = New System.Drawing.Point(85, 79)
        Me.ListBoxAppIndex.Name = "ListBoxAppIndex"
        Me.ListBoxAppIndex.Size = New System.Drawing.Size(271, 186)
        Me.ListBoxAppIndex.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.ListBoxAppIndex, "Meerkeuze mogelijkheid.")
        '
        'ButtonAppIndex
        '
        Me.ButtonAppIndex.Location = New System.Drawing.Point(85, 279)
        Me.ButtonAppIndex.Name = "ButtonAppIndex"
        Me.ButtonAppIndex.Size = New System.Drawing.Size(96, 23)
        Me.ButtonAppIndex.TabIndex = 6
        Me.ButtonAppIndex.Text = "App. Wijzigen"
        Me.ToolTip1.SetToolTip(Me.ButtonAppIndex, "Maak keuze lijst zichtbaar.")
        Me.ButtonAppIndex.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(13, 13)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(309, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Hieronder kunt u de omschrijving van de verdeelsleutel wijzigen."
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 30)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(441, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Druk op de knop 'App. Wijzigen' om andere appartement indexen te selecteren indien" & _
            " nodig."
        '
        'DialogVerdeelsleutelsWijzigen
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(454, 315)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ButtonAppIndex)
        Me.Controls.Add(Me.ListBoxAppIndex)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TextBoxOmschrijving)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DialogVerdeelsleutelsWijzigen"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Administratief - Verdeelsleutel Wijzigen"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBoxOmschrijving As System.Windows.Forms.TextBox
    Friend WithEvents ListBoxAppIndex As System.Windows.Forms.ListBox
    Friend WithEvents ButtonAppIndex As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

End Class
