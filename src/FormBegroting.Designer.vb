<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormBegroting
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormBegroting))
        Me.LabelBegroting = New System.Windows.Forms.Label
        Me.DataGridViewBegroting = New System.Windows.Forms.DataGridView
        Me.Label1 = New System.Windows.Forms.Label
        Me.TextBoxPost = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.TextBoxBedrag = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.ComboBoxVerdeelsleutel = New System.Windows.Forms.ComboBox
        Me.ButtonToevoegen = New System.Windows.Forms.Button
        Me.ButtonWijzigen = New System.Windows.Forms.Button
        Me.ButtonVerwijderen = New System.Windows.Forms.Button
        Me.ButtonBerekenen = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.DataGridViewBijdrage = New System.Windows.Forms.DataGridView
        Me.ButtonSluiten = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.DataGridViewBegroting, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridViewBijdrage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LabelBegroting
        '
        Me.LabelBegroting.AutoSize = True
        Me.LabelBegroting.Location = New System.Drawing.Point(13, 13)
        Me.LabelBegroting.Name = "LabelBegroting"
        Me.LabelBegroting.Size = New System.Drawing.Size(63, 13)
        Me.LabelBegroting.TabIndex = 0
        Me.LabelBegroting.Text = "Begroting"
        '
        'DataGridViewBegroting
        '
        Me.DataGridViewBegroting.AllowUserToAddRows = False
        Me.DataGridViewBegroting.AllowUserToDeleteRows = False
        Me.DataGridViewBegroting.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewBegroting.Location = New System.Drawing.Point(16, 36)
        Me.DataGridViewBegroting.MultiSelect = False
        Me.DataGridViewBegroting.Name = "DataGridViewBegroting"
        Me.DataGridViewBegroting.ReadOnly = True
        Me.DataGridViewBegroting.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridViewBegroting.Size = New System.Drawing.Size(440, 180)
        Me.DataGridViewBegroting.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.DataGridViewBegroting, "Klik op de rijkop om een begrotingspost te wijzigen of te verwijderen.")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 229)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Begrotingspost"
        '
        'TextBoxPost
        '
        Me.TextBoxPost.Location = New System.Drawing.Point(110, 226)
        Me.TextBoxPost.MaxLength = 100
        Me.TextBoxPost.Name = "TextBoxPost"
        Me.TextBoxPost.Size = New System.Drawing.Size(240, 20)
        Me.TextBoxPost.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.TextBoxPost, "Omschrijving van de begrotingspost")
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(13, 255)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(38, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Bedrag"
        '
        'TextBoxBedrag
        '
        Me.TextBoxBedrag.Location = New System.Drawing.Point(110, 252)
        Me.TextBoxBedrag.Name = "TextBoxBedrag"
        Me.TextBoxBedrag.Size = New System.Drawing.Size(100, 20)
        Me.TextBoxBedrag.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.TextBoxBedrag, "Bedrag van de begrotingspost voor het hele jaar of voor de eenmalige bijdrage")
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(13, 281)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(74, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Verdeelsleutel"
        '
        'ComboBoxVerdeelsleutel
        '
        Me.ComboBoxVerdeelsleutel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxVerdeelsleutel.FormattingEnabled = True
        Me.ComboBoxVerdeelsleutel.Location = New System.Drawing.Point(110, 278)
        Me.ComboBoxVerdeelsleutel.Name = "ComboBoxVerdeelsleutel"
        Me.ComboBoxVerdeelsleutel.Size = New System.Drawing.Size(240, 21)
        Me.ComboBoxVerdeelsleutel.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.ComboBoxVerdeelsleutel, "Kies de verdeelsleutel waarover deze post verdeeld wordt.")
        '
        'ButtonToevoegen
        '
        Me.ButtonToevoegen.Location = New System.Drawing.Point(16, 312)
        Me.ButtonToevoegen.Name = "ButtonToevoegen"
        Me.ButtonToevoegen.Size = New System.Drawing.Size(75, 23)
        Me.ButtonToevoegen.TabIndex = 8
        Me.ButtonToevoegen.Text = "Toevoegen"
        Me.ToolTip1.SetToolTip(Me.ButtonToevoegen, "Voeg de begrotingspost toe.")
        Me.ButtonToevoegen.UseVisualStyleBackColor = True
        '
        'ButtonWijzigen
        '
        Me.ButtonWijzigen.Location = New System.Drawing.Point(97, 312)
        Me.ButtonWijzigen.Name = "ButtonWijzigen"
        Me.ButtonWijzigen.Size = New System.Drawing.Size(75, 23)
        Me.ButtonWijzigen.TabIndex = 9
        Me.ButtonWijzigen.Text = "Wijzigen"
        Me.ToolTip1.SetToolTip(Me.ButtonWijzigen, "Sla de wijziging van de gekozen begrotingspost op.")
        Me.ButtonWijzigen.UseVisualStyleBackColor = True
        '
        'ButtonVerwijderen
        '
        Me.ButtonVerwijderen.Location = New System.Drawing.Point(178, 312)
        Me.ButtonVerwijderen.Name = "ButtonVerwijderen"
        Me.ButtonVerwijderen.Size = New System.Drawing.Size(75, 23)
        Me.ButtonVerwijderen.TabIndex = 10
        Me.ButtonVerwijderen.Text = "Verwijderen"
        Me.ToolTip1.SetToolTip(Me.ButtonVerwijderen, "Verwijder de gekozen begrotingspost.")
        Me.ButtonVerwijderen.UseVisualStyleBackColor = True
        '
        'ButtonBerekenen
        '
        Me.ButtonBerekenen.Location = New System.Drawing.Point(336, 312)
        Me.ButtonBerekenen.Name = "ButtonBerekenen"
        Me.ButtonBerekenen.Size = New System.Drawing.Size(120, 23)
        Me.ButtonBerekenen.TabIndex = 11
        Me.ButtonBerekenen.Text = "Bijdrage berekenen"
        Me.ToolTip1.SetToolTip(Me.ButtonBerekenen, "Bereken de bijdrage per appartement en eigenaar en sla deze op.")
        Me.ButtonBerekenen.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(13, 348)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(123, 13)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "Bijdrage per appartement"
        '
        'DataGridViewBijdrage
        '
        Me.DataGridViewBijdrage.AllowUserToAddRows = False
        Me.DataGridViewBijdrage.AllowUserToDeleteRows = False
        Me.DataGridViewBijdrage.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewBijdrage.Location = New System.Drawing.Point(16, 367)
        Me.DataGridViewBijdrage.Name = "DataGridViewBijdrage"
        Me.DataGridViewBijdrage.ReadOnly = True
        Me.DataGridViewBijdrage.Size = New System.Drawing.Size(440, 150)
        Me.DataGridViewBijdrage.TabIndex = 13
        Me.ToolTip1.SetToolTip(Me.DataGridViewBijdrage, "De berekende bijdrage per appartement")
        '
        'ButtonSluiten
        '
        Me.ButtonSluiten.Location = New System.Drawing.Point(381, 530)
        Me.ButtonSluiten.Name = "ButtonSluiten"
        Me.ButtonSluiten.Size = New System.Drawing.Size(75, 23)
        Me.ButtonSluiten.TabIndex = 14
        Me.ButtonSluiten.Text = "Sluiten"
        Me.ToolTip1.SetToolTip(Me.ButtonSluiten, "Verlaat dit scherm")
        Me.ButtonSluiten.UseVisualStyleBackColor = True
        '
        'FormBegroting
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(472, 566)
        Me.Controls.Add(Me.ButtonSluiten)
        Me.Controls.Add(Me.DataGridViewBijdrage)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.ButtonBerekenen)
        Me.Controls.Add(Me.ButtonVerwijderen)
        Me.Controls.Add(Me.ButtonWijzigen)
        Me.Controls.Add(Me.ButtonToevoegen)
        Me.Controls.Add(Me.ComboBoxVerdeelsleutel)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TextBoxBedrag)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TextBoxPost)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.DataGridViewBegroting)
        Me.Controls.Add(Me.LabelBegroting)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FormBegroting"
        Me.Text = "Financieel - Begroting"
        CType(Me.DataGridViewBegroting, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridViewBijdrage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabelBegroting As System.Windows.Forms.Label
    Friend WithEvents DataGridViewBegroting As System.Windows.Forms.DataGridView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBoxPost As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBoxBedrag As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxVerdeelsleutel As System.Windows.Forms.ComboBox
    Friend WithEvents ButtonToevoegen As System.Windows.Forms.Button
    Friend WithEvents ButtonWijzigen As System.Windows.Forms.Button
    Friend WithEvents ButtonVerwijderen As System.Windows.Forms.Button
    Friend WithEvents ButtonBerekenen As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents DataGridViewBijdrage As System.Windows.Forms.DataGridView
    Friend WithEvents ButtonSluiten As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
