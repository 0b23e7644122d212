<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormEigendomsoverdracht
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormEigendomsoverdracht))
        Me.DataGridViewOverdracht = New System.Windows.Forms.DataGridView()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TextBoxStatus = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.LabelListbox = New System.Windows.Forms.Label()
        Me.ComboBoxVerkoper = New System.Windows.Forms.ComboBox()
        Me.ComboBoxKoper = New System.Windows.Forms.ComboBox()
        Me.ComboBoxNotaris = New System.Windows.Forms.ComboBox()
        Me.ButtonNieuw = New System.Windows.Forms.Button()
        Me.ButtonWijzigen = New System.Windows.Forms.Button()
        Me.ButtonOpslaan = New System.Windows.Forms.Button()
        Me.ButtonVerwerken = New System.Windows.Forms.Button()
        Me.ButtonSluiten = New System.Windows.Forms.Button()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ButtonIndex = New System.Windows.Forms.Button()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.MaskedTextBoxDatum = New System.Windows.Forms.MaskedTextBox()
        CType(Me.DataGridViewOverdracht, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataGridViewOverdracht
        '
        Me.DataGridViewOverdracht.AllowUserToAddRows = False
        Me.DataGridViewOverdracht.AllowUserToDeleteRows = False
        Me.DataGridViewOverdracht.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewOverdracht.Location = New System.Drawing.Point(13, 32)
        Me.DataGridViewOverdracht.Name = "DataGridViewOverdracht"
        Me.DataGridViewOverdracht.ReadOnly = True
        Me.DataGridViewOverdracht.Size = New System.Drawing.Size(499, 93)
        Me.DataGridViewOverdracht.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.DataGridViewOverdracht, "Opgeslagen en verwerkte overdrachten")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 146)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(97, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Datum Overdracht:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(52, 172)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Verkoper:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(67, 199)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(38, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Koper:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(62, 226)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(43, 13)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Notaris:"
        '
        'TextBoxStatus
        '
        Me.TextBoxStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBoxStatus.Location = New System.Drawing.Point(111, 250)
        Me.TextBoxStatus.Name = "TextBoxStatus"
        Me.TextBoxStatus.ReadOnly = True
        Me.TextBoxStatus.Size = New System.Drawing.Size(142, 20)
        Me.TextBoxStatus.TabIndex = 10
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(65, 253)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(40, 13)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "Status:"
        '
        'LabelListbox
        '
        Me.LabelListbox.AutoSize = True
        Me.LabelListbox.Location = New System.Drawing.Point(269, 146)
        Me.LabelListbox.Name = "LabelListbox"
        Me.LabelListbox.Size = New System.Drawing.Size(178, 13)
        Me.LabelListbox.TabIndex = 12
        Me.LabelListbox.Text = "Appartementsrechten bij overdracht:"
        '
        'ComboBoxVerkoper
        '
        Me.ComboBoxVerkoper.FormattingEnabled = True
        Me.ComboBoxVerkoper.Location = New System.Drawing.Point(111, 169)
        Me.ComboBoxVerkoper.Name = "ComboBoxVerkoper"
        Me.ComboBoxVerkoper.Size = New System.Drawing.Size(142, 21)
        Me.ComboBoxVerkoper.TabIndex = 13
        Me.ToolTip1.SetToolTip(Me.ComboBoxVerkoper, "Kies de naam van de verkoper uit de lijst")
        '
        'ComboBoxKoper
        '
        Me.ComboBoxKoper.FormattingEnabled = True
        Me.ComboBoxKoper.Location = New System.Drawing.Point(111, 196)
        Me.ComboBoxKoper.Name = "ComboBoxKoper"
        Me.ComboBoxKoper.Size = New System.Drawing.Size(142, 21)
        Me.ComboBoxKoper.TabIndex = 14
        Me.ToolTip1.SetToolTip(Me.ComboBoxKoper, "Kies de naam van de koper uit de lijst")
        '
        'ComboBoxNotaris
        '
        Me.ComboBoxNotaris.FormattingEnabled = True
        Me.ComboBoxNotaris.Location = New System.Drawing.Point(111, 223)
        Me.ComboBoxNotaris.Name = "ComboBoxNotaris"
        Me.ComboBoxNotaris.Size = New System.Drawing.Size(142, 21)
        Me.ComboBoxNotaris.TabIndex = 15
        Me.ToolTip1.SetToolTip(Me.ComboBoxNotaris, "Kies de naam van de notaris uit de lijst")
        '
        'ButtonNieuw
        '
        Me.ButtonNieuw.Location = New System.Drawing.Point(11, 322)
        Me.ButtonNieuw.Name = "ButtonNieuw"
        Me.ButtonNieuw.Size = New System.Drawing.Size(75, 23)
        Me.ButtonNieuw.TabIndex = 16
        Me.ButtonNieuw.Text = "Nieuw"
        Me.ToolTip1.SetToolTip(Me.ButtonNieuw, "Nieuwe overdracht invoeren")
        Me.ButtonNieuw.UseVisualStyleBackColor = True
        '
        'ButtonWijzigen
        '
        Me.ButtonWijzigen.Location = New System.Drawing.Point(92, 322)
        Me.ButtonWijzigen.Name = "ButtonWijzigen"
        Me.ButtonWijzigen.Size = New System.Drawing.Size(75, 23)
        Me.ButtonWijzigen.TabIndex = 17
        Me.ButtonWijzigen.Text = "Wijzigen"
        Me.ToolTip1.SetToolTip(Me.ButtonWijzigen, "Overdracht gegevens wijzigen")
        Me.ButtonWijzigen.UseVisualStyleBackColor = True
        '
        'ButtonOpslaan
        '
        Me.ButtonOpslaan.Location = New System.Drawing.Point(173, 322)
        Me.ButtonOpslaan.Name = "ButtonOpslaan"
        Me.ButtonOpslaan.Size = New System.Drawing.Size(75, 23)
        Me.ButtonOpslaan.TabIndex = 18
        Me.ButtonOpslaan.Text = "Opslaan"
        Me.ToolTip1.SetToolTip(Me.ButtonOpslaan, "Nieuwe overdracht opslaan")
        Me.ButtonOpslaan.UseVisualStyleBackColor = True
        '
        'ButtonVerwerken
        '
        Me.ButtonVerwerken.Location = New System.Drawing.Point(254, 322)
        Me.ButtonVerwerken.Name = "ButtonVerwerken"
        Me.ButtonVerwerken.Size = New System.Drawing.Size(75, 23)
        Me.ButtonVerwerken.TabIndex = 19
        Me.ButtonVerwerken.Text = "Verwerken"
        Me.ToolTip1.SetToolTip(Me.ButtonVerwerken, "Overdracht verwerken als de akte gepasseerd is")
        Me.ButtonVerwerken.UseVisualStyleBackColor = True
        '
        'ButtonSluiten
        '
        Me.ButtonSluiten.Location = New System.Drawing.Point(437, 322)
        Me.ButtonSluiten.Name = "ButtonSluiten"
        Me.ButtonSluiten.Size = New System.Drawing.Size(75, 23)
        Me.ButtonSluiten.TabIndex = 20
        Me.ButtonSluiten.Text = "Sluiten"
        Me.ToolTip1.SetToolTip(Me.ButtonSluiten, "Dit scherm sluiten")
        Me.ButtonSluiten.UseVisualStyleBackColor = True
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(111, 276)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(106, 17)
        Me.CheckBox1.TabIndex = 22
        Me.CheckBox1.Text = "Akte gepasseerd"
        Me.ToolTip1.SetToolTip(Me.CheckBox1, "Geef aan dat de akte gepasseerd is op de datum van overdracht")
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(13, 13)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(238, 13)
        Me.Label7.TabIndex = 23
        Me.Label7.Text = "Eigendomsoverdracht van Appartementsrechten."
        '
        'ButtonIndex
        '
        Me.ButtonIndex.Location = New System.Drawing.Point(272, 219)
        Me.ButtonIndex.Name = "ButtonIndex"
        Me.ButtonIndex.Size = New System.Drawing.Size(240, 23)
        Me.ButtonIndex.TabIndex = 27
        Me.ButtonIndex.Text = "Keuze appartementsrechten wijzigen"
        Me.ToolTip1.SetToolTip(Me.ButtonIndex, "Maak een nieuwe selectie in bovenstaande lijst.")
        Me.ButtonIndex.UseVisualStyleBackColor = True
        '
        'ListBox1
        '
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Location = New System.Drawing.Point(272, 161)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(240, 56)
        Me.ListBox1.TabIndex = 26
        Me.ToolTip1.SetToolTip(Me.ListBox1, "Selecteer alle appartementen die overgedragen worden.")
        '
        'MaskedTextBoxDatum
        '
        Me.MaskedTextBoxDatum.Location = New System.Drawing.Point(111, 143)
        Me.MaskedTextBoxDatum.Mask = "00/00/0000"
        Me.MaskedTextBoxDatum.Name = "MaskedTextBoxDatum"
        Me.MaskedTextBoxDatum.Size = New System.Drawing.Size(142, 20)
        Me.MaskedTextBoxDatum.TabIndex = 28
        Me.ToolTip1.SetToolTip(Me.MaskedTextBoxDatum, "Vul de datum in waarop de overdracht zal plaatsvinden.")
        Me.MaskedTextBoxDatum.ValidatingType = GetType(Date)
        '
        'FormEigendomsoverdracht
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(525, 358)
        Me.Controls.Add(Me.MaskedTextBoxDatum)
        Me.Controls.Add(Me.ButtonIndex)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.ButtonSluiten)
        Me.Controls.Add(Me.ButtonVerwerken)
        Me.Controls.Add(Me.ButtonOpslaan)
        Me.Controls.Add(Me.ButtonWijzigen)
        Me.Controls.Add(Me.ButtonNieuw)
        Me.Controls.Add(Me.ComboBoxNotaris)
        Me.Controls.Add(Me.ComboBoxKoper)
        Me.Controls.Add(Me.ComboBoxVerkoper)
        Me.Controls.Add(Me.LabelListbox)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.TextBoxStatus)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.DataGridViewOverdracht)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FormEigendomsoverdracht"
        Me.Text = "Administratief - Eigendomsoverdracht"
        CType(Me.DataGridViewOverdracht, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DataGridViewOverdracht As System.Windows.Forms.DataGridView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBoxStatus As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents LabelListbox As System.Windows.Forms.Label
    Friend WithEvents ComboBoxVerkoper As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxKoper As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxNotaris As System.Windows.Forms.ComboBox
    Friend WithEvents ButtonNieuw As System.Windows.Forms.Button
    Friend WithEvents ButtonWijzigen As System.Windows.Forms.Button
    Friend WithEvents ButtonOpslaan As System.Windows.Forms.Button
    Friend WithEvents ButtonVerwerken As System.Windows.Forms.Button
    Friend WithEvents ButtonSluiten As System.Windows.Forms.Button
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents ButtonIndex As System.Windows.Forms.Button
    Friend WithEvents MaskedTextBoxDatum As System.Windows.Forms.MaskedTextBox
End Class
