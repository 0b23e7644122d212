<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialogBoekjaar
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
        Dim BoekjaarLabel As System.Windows.Forms.Label
        Dim IngangsdatumLabel As System.Windows.Forms.Label
        Dim LooptijdLabel As System.Windows.Forms.Label
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DialogBoekjaar))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.ButtonOpslaan = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.IngangsdatumDateTimePicker = New System.Windows.Forms.DateTimePicker
        Me.LooptijdComboBox = New System.Windows.Forms.ComboBox
        Me.NumericUpDownBoekjaar = New System.Windows.Forms.NumericUpDown
        Me.ToolTipBoekjaar = New System.Windows.Forms.ToolTip(Me.components)
        BoekjaarLabel = New System.Windows.Forms.Label
        IngangsdatumLabel = New System.Windows.Forms.Label
        LooptijdLabel = New System.Windows.Forms.Label
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.NumericUpDownBoekjaar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BoekjaarLabel
        '
        BoekjaarLabel.AutoSize = True
        BoekjaarLabel.Location = New System.Drawing.Point(47, 33)
        BoekjaarLabel.Name = "BoekjaarLabel"
        BoekjaarLabel.Size = New System.Drawing.Size(52, 13)
        BoekjaarLabel.TabIndex = 11
        BoekjaarLabel.Text = "Boekjaar:"
        '
        'IngangsdatumLabel
        '
        IngangsdatumLabel.AutoSize = True
        IngangsdatumLabel.Location = New System.Drawing.Point(22, 57)
        IngangsdatumLabel.Name = "IngangsdatumLabel"
        IngangsdatumLabel.Size = New System.Drawing.Size(77, 13)
        IngangsdatumLabel.TabIndex = 12
        IngangsdatumLabel.Text = "Ingangsdatum:"
        '
        'LooptijdLabel
        '
        LooptijdLabel.AutoSize = True
        LooptijdLabel.Location = New System.Drawing.Point(52, 86)
        LooptijdLabel.Name = "LooptijdLabel"
        LooptijdLabel.Size = New System.Drawing.Size(47, 13)
        LooptijdLabel.TabIndex = 13
        LooptijdLabel.Text = "Looptijd:"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.ButtonOpslaan, 0, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(132, 129)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(224, 29)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(134, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Annuleer"
        Me.ToolTipBoekjaar.SetToolTip(Me.Cancel_Button, "Annuleer de ingevoerde gegevens en sluit het venster zonder opslaan")
        '
        'ButtonOpslaan
        '
        Me.ButtonOpslaan.Location = New System.Drawing.Point(3, 3)
        Me.ButtonOpslaan.Name = "ButtonOpslaan"
        Me.ButtonOpslaan.Size = New System.Drawing.Size(102, 23)
        Me.ButtonOpslaan.TabIndex = 10
        Me.ButtonOpslaan.Text = "Opslaan en sluiten"
        Me.ToolTipBoekjaar.SetToolTip(Me.ButtonOpslaan, "Sla de gegevens op en sluit het venster")
        Me.ButtonOpslaan.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(158, 86)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(125, 13)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Maanden (Standaard 12)"
        '
        'IngangsdatumDateTimePicker
        '
        Me.IngangsdatumDateTimePicker.CustomFormat = "dd-MM-yyyy"
        Me.IngangsdatumDateTimePicker.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.IngangsdatumDateTimePicker.Location = New System.Drawing.Point(105, 57)
        Me.IngangsdatumDateTimePicker.Name = "IngangsdatumDateTimePicker"
        Me.IngangsdatumDateTimePicker.Size = New System.Drawing.Size(104, 20)
        Me.IngangsdatumDateTimePicker.TabIndex = 13
        Me.ToolTipBoekjaar.SetToolTip(Me.IngangsdatumDateTimePicker, "Stel de ingangsdatum in met de kalender")
        Me.IngangsdatumDateTimePicker.Value = New Date(2010, 6, 6, 0, 0, 0, 0)
        '
        'LooptijdComboBox
        '
        Me.LooptijdComboBox.FormattingEnabled = True
        Me.LooptijdComboBox.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12"})
        Me.LooptijdComboBox.Location = New System.Drawing.Point(105, 83)
        Me.LooptijdComboBox.Name = "LooptijdComboBox"
        Me.LooptijdComboBox.Size = New System.Drawing.Size(52, 21)
        Me.LooptijdComboBox.TabIndex = 14
        Me.LooptijdComboBox.Text = "12"
        Me.ToolTipBoekjaar.SetToolTip(Me.LooptijdComboBox, "Kies een looptijd uit de lijst")
        '
        'NumericUpDownBoekjaar
        '
        Me.NumericUpDownBoekjaar.Location = New System.Drawing.Point(105, 31)
        Me.NumericUpDownBoekjaar.Maximum = New Decimal(New Integer() {2099, 0, 0, 0})
        Me.NumericUpDownBoekjaar.Minimum = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.NumericUpDownBoekjaar.Name = "NumericUpDownBoekjaar"
        Me.NumericUpDownBoekjaar.Size = New System.Drawing.Size(82, 20)
        Me.NumericUpDownBoekjaar.TabIndex = 18
        Me.ToolTipBoekjaar.SetToolTip(Me.NumericUpDownBoekjaar, "Stel het boekjaar in met de pijltjes")
        Me.NumericUpDownBoekjaar.Value = New Decimal(New Integer() {2010, 0, 0, 0})
        '
        'DialogBoekjaar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(368, 170)
        Me.Controls.Add(Me.NumericUpDownBoekjaar)
        Me.Controls.Add(LooptijdLabel)
        Me.Controls.Add(Me.LooptijdComboBox)
        Me.Controls.Add(IngangsdatumLabel)
        Me.Controls.Add(Me.IngangsdatumDateTimePicker)
        Me.Controls.Add(BoekjaarLabel)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DialogBoekjaar"
        Me.ShowInTaskbar = False
        Me.Text = "Financieel  - Instellingen - Nieuw boekjaar"
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.NumericUpDownBoekjaar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ButtonOpslaan As System.Windows.Forms.Button
    Friend WithEvents IngangsdatumDateTimePicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents LooptijdComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents NumericUpDownBoekjaar As System.Windows.Forms.NumericUpDown
    Friend WithEvents ToolTipBoekjaar As System.Windows.Forms.ToolTip

End Class
