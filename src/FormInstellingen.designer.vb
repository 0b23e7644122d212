<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormInstellingen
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormInstellingen))
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.Button8 = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Button3 = New System.Windows.Forms.Button
        Me.ButtonGrootboekschema = New System.Windows.Forms.Button
        Me.ButtonBoekjaar = New System.Windows.Forms.Button
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.Button9 = New System.Windows.Forms.Button
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Button7 = New System.Windows.Forms.Button
        Me.Button6 = New System.Windows.Forms.Button
        Me.ButtonExplResultaat = New System.Windows.Forms.Button
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(12, 29)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(513, 223)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.Gainsboro
        Me.TabPage1.Controls.Add(Me.Button8)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.Button3)
        Me.TabPage1.Controls.Add(Me.ButtonGrootboekschema)
        Me.TabPage1.Controls.Add(Me.ButtonBoekjaar)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(505, 197)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Jaarbegin"
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(424, 168)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(75, 23)
        Me.Button8.TabIndex = 6
        Me.Button8.Text = "Sluiten"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(134, 87)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(313, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Beginbalans  invoeren of aanmaken op basis van vorig boekjaar."
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(134, 58)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(264, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Grootboekschema en rekeningen bestand aanpassen."
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(134, 29)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(137, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Nieuw boekjaar aanmaken."
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(7, 82)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(121, 23)
        Me.Button3.TabIndex = 2
        Me.Button3.Text = "Beginbalans"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'ButtonGrootboekschema
        '
        Me.ButtonGrootboekschema.Location = New System.Drawing.Point(7, 53)
        Me.ButtonGrootboekschema.Name = "ButtonGrootboekschema"
        Me.ButtonGrootboekschema.Size = New System.Drawing.Size(120, 23)
        Me.ButtonGrootboekschema.TabIndex = 1
        Me.ButtonGrootboekschema.Text = "Grootboekschema"
        Me.ButtonGrootboekschema.UseVisualStyleBackColor = True
        '
        'ButtonBoekjaar
        '
        Me.ButtonBoekjaar.Location = New System.Drawing.Point(7, 24)
        Me.ButtonBoekjaar.Name = "ButtonBoekjaar"
        Me.ButtonBoekjaar.Size = New System.Drawing.Size(120, 23)
        Me.ButtonBoekjaar.TabIndex = 0
        Me.ButtonBoekjaar.Text = "Boekjaar"
        Me.ButtonBoekjaar.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.Gainsboro
        Me.TabPage2.Controls.Add(Me.Button9)
        Me.TabPage2.Controls.Add(Me.Label7)
        Me.TabPage2.Controls.Add(Me.Label6)
        Me.TabPage2.Controls.Add(Me.Label5)
        Me.TabPage2.Controls.Add(Me.Button7)
        Me.TabPage2.Controls.Add(Me.Button6)
        Me.TabPage2.Controls.Add(Me.ButtonExplResultaat)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(505, 197)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Jaareinde"
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(424, 168)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(75, 23)
        Me.Button9.TabIndex = 8
        Me.Button9.Text = "Sluiten"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(136, 115)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(299, 13)
        Me.Label7.TabIndex = 7
        Me.Label7.Text = "Bereken het aandeel reservefonds per appartementseigenaar."
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(136, 85)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(194, 13)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "Het boekjaar wordt definitief afgesloten."
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(136, 55)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(226, 13)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "Boek het exploitatieresultaat van het boekjaar."
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(7, 110)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(123, 23)
        Me.Button7.TabIndex = 3
        Me.Button7.Text = "Aandeel reservefonds"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(7, 80)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(123, 23)
        Me.Button6.TabIndex = 2
        Me.Button6.Text = "Boekjaar afsluiten"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'ButtonExplResultaat
        '
        Me.ButtonExplResultaat.Location = New System.Drawing.Point(7, 50)
        Me.ButtonExplResultaat.Name = "ButtonExplResultaat"
        Me.ButtonExplResultaat.Size = New System.Drawing.Size(123, 23)
        Me.ButtonExplResultaat.TabIndex = 1
        Me.ButtonExplResultaat.Text = "Exploitatieresultaat"
        Me.ButtonExplResultaat.UseVisualStyleBackColor = True
        '
        'FormInstellingen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(537, 264)
        Me.Controls.Add(Me.TabControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FormInstellingen"
        Me.Text = "Financieel  -  Instellingen"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents ButtonGrootboekschema As System.Windows.Forms.Button
    Friend WithEvents ButtonBoekjaar As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents ButtonExplResultaat As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
End Class
