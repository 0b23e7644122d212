<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMain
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMain))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.AdministratiefToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VvEGegevensToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AppartementenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BankrekeningenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VerdeelsleutelsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContractenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EigendomsoverdrachtToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RelatiesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FinancieelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BoekingenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BegrotingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OverzichtenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InstellingenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TechnischToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OnderhoudToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReparatiesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CorrespondentieToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BeheerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BackupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HerstelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LicentieResetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ComboBoxBoekjaar = New System.Windows.Forms.ComboBox()
        Me.LabelStatus = New System.Windows.Forms.Label()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AdministratiefToolStripMenuItem, Me.FinancieelToolStripMenuItem, Me.TechnischToolStripMenuItem, Me.CorrespondentieToolStripMenuItem, Me.BeheerToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(484, 24)
        Me.MenuStrip1.TabIndex = 0
        '
        'AdministratiefToolStripMenuItem
        '
        Me.AdministratiefToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.VvEGegevensToolStripMenuItem, Me.AppartementenToolStripMenuItem, Me.BankrekeningenToolStripMenuItem, Me.VerdeelsleutelsToolStripMenuItem, Me.ContractenToolStripMenuItem, Me.EigendomsoverdrachtToolStripMenuItem, Me.RelatiesToolStripMenuItem})
        Me.AdministratiefToolStripMenuItem.Name = "AdministratiefToolStripMenuItem"
        Me.AdministratiefToolStripMenuItem.Text = "Administratief"
        '
        'VvEGegevensToolStripMenuItem
        '
        Me.VvEGegevensToolStripMenuItem.Name = "VvEGegevensToolStripMenuItem"
        Me.VvEGegevensToolStripMenuItem.Text = "VvE-Gegevens algemeen"
        '
        'AppartementenToolStripMenuItem
        '
        Me.AppartementenToolStripMenuItem.Name = "AppartementenToolStripMenuItem"
        Me.AppartementenToolStripMenuItem.Text = "Appartementen"
        '
        'BankrekeningenToolStripMenuItem
        '
        Me.BankrekeningenToolStripMenuItem.Name = "BankrekeningenToolStripMenuItem"
        Me.BankrekeningenToolStripMenuItem.Text = "Bankrekeningen"
        '
        'VerdeelsleutelsToolStripMenuItem
        '
        Me.VerdeelsleutelsToolStripMenuItem.Name = "VerdeelsleutelsToolStripMenuItem"
        Me.VerdeelsleutelsToolStripMenuItem.Text = "Verdeelsleutels"
        '
        'ContractenToolStripMenuItem
        '
        Me.ContractenToolStripMenuItem.Name = "ContractenToolStripMenuItem"
        Me.ContractenToolStripMenuItem.Text = "Contracten en verzekeringen"
        '
        'EigendomsoverdrachtToolStripMenuItem
        '
        Me.EigendomsoverdrachtToolStripMenuItem.Name = "EigendomsoverdrachtToolStripMenuItem"
        Me.EigendomsoverdrachtToolStripMenuItem.Text = "Eigendomsoverdracht"
        '
        'RelatiesToolStripMenuItem
        '
        Me.RelatiesToolStripMenuItem.Name = "RelatiesToolStripMenuItem"
        Me.RelatiesToolStripMenuItem.Text = "Relaties"
        '
        'FinancieelToolStripMenuItem
        '
        Me.FinancieelToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BoekingenToolStripMenuItem, Me.BegrotingToolStripMenuItem, Me.OverzichtenToolStripMenuItem, Me.InstellingenToolStripMenuItem})
        Me.FinancieelToolStripMenuItem.Name = "FinancieelToolStripMenuItem"
        Me.FinancieelToolStripMenuItem.Text = "Financieel"
        '
        'BoekingenToolStripMenuItem
        '
        Me.BoekingenToolStripMenuItem.Name = "BoekingenToolStripMenuItem"
        Me.BoekingenToolStripMenuItem.Text = "Boekingen"
        '
        'BegrotingToolStripMenuItem
        '
        Me.BegrotingToolStripMenuItem.Name = "BegrotingToolStripMenuItem"
        Me.BegrotingToolStripMenuItem.Text = "Begroting"
        '
        'OverzichtenToolStripMenuItem
        '
        Me.OverzichtenToolStripMenuItem.Name = "OverzichtenToolStripMenuItem"
        Me.OverzichtenToolStripMenuItem.Text = "Overzichten"
        '
        'InstellingenToolStripMenuItem
        '
        Me.InstellingenToolStripMenuItem.Name = "InstellingenToolStripMenuItem"
        Me.InstellingenToolStripMenuItem.Text = "Instellingen"
        '
        'TechnischToolStripMenuItem
        '
        Me.TechnischToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OnderhoudToolStripMenuItem, Me.ReparatiesToolStripMenuItem})
        Me.TechnischToolStripMenuItem.Name = "TechnischToolStripMenuItem"
        Me.TechnischToolStripMenuItem.Text = "Technisch"
        '
        'OnderhoudToolStripMenuItem
        '
        Me.OnderhoudToolStripMenuItem.Name = "OnderhoudToolStripMenuItem"
        Me.OnderhoudToolStripMenuItem.Text = "Onderhoud"
        '
        'ReparatiesToolStripMenuItem
        '
        Me.ReparatiesToolStripMenuItem.Name = "ReparatiesToolStripMenuItem"
        Me.ReparatiesToolStripMenuItem.Text = "Reparaties"
        '
        'CorrespondentieToolStripMenuItem
        '
        Me.CorrespondentieToolStripMenuItem.Name = "CorrespondentieToolStripMenuItem"
        Me.CorrespondentieToolStripMenuItem.Text = "Correspondentie"
        '
        'BeheerToolStripMenuItem
        '
        Me.BeheerToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BackupToolStripMenuItem, Me.HerstelToolStripMenuItem, Me.LicentieResetToolStripMenuItem})
        Me.BeheerToolStripMenuItem.Name = "BeheerToolStripMenuItem"
        Me.BeheerToolStripMenuItem.Text = "Beheer"
        '
        'BackupToolStripMenuItem
        '
        Me.BackupToolStripMenuItem.Name = "BackupToolStripMenuItem"
        Me.BackupToolStripMenuItem.Text = "Back-up maken"
        '
        'HerstelToolStripMenuItem
        '
        Me.HerstelToolStripMenuItem.Name = "HerstelToolStripMenuItem"
        Me.HerstelToolStripMenuItem.Text = "Back-up terugzetten"
        '
        'LicentieResetToolStripMenuItem
        '
        Me.LicentieResetToolStripMenuItem.Name = "LicentieResetToolStripMenuItem"
        Me.LicentieResetToolStripMenuItem.Text = "Licentie reset"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 43)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Boekjaar :"
        '
        'ComboBoxBoekjaar
        '
        Me.ComboBoxBoekjaar.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxBoekjaar.FormattingEnabled = True
        Me.ComboBoxBoekjaar.Location = New System.Drawing.Point(80, 40)
        Me.ComboBoxBoekjaar.Name = "ComboBoxBoekjaar"
        Me.ComboBoxBoekjaar.Size = New System.Drawing.Size(121, 21)
        Me.ComboBoxBoekjaar.TabIndex = 2
        '
        'LabelStatus
        '
        Me.LabelStatus.AutoSize = True
        Me.LabelStatus.Location = New System.Drawing.Point(215, 43)
        Me.LabelStatus.Name = "LabelStatus"
        Me.LabelStatus.Size = New System.Drawing.Size(0, 13)
        Me.LabelStatus.TabIndex = 3
        '
        'FormMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(484, 161)
        Me.Controls.Add(Me.LabelStatus)
        Me.Controls.Add(Me.ComboBoxBoekjaar)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "FormMain"
        Me.Text = "VvE Administratie"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents AdministratiefToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VvEGegevensToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AppartementenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BankrekeningenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VerdeelsleutelsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContractenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EigendomsoverdrachtToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RelatiesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FinancieelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BoekingenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BegrotingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OverzichtenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InstellingenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CorrespondentieToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TechnischToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OnderhoudToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReparatiesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BeheerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BackupToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HerstelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LicentieResetToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxBoekjaar As System.Windows.Forms.ComboBox
    Friend WithEvents LabelStatus As System.Windows.Forms.Label
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
End Class
