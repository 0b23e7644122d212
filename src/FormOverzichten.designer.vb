<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormOverzichten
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormOverzichten))
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.ButtonJaarrekening = New System.Windows.Forms.Button()
        Me.LabelBoodschap = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ButtonBank = New System.Windows.Forms.Button()
        Me.ButtonKas = New System.Windows.Forms.Button()
        Me.ButtonInkoopfacturen = New System.Windows.Forms.Button()
        Me.ButtonServicekosten = New System.Windows.Forms.Button()
        Me.ButtonMemoriaal = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ButtonDebiteuren = New System.Windows.Forms.Button()
        Me.ButtonCrediteuren = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(12, 12)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(89, 23)
        Me.Button3.TabIndex = 2
        Me.Button3.Text = "Grootboek"
        Me.ToolTip1.SetToolTip(Me.Button3, "Open het scherm voor rekening overzicht.")
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(107, 46)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(156, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Overzicht Balans en Exploitatie."
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(107, 17)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(164, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Balans en Exploitatie rekeningen."
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(230, 275)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(75, 23)
        Me.Button4.TabIndex = 6
        Me.Button4.Text = "Sluiten"
        Me.ToolTip1.SetToolTip(Me.Button4, "Verlaat dit scherm.")
        Me.Button4.UseVisualStyleBackColor = True
        '
        'ButtonJaarrekening
        '
        Me.ButtonJaarrekening.Location = New System.Drawing.Point(12, 41)
        Me.ButtonJaarrekening.Name = "ButtonJaarrekening"
        Me.ButtonJaarrekening.Size = New System.Drawing.Size(89, 23)
        Me.ButtonJaarrekening.TabIndex = 7
        Me.ButtonJaarrekening.Text = "Jaarrekening"
        Me.ToolTip1.SetToolTip(Me.ButtonJaarrekening, "Maak de jaarrekening en open deze in MS Word.")
        Me.ButtonJaarrekening.UseVisualStyleBackColor = True
        '
        'LabelBoodschap
        '
        Me.LabelBoodschap.AutoSize = True
        Me.LabelBoodschap.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelBoodschap.ForeColor = System.Drawing.Color.Green
        Me.LabelBoodschap.Location = New System.Drawing.Point(9, 218)
        Me.LabelBoodschap.Name = "LabelBoodschap"
        Me.LabelBoodschap.Size = New System.Drawing.Size(0, 14)
        Me.LabelBoodschap.TabIndex = 9
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'BackgroundWorker1
        '
        Me.BackgroundWorker1.WorkerSupportsCancellation = True
        '
        'ButtonBank
        '
        Me.ButtonBank.Location = New System.Drawing.Point(12, 70)
        Me.ButtonBank.Name = "ButtonBank"
        Me.ButtonBank.Size = New System.Drawing.Size(89, 23)
        Me.ButtonBank.TabIndex = 10
        Me.ButtonBank.Text = "Bank/Giro"
        Me.ButtonBank.UseVisualStyleBackColor = True
        '
        'ButtonKas
        '
        Me.ButtonKas.Location = New System.Drawing.Point(12, 99)
        Me.ButtonKas.Name = "ButtonKas"
        Me.ButtonKas.Size = New System.Drawing.Size(89, 23)
        Me.ButtonKas.TabIndex = 11
        Me.ButtonKas.Text = "Kasboek"
        Me.ButtonKas.UseVisualStyleBackColor = True
        '
        'ButtonInkoopfacturen
        '
        Me.ButtonInkoopfacturen.Location = New System.Drawing.Point(12, 128)
        Me.ButtonInkoopfacturen.Name = "ButtonInkoopfacturen"
        Me.ButtonInkoopfacturen.Size = New System.Drawing.Size(89, 23)
        Me.ButtonInkoopfacturen.TabIndex = 12
        Me.ButtonInkoopfacturen.Text = "Inkoopfacturen"
        Me.ButtonInkoopfacturen.UseVisualStyleBackColor = True
        '
        'ButtonServicekosten
        '
        Me.ButtonServicekosten.Location = New System.Drawing.Point(12, 157)
        Me.ButtonServicekosten.Name = "ButtonServicekosten"
        Me.ButtonServicekosten.Size = New System.Drawing.Size(89, 23)
        Me.ButtonServicekosten.TabIndex = 13
        Me.ButtonServicekosten.Text = "Servicekosten"
        Me.ButtonServicekosten.UseVisualStyleBackColor = True
        '
        'ButtonMemoriaal
        '
        Me.ButtonMemoriaal.Location = New System.Drawing.Point(12, 186)
        Me.ButtonMemoriaal.Name = "ButtonMemoriaal"
        Me.ButtonMemoriaal.Size = New System.Drawing.Size(89, 23)
        Me.ButtonMemoriaal.TabIndex = 14
        Me.ButtonMemoriaal.Text = "Memoriaal"
        Me.ButtonMemoriaal.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(107, 75)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(165, 13)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "Boekingen Bank/Giro afschriften."
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(107, 104)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(106, 13)
        Me.Label4.TabIndex = 16
        Me.Label4.Text = "Boekingen Kasboek."
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(107, 133)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(135, 13)
        Me.Label5.TabIndex = 17
        Me.Label5.Text = "Boekingen inkoopfacturen."
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(107, 162)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(165, 13)
        Me.Label6.TabIndex = 18
        Me.Label6.Text = "Boekingen maandelijkse bijdrage."
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(107, 191)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(111, 13)
        Me.Label7.TabIndex = 19
        Me.Label7.Text = "Boekingen memoriaal."
        '
        'ButtonDebiteuren
        '
        Me.ButtonDebiteuren.Location = New System.Drawing.Point(12, 215)
        Me.ButtonDebiteuren.Name = "ButtonDebiteuren"
        Me.ButtonDebiteuren.Size = New System.Drawing.Size(89, 23)
        Me.ButtonDebiteuren.TabIndex = 20
        Me.ButtonDebiteuren.Text = "Debiteuren"
        Me.ButtonDebiteuren.UseVisualStyleBackColor = True
        Me.ButtonDebiteuren.Visible = False
        '
        'ButtonCrediteuren
        '
        Me.ButtonCrediteuren.Location = New System.Drawing.Point(13, 245)
        Me.ButtonCrediteuren.Name = "ButtonCrediteuren"
        Me.ButtonCrediteuren.Size = New System.Drawing.Size(88, 23)
        Me.ButtonCrediteuren.TabIndex = 21
        Me.ButtonCrediteuren.Text = "Crediteuren"
        Me.ButtonCrediteuren.UseVisualStyleBackColor = True
        Me.ButtonCrediteuren.Visible = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(107, 220)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(108, 13)
        Me.Label8.TabIndex = 22
        Me.Label8.Text = "Debiteuren overzicht."
        Me.Label8.Visible = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(107, 250)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(110, 13)
        Me.Label9.TabIndex = 23
        Me.Label9.Text = "Crediteuren overzicht."
        Me.Label9.Visible = False
        '
        'FormOverzichten
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(317, 310)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.ButtonCrediteuren)
        Me.Controls.Add(Me.ButtonDebiteuren)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ButtonMemoriaal)
        Me.Controls.Add(Me.ButtonServicekosten)
        Me.Controls.Add(Me.ButtonInkoopfacturen)
        Me.Controls.Add(Me.ButtonKas)
        Me.Controls.Add(Me.ButtonBank)
        Me.Controls.Add(Me.LabelBoodschap)
        Me.Controls.Add(Me.ButtonJaarrekening)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button3)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FormOverzichten"
        Me.Text = "Financieel - Overzichten"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents ButtonJaarrekening As System.Windows.Forms.Button
    Friend WithEvents LabelBoodschap As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ButtonBank As System.Windows.Forms.Button
    Friend WithEvents ButtonKas As System.Windows.Forms.Button
    Friend WithEvents ButtonInkoopfacturen As System.Windows.Forms.Button
    Friend WithEvents ButtonServicekosten As System.Windows.Forms.Button
    Friend WithEvents ButtonMemoriaal As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ButtonDebiteuren As System.Windows.Forms.Button
    Friend WithEvents ButtonCrediteuren As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
End Class
