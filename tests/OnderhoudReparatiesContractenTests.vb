''' <summary>
''' Technisch - Onderhoud and Reparaties (new, change, print to WordPad) and Administratief -
''' Contracten en verzekeringen (new, change, delete), opened from FormMain's menu.
''' </summary>
Public Class OnderhoudReparatiesContractenTests
    Public Sub New()
        ' Every test starts from FreshData, then sets up PATH and clears the print files.
        FreshData()
        ' Process.Start("wordpad.exe", path) searches PATH: put the stand-in in stubs/bin on it,
        ' as the README's start command does.
        Dim map = New IO.DirectoryInfo(Application.StartupPath)
        ' Walks up from the startup folder to the first folder that holds stubs/bin.
        Do Until IO.Directory.Exists(IO.Path.Combine(map.FullName, "stubs", "bin"))
            map = map.Parent
        Loop
        Dim stubs = IO.Path.Combine(map.FullName, "stubs", "bin")
        ' xUnit makes a new instance for every test, so this check keeps the folder from being put
        ' before PATH again each time.
        If Not Environment.GetEnvironmentVariable("PATH").StartsWith(stubs) Then
            Environment.SetEnvironmentVariable("PATH", stubs & IO.Path.PathSeparator & Environment.GetEnvironmentVariable("PATH"))
        End If
        ' The print tests read these files from the temp folder, so clearing them means only this
        ' test's print is read; File.Delete on a missing file does not throw.
        For Each lijst In {"onderhoud.txt", "reparaties.txt"}
            IO.File.Delete(IO.Path.Combine(IO.Path.GetTempPath(), lijst))
        Next
    End Sub

    ''' <summary>
    ''' Opens a screen from FormMain's menu, runs body on it and closes it; what body throws is
    ''' thrown here.
    ''' </summary>
    Private Shared Sub Scherm(Of T As Form)(ByVal item As Func(Of FormMain, ToolStripMenuItem), ByVal body As Action(Of T))
        ' fout carries the body's failure out of the posted call; scherm holds the first form the
        ' handler was given.
        Dim fout As Exception = Nothing, scherm As Form = Nothing
        ' The body runs once, after the timer's tick that found the screen, so that the timer
        ' answers the message boxes the body brings up.
        Handler = Sub(f)
                      ' Only the first form, the one the menu opens, gets the body; later forms
                      ' pass by.
                      If scherm IsNot Nothing Then Exit Sub
                      scherm = f
                      f.BeginInvoke(Sub()
                                        Try
                                            body(CType(f, T))
                                        Catch ex As Exception
                                            fout = ex
                                        Finally
                                            ' Closing in Finally lets the menu click return
                                            ' whether the body passed or threw.
                                            f.Close()
                                        End Try
                                    End Sub)
                  End Sub
        ' item picks which of FormMain's menu entries is clicked; the body then runs from the
        ' handler above.
        Run(Sub()
                Program.FormMain.Show()
                item(Program.FormMain).PerformClick()
                ' Disposed here, it lets go of the message boxes it owned; left to the finalizer
                ' at the end of the run, those would lay it out again on another thread.
                scherm.Dispose()
            End Sub)
        ' ExceptionDispatchInfo throws the body's exception with its own stack trace, so a failed
        ' Assert inside the body reports as itself.
        If fout IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(fout).Throw()
    End Sub

    <Fact>
    Public Sub Onderhoud_nieuw_wijzigen_en_printen()
        ' The record already there takes ID 1, so the one saved in the body gets ID 2 and row 1 of
        ' the grid.
        Vve("INSERT INTO Onderhoud (Plandatum, SoortWerk, Status, Omschrijving) VALUES ('01-03-2025', 'Dakbedekking', 'Uitgevoerd', 'Dak inspecteren')")
        Scherm(Of FormOnderhoud)(Function(m) m.OnderhoudToolStripMenuItem,
            Sub(o)
                o.MaskedTextBoxPlanDatum.Text = "01-06-2025"
                o.ComboBoxSoortWerk.SelectedItem = "Schilderwerk"
                o.ComboBoxStatus.SelectedItem = "Opgevoerd"
                o.TextBoxOmschrijving.Text = "Kozijnen schilderen"
                o.TextBoxUitvoeringDoor.Text = "Schildersbedrijf Bos"
                o.ButtonOpslaan.PerformClick()
                ' Row 1 loads the new record; its status becomes an appointment with a date, saved
                ' over the same record.
                ClickCell(o.DataGridViewOnderhoud, 1)
                o.ComboBoxStatus.SelectedItem = "Afspraak"
                o.MaskedTextBoxAfspraak.Text = "15-05-2025"
                o.ButtonWijzigen.PerformClick()
                ' Print writes all records to onderhoud.txt in the temp folder, read back below.
                o.ButtonPrint.PerformClick()
            End Sub)
        Dim rij = Vve("SELECT * FROM Onderhoud WHERE ID = 2").Rows(0)
        ' Column 10 holds the appointment date, and the ID is compared as text.
        Assert.Equal({"2", "01-06-2025", "Schilderwerk", "Afspraak", "Kozijnen schilderen", "Schildersbedrijf Bos", "15-05-2025"},
                     {rij(0).ToString, rij(1), rij(2), rij(3), rij(4), rij(5), rij(10)})
        ' The whole message list, from the licence notice the run opens with to the two save
        ' confirmations.
        Assert.Equal({"Dit programma draait onder een tijdelijke licentie met een geldigheid van 30 dagen.",
                      "Nieuwe onderhoudsplanning is toegevoegd aan het bestand", "De wijziging is opgeslagen."}, Messages.ToArray())
        Dim lijst = IO.File.ReadAllText(IO.Path.Combine(IO.Path.GetTempPath(), "onderhoud.txt"))
        ' Each label is right-aligned before its colon, one field per line.
        Assert.Contains("         Volgnummer: 1" & Environment.NewLine & "         Plan datum: 01-03-2025" & Environment.NewLine &
                        "         Soort werk: Dakbedekking", lijst)
        Assert.Contains("         Volgnummer: 2" & Environment.NewLine & "         Plan datum: 01-06-2025" & Environment.NewLine &
                        "         Soort werk: Schilderwerk" & Environment.NewLine & "             Status: Afspraak" & Environment.NewLine &
                        "       Omschrijving: Kozijnen schilderen" & Environment.NewLine & "    Uitvoering door: Schildersbedrijf Bos", lijst)
        Assert.Contains("           Afspraak: 15-05-2025", lijst)
    End Sub

    <Fact>
    Public Sub Onderhoud_wijzigen_schrijft_het_geladen_record_dat_ook_zonder_plandatum_laadt()
        ' The second record has no Plandatum.
        Vve("INSERT INTO Onderhoud (Plandatum, SoortWerk, Status, Omschrijving) VALUES ('01-03-2025', 'Dakbedekking', 'Opgevoerd', 'Dak inspecteren'), (NULL, 'Schilderwerk', 'Opgevoerd', 'Kozijnen schilderen')")
        Dim geladen As String = Nothing
        Scherm(Of FormOnderhoud)(Function(m) m.OnderhoudToolStripMenuItem,
            Sub(o)
                ' Clicking row 0 loads record 1; the arrow key moves to row 1, and the change
                ' below must still go to record 1.
                ClickCell(o.DataGridViewOnderhoud, 0)
                ArrowDown(o.DataGridViewOnderhoud)
                o.ComboBoxStatus.SelectedItem = "Afspraak"
                o.ButtonWijzigen.PerformClick()
                ' Clicking row 1 must load record 2 although it has no Plandatum.
                ClickCell(o.DataGridViewOnderhoud, 1)
                geladen = o.TextBoxOmschrijving.Text
            End Sub)
        Assert.Equal("Kozijnen schilderen", geladen)
        ' The query joins ID, status and description with ||; record 2 must stay Opgevoerd.
        Assert.Equal({"1 Afspraak Dak inspecteren", "2 Opgevoerd Kozijnen schilderen"}, Vve("SELECT ID || ' ' || Status || ' ' || Omschrijving FROM Onderhoud ORDER BY ID").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString).ToArray())
    End Sub

    <Fact>
    Public Sub Onderhoud_zonder_omschrijving_wordt_geweigerd()
        Scherm(Of FormOnderhoud)(Function(m) m.OnderhoudToolStripMenuItem,
            Sub(o)
                o.ComboBoxSoortWerk.SelectedItem = "Verlichting"
                o.ComboBoxStatus.SelectedItem = "Opgevoerd"
                ' No description is entered, so saving must be refused and nothing stored.
                o.ButtonOpslaan.PerformClick()
            End Sub)
        Assert.Equal("Er zijn onvoldoende gegevens ingevoerd.", Messages.Last())
        Assert.Equal(0, Vve("SELECT * FROM Onderhoud").Rows.Count)
    End Sub

    <Fact>
    Public Sub Reparatie_nieuw_wijzigen_en_printen()
        ' As with Onderhoud, the record there takes ID 1 and the new one ID 2.
        Vve("INSERT INTO Reparaties (DatumMelding, SoortReparatie, Status, Omschrijving, Melder, VVEcontact) VALUES ('02-02-2025', 'Lift', 'Afgehandeld', 'Lift staat stil', 'App. 3', 'Bestuur')")
        Scherm(Of FormReparaties)(Function(m) m.ReparatiesToolStripMenuItem,
            Sub(r)
                r.MaskedTextBoxDatumMelding.Text = "10-04-2025"
                r.ComboBoxSoortReparatie.SelectedItem = "Lekkage"
                r.ComboBoxStatus.SelectedItem = "Aangemeld"
                r.TextBoxKorteOmschrijving.Text = "Lekkage in de berging"
                r.TextBoxGemeldDoor.Text = "App. 7"
                r.ButtonOpslaan.PerformClick()
                ClickCell(r.DataGridViewReparaties, 1)
                r.ComboBoxStatus.SelectedItem = "In behandeling"
                r.TextBoxUitvoeringDoor.Text = "Loodgieter De Vries"
                r.ButtonWijzigen.PerformClick()
                r.ButtonPrint.PerformClick()
            End Sub)
        ' Columns 1 to 6 hold the date, kind, status, description, reporter and who carries it
        ' out.
        Dim rij = Vve("SELECT * FROM Reparaties WHERE ID = 2").Rows(0)
        Assert.Equal({"10-04-2025", "Lekkage", "In behandeling", "Lekkage in de berging", "App. 7", "Loodgieter De Vries"},
                     {rij(1), rij(2), rij(3), rij(4), rij(5), rij(6)})
        ' Skip(1) passes the licence notice.
        Assert.Equal({"Nieuwe reparatie is toegevoegd aan het bestand", "De wijziging is opgeslagen."}, Messages.Skip(1).ToArray())
        Dim lijst = IO.File.ReadAllText(IO.Path.Combine(IO.Path.GetTempPath(), "reparaties.txt"))
        Assert.Contains("    Reparatienummer: 1" & Environment.NewLine & "      Datum melding: 02-02-2025" & Environment.NewLine &
                        "    Soort reparatie: Lift" & Environment.NewLine & "             Status: Afgehandeld" & Environment.NewLine &
                        "       Omschrijving: Lift staat stil" & Environment.NewLine & "        Gemeld door: App. 3", lijst)
        ' Record 1's VVEcontact prints as "Contact VvE".
        Assert.Contains("        Contact VvE: Bestuur", lijst)
        Assert.Contains("    Reparatienummer: 2" & Environment.NewLine & "      Datum melding: 10-04-2025" & Environment.NewLine &
                        "    Soort reparatie: Lekkage" & Environment.NewLine & "             Status: In behandeling" & Environment.NewLine &
                        "       Omschrijving: Lekkage in de berging" & Environment.NewLine & "        Gemeld door: App. 7" & Environment.NewLine &
                        "    Uitvoering door: Loodgieter De Vries", lijst)
    End Sub

    <Fact>
    Public Sub Reparatie_wijzigen_schrijft_het_geladen_record_dat_ook_zonder_meldingsdatum_laadt()
        ' The second repair has no DatumMelding.
        Vve("INSERT INTO Reparaties (DatumMelding, SoortReparatie, Status, Omschrijving) VALUES ('02-02-2025', 'Lift', 'Aangemeld', 'Lift staat stil'), (NULL, 'Lekkage', 'Aangemeld', 'Lekkage in de berging')")
        Dim geladen As String = Nothing
        Scherm(Of FormReparaties)(Function(m) m.ReparatiesToolStripMenuItem,
            Sub(r)
                ' The click loads record 1 and the arrow moves to row 1, so the change must go to
                ' record 1.
                ClickCell(r.DataGridViewReparaties, 0)
                ArrowDown(r.DataGridViewReparaties)
                r.ComboBoxStatus.SelectedItem = "In behandeling"
                r.ButtonWijzigen.PerformClick()
                ClickCell(r.DataGridViewReparaties, 1)
                geladen = r.TextBoxKorteOmschrijving.Text
            End Sub)
        Assert.Equal("Lekkage in de berging", geladen)
        ' Only record 1, the one the click loaded, changes.
        Assert.Equal({"1 In behandeling Lift staat stil", "2 Aangemeld Lekkage in de berging"}, Vve("SELECT ID || ' ' || Status || ' ' || Omschrijving FROM Reparaties ORDER BY ID").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString).ToArray())
    End Sub

    <Fact>
    Public Sub Reparatie_zonder_status_wordt_geweigerd()
        Scherm(Of FormReparaties)(Function(m) m.ReparatiesToolStripMenuItem,
            Sub(r)
                ' No status is chosen, so saving must be refused.
                r.ComboBoxSoortReparatie.SelectedItem = "Intercom"
                r.TextBoxKorteOmschrijving.Text = "Bel werkt niet"
                r.ButtonOpslaan.PerformClick()
            End Sub)
        Assert.Equal("Er zijn onvoldoende gegevens ingevord.", Messages.Last())
        Assert.Equal(0, Vve("SELECT * FROM Reparaties").Rows.Count)
    End Sub

    <Fact>
    Public Sub Contract_opslaan_en_wijzigen()
        ' Only relations marked as creditor with "ja" should reach the supplier list; the third,
        ' marked "nee", must not.
        Vve("INSERT INTO Relaties (CompositNaam, Crediteur) VALUES ('Liftservice Noord', 'ja'), ('Verzekeraar Achmea', 'ja'), ('Jansen', 'nee')")
        Dim leveranciers As String() = Nothing
        Scherm(Of FormContracten)(Function(m) m.ContractenToolStripMenuItem,
            Sub(c)
                leveranciers = c.ComboBoxLeverancier.Items.Cast(Of Object).Select(Function(i) i.ToString).ToArray()
                c.ComboBoxLeverancier.SelectedItem = "Liftservice Noord"
                c.TextBoxContractnummer.Text = "LS-2025-01"
                c.TextBoxBijzonderheden.Text = "Onderhoud lift"
                c.MaskedTextBoxStart.Text = "01-01-2025"
                c.MaskedTextBoxEind.Text = "31-12-2027"
                c.TextBoxMap.Text = "/contracten"
                c.ButtonOpslaan.PerformClick()
                ClickCell(c.DataGridViewContracten, 0)
                ' An Assert here fails through Scherm, which rethrows it after the form closes.
                Assert.Equal("LS-2025-01", c.TextBoxContractnummer.Text)
                ' The supplier is changed by typing its name, not by selecting it.
                c.ComboBoxLeverancier.Text = "Verzekeraar Achmea"
                c.MaskedTextBoxVerlenging.Text = "01-10-2027"
                c.ButtonWijzigen.PerformClick()
            End Sub)
        Assert.Equal({"Liftservice Noord", "Verzekeraar Achmea"}, leveranciers)
        Assert.Equal({"De nieuwe gegevens zijn opgeslagen", "De wijzigingen zijn opgeslagen"}, Messages.Skip(1).ToArray())
        ' Single fails the test if saving and changing left more than one contract.
        Dim rij = Vve("SELECT * FROM Contracten").Rows.Cast(Of DataRow).Single()
        ' ItemArray order: ID, supplier, details, contract number, start, end, renewal, folder.
        Assert.Equal({"1", "Verzekeraar Achmea", "Onderhoud lift", "LS-2025-01", "01-01-2025", "31-12-2027", "01-10-2027", "/contracten"},
                     rij.ItemArray.Select(Function(v) v.ToString).ToArray())
    End Sub

    <Fact>
    Public Sub Contract_wijzigen_na_pijltje_omlaag_wijzigt_het_geladen_contract()
        Vve("INSERT INTO Contracten (Leverancier, Contractnummer) VALUES ('Liftservice Noord', 'LS-1'), ('Schoonmaak BV', 'SB-7')")
        Scherm(Of FormContracten)(Function(m) m.ContractenToolStripMenuItem,
            Sub(c)
                ' The click loads LS-1 and the arrow moves to SB-7, so the new details must go to
                ' LS-1.
                ClickCell(c.DataGridViewContracten, 0)
                ArrowDown(c.DataGridViewContracten)
                c.TextBoxBijzonderheden.Text = "Onderhoud lift"
                c.ButtonWijzigen.PerformClick()
            End Sub)
        ' ifnull turns SB-7's missing details into an empty string, leaving "SB-7 ".
        Assert.Equal({"LS-1 Onderhoud lift", "SB-7 "}, Vve("SELECT Contractnummer || ' ' || ifnull(Bijzonderheden, '') FROM Contracten ORDER BY ID").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString).ToArray())
    End Sub

    <Fact>
    Public Sub Contract_zonder_contractnummer_wordt_geweigerd()
        Vve("INSERT INTO Relaties (CompositNaam, Crediteur) VALUES ('Liftservice Noord', 'ja')")
        Scherm(Of FormContracten)(Function(m) m.ContractenToolStripMenuItem,
            Sub(c)
                c.ComboBoxLeverancier.SelectedItem = "Liftservice Noord"
                c.ButtonOpslaan.PerformClick()
            End Sub)
        Assert.Equal("Er zijn onvoldoede gegevens ingevuld.", Messages.Last())
        Assert.Equal(0, Vve("SELECT * FROM Contracten").Rows.Count)
    End Sub

    <Fact>
    Public Sub Contract_verwijderen_na_bevestiging()
        Vve("INSERT INTO Contracten (Leverancier, Contractnummer) VALUES ('Liftservice Noord', 'LS-1'), ('Schoonmaak BV', 'SB-7')")
        ' Two answers are queued for the message boxes the deletes raise; with them the first
        ' delete stops and the second goes through.
        Answers.Enqueue(DialogResult.OK)
        Answers.Enqueue(DialogResult.No)
        Scherm(Of FormContracten)(Function(m) m.ContractenToolStripMenuItem,
            Sub(c)
                ' Row 1 is SB-7; it is clicked again after the stopped delete because it is still
                ' there.
                ClickCell(c.DataGridViewContracten, 1)
                c.ButtonVerwijder.PerformClick()
                ClickCell(c.DataGridViewContracten, 1)
                c.ButtonVerwijder.PerformClick()
            End Sub)
        Assert.Equal({"U staat op het punt om dit contract uit het bestand te verwijderen. Doorgaan?", "Verwijderen gestopt.",
                      "U staat op het punt om dit contract uit het bestand te verwijderen. Doorgaan?", "Contract is verwijderd uit het bestand."},
                     Messages.Skip(1).ToArray())
        ' Only LS-1 remains.
        Assert.Equal({"LS-1"}, Vve("SELECT Contractnummer FROM Contracten").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString).ToArray())
    End Sub
End Class
