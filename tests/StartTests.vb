''' <summary>
''' Drives the program from fresh data files. Each test runs FormMain and its menu on the UI thread
''' through Run, then checks the licence written to VvEAlgemeen, the message box texts kept in
''' Messages, the chosen year, the program's query helpers and IniFile. xUnit builds a new instance
''' for each test, so the constructor's FreshData call means no test sees the rows, year files or
''' queued answers that another one left behind.
''' </summary>
Public Class StartTests
    Public Sub New()
        FreshData()
    End Sub

    <Fact>
    Public Sub Fresh_install_starts_on_a_30_day_trial()
        ' Showing FormMain on fresh data is what the test expects to write the trial licence read
        ' on the next line. Ui's timer answers the box this raises with OK and keeps its text in
        ' Messages.
        Run(Sub() Program.FormMain.Show())
        Dim licentie = Vve("SELECT Licentie FROM VvEAlgemeen").Rows(0)(0).ToString
        ' The expected value is T followed by the month, four-digit year and day of the date 30
        ' days from now. It is built the same way here, so it is not a fixed text.
        Assert.Equal("T" & Format(DateAdd(DateInterval.Day, 30, Now), "MMyyyydd"), licentie)
        ' The predicate only needs the message to hold this phrase, so the wording around it may
        ' change.
        Assert.Contains(Messages, Function(m) m.Contains("tijdelijke licentie met een geldigheid van 30 dagen"))
        ' Visible is read inside Run because default instances are per thread. From the test
        ' thread, Program.FormMain would give a different, unshown instance.
        Run(Sub() Assert.True(Program.FormMain.Visible))
    End Sub

    <Fact>
    Public Sub Expired_trial_ends_the_program()
        ' A trial licence in the same T plus MMyyyydd layout, dated two days back, so it has
        ' already expired when FormMain starts.
        Vve("UPDATE VvEAlgemeen SET Licentie = 'T" & Format(DateAdd(DateInterval.Day, -2, Now), "MMyyyydd") & "'")
        Run(Sub()
                Dim main = Program.FormMain
                main.Show()
                ' Lets queued window messages, such as a close, be processed before Visible is
                ' read.
                Application.DoEvents()
                Assert.False(main.Visible)
            End Sub)
        ' An exact match, unlike the fresh-install test, so any change to this box's wording fails
        ' the test.
        Assert.Contains("De geldigheid van de tijdelijke licentie is verlopen.", Messages)
    End Sub

    <Fact>
    Public Sub Choosing_a_year_sets_boekjaar_and_whether_it_is_closed()
        ' Two years, one closed and one running, so both values of boekjaarafgesloten can be
        ' checked.
        Vve("INSERT INTO Boekjaren VALUES ('2024','01-01-2024','12','Afgesloten'), ('2025','01-01-2025','12','Lopend (actief)')")
        Run(Sub()
                Program.FormMain.Show()
                ' Clicked before any year is chosen, the item is expected only to warn. The timer
                ' answers the warning with OK, so PerformClick returns.
                Program.FormMain.BankrekeningenToolStripMenuItem.PerformClick()
                Assert.Contains("Er is geen boekjaar geselecteerd!", Messages)
                ' Setting SelectedItem raises the combo's change event during this call, so the
                ' asserts that follow read the state straight away, without DoEvents.
                Program.FormMain.ComboBoxBoekjaar.SelectedItem = "2024"
                Assert.Equal("2024", Program.FormMain.boekjaar)
                Assert.True(Program.FormMain.boekjaarafgesloten)
                ' Switching to the running year checks that the closed flag is reset, not only
                ' set.
                Program.FormMain.ComboBoxBoekjaar.SelectedItem = "2025"
                Assert.Equal("2025", Program.FormMain.boekjaar)
                Assert.False(Program.FormMain.boekjaarafgesloten)
            End Sub)
    End Sub

    <Fact>
    Public Sub Queries_run_the_T_SQL_the_code_holds()
        Run(Sub()
                ' The program's helpers take no arguments and work from these globals, so both are
                ' set before each call. The unquoted 0800 and the missing space before ORDER BY
                ' are kept as the test's subject.
                sqlcmdtext = "SELECT * FROM Grootboekschema WHERE RekeningNummer =0800ORDER BY RekeningNummer"
                DBtabel = "Grootboekschema"
                select_vve_record()
                ' One row is expected, because the fresh Grootboekschema holds account 0800.
                Assert.Equal(1, dtGrootboekschema.Rows.Count)
                sqlcmdtext = "DELETE Grootboekschema WHERE RekeningNummer =0800"
                DBtabel = "Grootboekschema"
                delete_vve_record()
                ' FreshData sets querie_ok back to True, so True here shows only that the delete
                ' did not clear it.
                Assert.True(querie_ok)
            End Sub)
        ' Read back through Ui's own SQLite connection, with the number quoted, so this check does
        ' not depend on the program's query path.
        Assert.Equal(0, Vve("SELECT * FROM Grootboekschema WHERE RekeningNummer = '0800'").Rows.Count)
    End Sub

    <Fact>
    Public Sub IniFile_reads_back_what_it_wrote_and_nothing_for_a_blank_value()
        ' GetTempFileName creates an empty file, so the first write goes into an existing, empty
        ' ini file.
        Dim path = IO.Path.GetTempFileName()
        Dim ini As New IniFile(path)
        ini.WriteValue("beheer", "multiple", "ja")
        ' A value of a single space, which the asserts below expect to read back as empty.
        ini.WriteValue("Tegenrekening", "NL01BANK0123456789", " ")
        ' A second write to the same key must replace the earlier value rather than add another
        ' entry.
        ini.WriteValue("beheer", "multiple", "nee")
        Assert.Equal("nee", ini.ReadValue("beheer", "multiple"))
        Assert.Equal("", ini.ReadValue("Tegenrekening", "NL01BANK0123456789"))
        ' A missing section and a missing file both read as an empty string rather than throwing.
        Assert.Equal("", ini.ReadValue("geen", "multiple"))
        Assert.Equal("", New IniFile(path & ".missing").ReadValue("beheer", "multiple"))
    End Sub
End Class

''' <summary>
''' Drives FormMain's menu items on fresh data: opening each screen, backup and restore, and licence
''' reset.
''' </summary>
Public Class MenuTests
    Public Sub New()
        FreshData()
    End Sub

    <Fact>
    Public Sub The_menu_opens_each_screen()
        Vve("INSERT INTO Boekjaren VALUES ('2025','01-01-2025','12','Lopend (actief)')")
        ' Copies the template year file so that a data file exists for the year inserted above.
        ' File.Copy throws if 2025.sdf is already there, which FreshData's empty Data folder
        ' prevents.
        IO.File.Copy(Application.StartupPath & "/AppData/DataNieuw/Boekjaar.sdf", Application.StartupPath & "/AppData/Data/2025.sdf")
        Dim opened As New List(Of String)
        ' Each modal form that is not a message box is recorded by its caption and closed at once,
        ' so PerformClick returns and the loop moves on to the next item.
        Handler = Sub(f)
                      opened.Add(f.Text)
                      f.Close()
                  End Sub
        Run(Sub()
                Program.FormMain.Show()
                Program.FormMain.ComboBoxBoekjaar.SelectedItem = "2025"
                For Each menu As ToolStripMenuItem In Program.FormMain.MenuStrip1.Items
                    For Each item As ToolStripItem In menu.DropDownItems
                        ' Items under Beheer are not clicked here, so the list below holds only
                        ' the other menus' screens.
                        If menu.Text <> "Beheer" Then item.PerformClick()
                    Next
                Next
            End Sub)
        ' Only the trial-licence message may appear, so no screen may raise a box when it opens
        ' for a year with an empty data file.
        Assert.Equal({"Dit programma draait onder een tijdelijke licentie met een geldigheid van 30 dagen."}, Messages.ToArray())
        ' The order follows the menus and their items as they were clicked. The double spaces in
        ' some captions are part of the forms' texts and must match exactly.
        Assert.Equal({"Administratief  - VvE-Gegevens - Algemeen", "Administratief - VvE Gegevens - Appartementen",
                      "Administratief  - VvE-Gegevens - Bankrekeningen", "Administratief - VvE-Gegevens - Verdeelsleutels",
                      "Administratief  - Contracten en verzekeringen", "Administratief - Eigendomsoverdracht", "Administratief - Relatieoverzicht",
                      "Financieel - Boekingen", "Financieel - Selectie - Begroting", "Financieel - Overzichten", "Financieel  -  Instellingen",
                      "Technisch  - Onderhoud", "Technisch - Reparaties"}, opened.ToArray())
    End Sub

    <Fact>
    Public Sub Back_up_to_a_folder_and_restore_from_it()
        ' A fixed folder under the temp path, emptied first, so a file left from an earlier run
        ' cannot make the existence check pass.
        Dim map = IO.Path.Combine(IO.Path.GetTempPath(), "vve-backup-test")
        If IO.Directory.Exists(map) Then IO.Directory.Delete(map, True)
        IO.Directory.CreateDirectory(map)
        ' Every modal form that opens is given DialogResult OK, which closes it. The folder is set
        ' on FolderBrowserDialog1 beforehand.
        Handler = Sub(f) f.DialogResult = DialogResult.OK
        Run(Sub()
                Program.FormMain.Show()
                Program.FormMain.FolderBrowserDialog1.SelectedPath = map
                Program.FormMain.BackupToolStripMenuItem.PerformClick()
            End Sub)
        Assert.True(IO.File.Exists(IO.Path.Combine(map, "VVE.sdf")))
        ' A row added after the backup, so that zero rows after the restore show the backed-up
        ' file was put back.
        Vve("INSERT INTO Boekjaren VALUES ('2025','01-01-2025','12','Lopend (actief)')")
        ' The restore uses the handler that is still set, so its dialogs are answered OK as well.
        Run(Sub() Program.FormMain.HerstelToolStripMenuItem.PerformClick())
        Assert.Equal(0, Vve("SELECT * FROM Boekjaren").Rows.Count)
    End Sub

    <Fact>
    Public Sub Licence_reset_asks_the_licence_data_again()
        ' Every modal form that opens is closed without input.
        Handler = Sub(f) f.Close()
        Run(Sub()
                Program.FormMain.Show()
                Program.FormMain.LicentieResetToolStripMenuItem.PerformClick()
                ' Lets the close be processed before Visible is read.
                Application.DoEvents()
                Assert.False(Program.FormMain.Visible)
            End Sub)
        ' T0 is the licence value expected after a reset, in place of a dated trial licence.
        Assert.Equal("T0", Vve("SELECT Licentie FROM VvEAlgemeen").Rows(0)(0))
        Assert.Contains(Messages, Function(m) m.StartsWith("Er heeft een reset plaatsgevonden"))
    End Sub
End Class
