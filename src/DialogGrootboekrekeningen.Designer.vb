<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialogGrootboekrekeningen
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DialogGrootboekrekeningen))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GrootboekrekeningenDataGridView = New System.Windows.Forms.DataGridView()
        Me.GBKaartenDataGridView = New System.Windows.Forms.DataGridView()
        Me.ButtonAfdrukken = New System.Windows.Forms.Button()
        Me.LabelAfdrukken = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.LabelBoodschap = New System.Windows.Forms.Label()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.GrootboekrekeningenDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GBKaartenDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(450, 421)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Sluiten"
        Me.ToolTip1.SetToolTip(Me.Cancel_Button, "Verlaat dit scherm.")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(25, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(140, 16)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Rekening overzicht"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(25, 235)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(82, 16)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Boekingen"
        '
        'GrootboekrekeningenDataGridView
        '
        Me.GrootboekrekeningenDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GrootboekrekeningenDataGridView.Location = New System.Drawing.Point(25, 32)
        Me.GrootboekrekeningenDataGridView.Name = "GrootboekrekeningenDataGridView"
        Me.GrootboekrekeningenDataGridView.ReadOnly = True
        Me.GrootboekrekeningenDataGridView.Size = New System.Drawing.Size(558, 195)
        Me.GrootboekrekeningenDataGridView.TabIndex = 17
        Me.ToolTip1.SetToolTip(Me.GrootboekrekeningenDataGridView, "Kies een rekening om de boekingen zichtbaar te maken.")
        '
        'GBKaartenDataGridView
        '
        Me.GBKaartenDataGridView.AllowUserToAddRows = False
        Me.GBKaartenDataGridView.AllowUserToDeleteRows = False
        Me.GBKaartenDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GBKaartenDataGridView.Location = New System.Drawing.Point(25, 254)
        Me.GBKaartenDataGridView.Name = "GBKaartenDataGridView"
        Me.GBKaartenDataGridView.ReadOnly = True
        Me.GBKaartenDataGridView.Size = New System.Drawing.Size(558, 150)
        Me.GBKaartenDataGridView.TabIndex = 18
        '
        'ButtonAfdrukken
        '
        Me.ButtonAfdrukken.Location = New System.Drawing.Point(25, 416)
        Me.ButtonAfdrukken.Name = "ButtonAfdrukken"
        Me.ButtonAfdrukken.Size = New System.Drawing.Size(75, 23)
        Me.ButtonAfdrukken.TabIndex = 19
        Me.ButtonAfdrukken.Text = "Afdrukken"
        Me.ToolTip1.SetToolTip(Me.ButtonAfdrukken, "Maakt een MS Word document dat afgedrukt en opgeslagen kan worden.")
        Me.ButtonAfdrukken.UseVisualStyleBackColor = True
        '
        'LabelAfdrukken
        '
        Me.LabelAfdrukken.AutoSize = True
        Me.LabelAfdrukken.Location = New System.Drawing.Point(106, 421)
        Me.LabelAfdrukken.Name = "LabelAfdrukken"
        Me.LabelAfdrukken.Size = New System.Drawing.Size(262, 13)
        Me.LabelAfdrukken.TabIndex = 20
        Me.LabelAfdrukken.Text = "Boekingen van de geselecteerde rekening afdrukken."
        '
        'LabelBoodschap
        '
        Me.LabelBoodschap.AutoSize = True
        Me.LabelBoodschap.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelBoodschap.ForeColor = System.Drawing.Color.Green
        Me.LabelBoodschap.Location = New System.Drawing.Point(106, 440)
        Me.LabelBoodschap.Name = "LabelBoodschap"
        Me.LabelBoodschap.Size = New System.Drawing.Size(0, 14)
        Me.LabelBoodschap.TabIndex = 22
        '
        'BackgroundWorker1
        '
        Me.BackgroundWorker1.WorkerSupportsCancellation = True
        '
        'DialogGrootboekrekeningen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(608, 462)
        Me.Controls.Add(Me.LabelBoodschap)
        Me.Controls.Add(Me.LabelAfdrukken)
        Me.Controls.Add(Me.ButtonAfdrukken)
        Me.Controls.Add(Me.GBKaartenDataGridView)
        Me.Controls.Add(Me.GrootboekrekeningenDataGridView)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DialogGrootboekrekeningen"
        Me.ShowInTaskbar = False
        Me.Text = "Financieel  - Overzichten - Grootboekrekeningen"
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.GrootboekrekeningenDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GBKaartenDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GrootboekrekeningenDataGridView As System.Windows.Forms.DataGridView
    Friend WithEvents GBKaartenDataGridView As System.Windows.Forms.DataGridView
    Friend WithEvents ButtonAfdrukken As System.Windows.Forms.Button
    Friend WithEvents LabelAfdrukken As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents LabelBoodschap As System.Windows.Forms.Label
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
