<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialogBegrotingKeuze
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DialogBegrotingKeuze))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.OK_Button = New System.Windows.Forms.Button
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.RadioButtonPeriodiek = New System.Windows.Forms.RadioButton
        Me.RadioButtonEenmalig = New System.Windows.Forms.RadioButton
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker
        Me.Label3 = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.RadioButtonEenmaligGV = New System.Windows.Forms.RadioButton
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(156, 231)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Enabled = False
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        Me.ToolTip1.SetToolTip(Me.OK_Button, "Bevestig de keuze en verlaat dit scherm.")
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
        Me.Label1.Location = New System.Drawing.Point(38, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(211, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Kies een van onderstaande mogelijkheden."
        '
        'RadioButtonPeriodiek
        '
        Me.RadioButtonPeriodiek.AutoSize = True
        Me.RadioButtonPeriodiek.Location = New System.Drawing.Point(41, 57)
        Me.RadioButtonPeriodiek.Name = "RadioButtonPeriodiek"
        Me.RadioButtonPeriodiek.Size = New System.Drawing.Size(262, 17)
        Me.RadioButtonPeriodiek.TabIndex = 2
        Me.RadioButtonPeriodiek.TabStop = True
        Me.RadioButtonPeriodiek.Text = "Jaarlijkse begroting periodieke bijdrage/voorschot."
        Me.ToolTip1.SetToolTip(Me.RadioButtonPeriodiek, "Maak de begroting en bereken de maandelijkse servicekosten.")
        Me.RadioButtonPeriodiek.UseVisualStyleBackColor = True
        '
        'RadioButtonEenmalig
        '
        Me.RadioButtonEenmalig.AutoSize = True
        Me.RadioButtonEenmalig.Location = New System.Drawing.Point(41, 80)
        Me.RadioButtonEenmalig.Name = "RadioButtonEenmalig"
        Me.RadioButtonEenmalig.Size = New System.Drawing.Size(213, 17)
        Me.RadioButtonEenmalig.TabIndex = 3
        Me.RadioButtonEenmalig.TabStop = True
        Me.RadioButtonEenmalig.Text = "Eenmalige bijdrage volgens breukdelen."
        Me.ToolTip1.SetToolTip(Me.RadioButtonEenmalig, "Maak de begroting en bereken de eenmalige bijdrage per eigenaar.")
        Me.RadioButtonEenmalig.UseVisualStyleBackColor = True
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(60, 150)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(152, 21)
        Me.ComboBox1.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.ComboBox1, "Kies een bestaande begroting of maak een nieuwe.")
        Me.ComboBox1.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(60, 131)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(172, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Maak selectie in onderstaande lijst."
        Me.Label2.Visible = False
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.CustomFormat = "dd-MM-yyyy"
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker1.Location = New System.Drawing.Point(60, 205)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(85, 20)
        Me.DateTimePicker1.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.DateTimePicker1, "Kies de datum waarop de bijdrage betaald moet zijn.")
        Me.DateTimePicker1.Value = New Date(2010, 6, 14, 0, 0, 0, 0)
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(60, 186)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(201, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Betaaldatum volgens besluit vergadering."
        '
        'RadioButtonEenmaligGV
        '
        Me.RadioButtonEenmaligGV.AutoSize = True
        Me.RadioButtonEenmaligGV.Location = New System.Drawing.Point(41, 104)
        Me.RadioButtonEenmaligGV.Name = "RadioButtonEenmaligGV"
        Me.RadioButtonEenmaligGV.Size = New System.Drawing.Size(236, 17)
        Me.RadioButtonEenmaligGV.TabIndex = 8
        Me.RadioButtonEenmaligGV.TabStop = True
        Me.RadioButtonEenmaligGV.Text = "Eenmalige bijdrage volgens gelijke verdeling."
        Me.RadioButtonEenmaligGV.UseVisualStyleBackColor = True
        '
        'DialogBegrotingKeuze
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(314, 272)
        Me.Controls.Add(Me.RadioButtonEenmaligGV)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.DateTimePicker1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.RadioButtonEenmalig)
        Me.Controls.Add(Me.RadioButtonPeriodiek)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DialogBegrotingKeuze"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Financieel - Selectie - Begroting"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents RadioButtonPeriodiek As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonEenmalig As System.Windows.Forms.RadioButton
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents RadioButtonEenmaligGV As System.Windows.Forms.RadioButton

End Class
