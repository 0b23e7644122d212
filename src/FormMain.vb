''' <summary>
''' Main window that keeps the chosen bookkeeping year and opens the other screens from its menu. On
''' load it reads the multiple flag from the ini file, checks the licence and fills the year list.
''' get_boekjaren and the SelectedIndexChanged handler together keep boekjaar, boekjaarafgesloten
''' and the status label in step with the combo box. Screens tied to a year open only through
''' boekjaar_gekozen. Backup and restore close both shared connections first, and restore, like the
''' settings screen, is followed by a fresh read of the years.
''' </summary>
Public Class FormMain
    ''' <summary>
    ''' ".. S" while no year is chosen: FormInstellingen's guards compare with exactly this text.
    ''' Otherwise the year (Boekjaren column 0), which names the year's data file.
    ''' </summary>
    Public boekjaar As String = ".. S"
    ''' <summary>
    ''' True when the chosen year's status, column 3 of Boekjaren, reads exactly "Afgesloten"; it is
    ''' reset to False whenever the list is read again.
    ''' </summary>
    Public boekjaarafgesloten As Boolean = False

    Private Sub FormMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ini As New IniFile(Application.StartupPath & "\AppData\DataNieuw\vve.ini")
        ' Only the exact value ja switches on multivve; a missing file, section or key reads as ""
        ' and leaves it False.
        multivve = (ini.ReadValue("beheer", "multiple") = "ja")
        ' The licence is checked before any data is read; on failure the form closes and the year
        ' list is never filled.
        If Licence() = False Then
            Me.Close()
            Exit Sub
        End If
        get_boekjaren()
    End Sub

    ''' <summary>
    ''' Reads the years again, keeping the chosen one where it still exists.
    ''' </summary>
    Public Sub get_boekjaren()
        calling_routine = "(FormMain - get_boekjaren)"
        ' These shared fields are set before select_vve_record is called; the loop below then
        ' reads dtBoekjaren.
        sqlcmdtext = "SELECT * FROM Boekjaren ORDER BY Boekjaar"
        DBtabel = "Boekjaren"
        select_vve_record()
        ' Saved first, because clearing the items drops the selection.
        Dim gekozen As String = boekjaar
        ComboBoxBoekjaar.Items.Clear()
        For Each row As DataRow In dtBoekjaren.Rows
            ComboBoxBoekjaar.Items.Add(row.Item(0).ToString)
        Next
        ' The state is reset before reselecting, so a year that no longer exists, or the ".. S"
        ' placeholder, leaves no year chosen and an empty status.
        boekjaar = ".. S"
        boekjaarafgesloten = False
        LabelStatus.Text = ""
        ' When the saved year is still in the list this raises SelectedIndexChanged, which sets
        ' boekjaar, the closed flag and the label again; otherwise nothing is selected.
        ComboBoxBoekjaar.SelectedItem = gekozen
    End Sub

    Private Sub ComboBoxBoekjaar_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxBoekjaar.SelectedIndexChanged
        For Each row As DataRow In dtBoekjaren.Rows
            ' Matches on the shown text, so a selection with no matching row changes nothing;
            ' column 3 holds the year's status text.
            If row.Item(0).ToString = ComboBoxBoekjaar.Text Then
                boekjaar = row.Item(0).ToString
                boekjaarafgesloten = (row.Item(3).ToString = "Afgesloten")
                LabelStatus.Text = row.Item(3).ToString
            End If
        Next
    End Sub

    ''' <summary>
    ''' False, after FormInstellingen's message, while no year is chosen.
    ''' </summary>
    Private Function boekjaar_gekozen() As Boolean
        If boekjaar = ".. S" Then
            MsgBox("Er is geen boekjaar geselecteerd!")
            Return False
        End If
        Return True
    End Function

    Private Sub VvEGegevensToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VvEGegevensToolStripMenuItem.Click
        DialogVVEAlgemeen.ShowDialog()
    End Sub

    Private Sub AppartementenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AppartementenToolStripMenuItem.Click
        FormAppartementenLijst.ShowDialog()
    End Sub

    Private Sub BankrekeningenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BankrekeningenToolStripMenuItem.Click
        ' Only the year-bound screens go through boekjaar_gekozen; the rest open even with no year
        ' chosen.
        If boekjaar_gekozen() Then FormBankrekeningen.ShowDialog()
    End Sub

    Private Sub VerdeelsleutelsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VerdeelsleutelsToolStripMenuItem.Click
        FormVerdeelsleutels.ShowDialog()
    End Sub

    Private Sub ContractenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContractenToolStripMenuItem.Click
        FormContracten.ShowDialog()
    End Sub

    Private Sub EigendomsoverdrachtToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EigendomsoverdrachtToolStripMenuItem.Click
        If boekjaar_gekozen() Then FormEigendomsoverdracht.ShowDialog()
    End Sub

    Private Sub RelatiesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RelatiesToolStripMenuItem.Click
        FormRelatieOverzicht.ShowDialog()
    End Sub

    Private Sub BoekingenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoekingenToolStripMenuItem.Click
        If boekjaar_gekozen() Then FormBoekingen.ShowDialog()
    End Sub

    Private Sub OverzichtenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OverzichtenToolStripMenuItem.Click
        If boekjaar_gekozen() Then FormOverzichten.ShowDialog()
    End Sub

    Private Sub BegrotingToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BegrotingToolStripMenuItem.Click
        If Not boekjaar_gekozen() Then Exit Sub
        Dim keuze As System.Windows.Forms.DialogResult
        ' Retry means the payment date was not confirmed, so the choice is asked again.
        Do
            keuze = DialogBegrotingKeuze.ShowDialog()
        Loop While keuze = System.Windows.Forms.DialogResult.Retry
        ' Any result other than OK, such as Cancel, ends here without opening the budget.
        If keuze = System.Windows.Forms.DialogResult.OK Then FormBegroting.ShowDialog()
    End Sub

    Private Sub OnderhoudToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OnderhoudToolStripMenuItem.Click
        FormOnderhoud.ShowDialog()
    End Sub

    Private Sub ReparatiesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReparatiesToolStripMenuItem.Click
        FormReparaties.ShowDialog()
    End Sub

    ''' <summary>
    ''' The year tasks make a new year or close one, so the years are read again afterwards.
    ''' </summary>
    Private Sub InstellingenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InstellingenToolStripMenuItem.Click
        FormInstellingen.ShowDialog()
        ' Runs after the modal dialog closes, so a year closed there comes back with its new
        ' status.
        get_boekjaren()
    End Sub

    Private Sub CorrespondentieToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CorrespondentieToolStripMenuItem.Click
        If boekjaar_gekozen() Then FormCorrespondentie.ShowDialog()
    End Sub

    Private Sub BackupToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackupToolStripMenuItem.Click
        If FolderBrowserDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
        ' Both connections are closed first so the database files are released before Put_Data
        ' copies them to TargetBackupDir.
        connVVE.Close()
        connBoekjaar.Close()
        TargetBackupDir = FolderBrowserDialog1.SelectedPath
        Put_Data()
    End Sub

    Private Sub HerstelToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HerstelToolStripMenuItem.Click
        If FolderBrowserDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
        connVVE.Close()
        connBoekjaar.Close()
        BronBackupDir = FolderBrowserDialog1.SelectedPath
        ' After Get_Data the licence is checked again and the years are read again, so a year
        ' missing from the restored data is no longer chosen.
        Get_Data()
        If Licence() = False Then
            Me.Close()
            Exit Sub
        End If
        get_boekjaren()
    End Sub

    Private Sub LicentieResetToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LicentieResetToolStripMenuItem.Click
        If LicenceReset() = False Then Exit Sub
        ' The licence is checked again only after a successful reset; if it still fails the
        ' program closes.
        If Licence() = False Then Me.Close()
    End Sub
End Class
