''' <summary>
''' Administratief → VvE gegevens: general data, apartments, allocation keys, bank accounts and
''' transfers of ownership, each run from FormMain's menu.
''' </summary>
Public Class VvEGegevensTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit makes a new instance for each test, so this call and the one in Dispose bracket every
    ''' test with fresh files and cleared state.
    ''' </summary>
    Public Sub New()
        FreshData()
    End Sub

    ''' <summary>Disposes the dialogs a test leaves, on the UI thread: left to the finalizer at exit, a dialog with an Owner crashes Mono's GDI+.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' FreshData calls CloseScreens on the UI thread, which disposes every open form and every
        ' default instance. That is the part this Dispose needs.
        FreshData()
    End Sub

    ''' <summary>
    ''' Messages is cleared last, so the box shown at start-up does not count toward a test's
    ''' expected list.
    ''' </summary>
    Private Shared Sub Start(Optional ByVal jaar As String = Nothing)
        Run(Sub()
                Program.FormMain.Show()
                If jaar IsNot Nothing Then Program.FormMain.ComboBoxBoekjaar.SelectedItem = jaar
                Messages.Clear()
            End Sub)
    End Sub

    ''' <summary>A year file as DialogBoekjaar makes it: the template, GBRekeningen from Grootboekschema.</summary>
    Private Shared Sub MaakJaar(ByVal jaar As String)
        ' The year is spliced into the SQL text, so it must not contain a quote.
        Vve("INSERT INTO Boekjaren VALUES ('" & jaar & "','01-01-" & jaar & "','12','Lopend (actief)')")
        ' File.Copy throws if the target exists, so each year can be made only once per test.
        IO.File.Copy(Application.StartupPath & "/AppData/DataNieuw/Boekjaar.sdf", Application.StartupPath & "/AppData/Data/" & jaar & ".sdf")
        ' Each Grootboekschema row (n, name, kind) becomes ('n','name',0,0,'kind',0). The values
        ' are quoted as text, so a quote in a name would break the statement.
        For Each r As DataRow In Vve("SELECT * FROM Grootboekschema").Rows
            Year(jaar, "INSERT INTO GBRekeningen VALUES ('" & r(0).ToString & "','" & r(1).ToString & "',0,0,'" & r(2).ToString & "',0)")
        Next
    End Sub

    ''' <summary>
    ''' Handler that runs h once per form, posted to the form's own message loop (so the boxes it
    ''' raises are answered), and keeps an exception it throws, closing that form, for the test to report.
    ''' </summary>
    Private fout As Exception
    ''' <summary>
    ''' Holds the forms whose handler call is queued or running. Ui's own handled set is cleared as
    ''' soon as Handler returns, which here happens right after BeginInvoke. Without this set, the
    ''' 40 ms timer would post h again for the same form.
    ''' </summary>
    Private ReadOnly gedaan As New HashSet(Of Form)
    Private Function Bij(ByVal h As Action(Of Form)) As Action(Of Form)
        Return Sub(f)
                   ' HashSet.Add returns False if the form is already in the set, so a tick that
                   ' arrives while h is pending or running does nothing.
                   If Not gedaan.Add(f) Then Exit Sub
                   ' BeginInvoke returns at once, so the tick handler ends and the timer stays
                   ' free to answer the message boxes h raises. h itself runs from the modal
                   ' form's own loop.
                   f.BeginInvoke(Sub()
                                     Try
                                         h(f)
                                     Catch ex As Exception
                                         ' Only the first exception is kept. Menu rethrows it once
                                         ' Run returns.
                                         If fout Is Nothing Then fout = ex
                                         ' Closing the form ends its modal loop, so the menu click
                                         ' returns instead of hanging until Run's 180-second
                                         ' timeout.
                                         f.Close()
                                     Finally
                                         ' Removed in Finally, so if the form is still open after
                                         ' h, a later tick starts h again.
                                         gedaan.Remove(f)
                                     End Try
                                 End Sub)
               End Sub
    End Function

    ''' <summary>
    ''' The item is fetched inside Run because Program.FormMain belongs to the UI thread.
    ''' </summary>
    Private Sub Menu(ByVal item As Func(Of ToolStripMenuItem))
        Run(Sub() item().PerformClick())
        ' h's exceptions are caught inside Bij and never reach Run's Try. They are rethrown here,
        ' and Capture keeps the original stack trace.
        If fout IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(fout).Throw()
    End Sub

    ''' <summary>buVVE.sdf made a link to itself, so the backup copy fails.</summary>
    Private Shared Sub GeenBackup()
        ' File.Delete does not throw for a missing file. The link target is relative, so the link
        ' points to itself. WaitForExit makes sure the link exists before the next click, and the
        ' command needs ln on the path.
        Dim pad = Application.StartupPath & "/AppData/Data/buVVE.sdf"
        IO.File.Delete(pad)
        Process.Start("ln", "-s buVVE.sdf " & pad).WaitForExit()
    End Sub

    ''' <summary>The first column of a query on VVE.sdf (or on a year file), as text.</summary>
    Private Shared Function Kolom(ByVal sql As String, Optional ByVal jaar As String = Nothing) As String()
        ' Sql loads the whole result. Each row's first column becomes text, so a NULL becomes an
        ' empty string.
        Return If(jaar Is Nothing, Vve(sql), Year(jaar, sql)).Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString).ToArray()
    End Function

    Private Shared Sub Appartementen()
        ' The shares 25, 35 and 40 sum to 100. The allocation-key tests derive their expected sums
        ' from these, for example the first and third apartments give 25 + 40 = 65.
        Vve("INSERT INTO VvEAppartementen VALUES ('A01','Jansen','Woning',1,25,'A01 - Jansen - Woning'), " &
            "('A02','Bakker','Woning',1,35,'A02 - Bakker - Woning'), ('A03','Garage','Berging',1,40,'A03 - Garage - Berging')")
    End Sub

    <Fact>
    Public Sub General_data_is_saved_and_read_back()
        Start()
        Dim gelezen As String = Nothing
        ' gelezen takes what the dialog shows when it opens. On the second opening it holds the
        ' values saved by the first.
        Handler = Bij(Sub(f)
            Dim d = CType(f, WindowsApplication1.DialogVVEAlgemeen)
            gelezen = d.Naam_volgens_akteTextBox.Text & "|" & d.Totaal_breukdeelTextBox.Text & "|" & d.TextBoxEmail.Text
            d.Naam_volgens_akteTextBox.Text = "VvE De Linde" : d.TextBoxPlaats.Text = "Utrecht" : d.KVK_nummerTextBox.Text = "12345678"
            d.Totaal_stemmenTextBox.Text = "3" : d.Totaal_breukdeelTextBox.Text = "100" : d.TextBoxEmail.Text = "bestuur@delinde.nl"
            d.Opslaan_Button.PerformClick()
            d.Sluiten_Button.PerformClick()
        End Sub)
        Menu(Function() Program.FormMain.VvEGegevensToolStripMenuItem)
        ' Opened a second time, so the values shown must be the ones the first pass wrote.
        Menu(Function() Program.FormMain.VvEGegevensToolStripMenuItem)
        ' Each pass's save adds one confirmation. Removing the first must leave exactly the
        ' second's, which shows that each save was confirmed once.
        Messages.RemoveAt(0)
        Assert.Equal({"Wijzigingen zijn opgeslagen."}, Messages.ToArray())
        Assert.Equal("VvE De Linde|100|bestuur@delinde.nl", gelezen)
        ' SQLite's || joins the columns into one text. substr keeps only the first letter of
        ' Licentie, so only the trial marker is checked, not its date.
        Assert.Equal({"VvE De Linde Utrecht 12345678 3 100 bestuur@delinde.nl T"}, Kolom("SELECT AkteNaam || ' ' || Plaats || ' ' || KVKnummer || ' ' || TotaalStemmen || ' ' || TotaalBreukdelen || ' ' || Email || ' ' || substr(Licentie, 1, 1) FROM VvEAlgemeen"))
    End Sub

    <Fact>
    Public Sub General_data_refuses_an_empty_field_and_text_in_a_number_field_and_is_not_saved_without_backup()
        Start()
        Handler = Bij(Sub(f)
            Dim d = CType(f, WindowsApplication1.DialogVVEAlgemeen)
            ' Three saves in one dialog: first an empty KvK number, then text in a number field,
            ' then valid data with the backup broken. None of them may write.
            d.KVK_nummerTextBox.Text = ""
            d.Totaal_stemmenTextBox.Text = "3"
            d.Totaal_breukdeelTextBox.Text = "100"
            d.Opslaan_Button.PerformClick()
            d.KVK_nummerTextBox.Text = "12345678"
            d.Totaal_stemmenTextBox.Text = "drie"
            d.Opslaan_Button.PerformClick()
            d.Totaal_stemmenTextBox.Text = "3"
            ' From here on the backup copy fails, so the third save, with valid fields, must stop
            ' before writing.
            GeenBackup()
            d.Opslaan_Button.PerformClick()
            d.Close()
        End Sub)
        Menu(Function() Program.FormMain.VvEGegevensToolStripMenuItem)
        ' Take(2) and Last leave any messages between them unchecked.
        Assert.Equal({"Niet alle gegevens zijn ingevoerd!", "KvK nummer, Totaal breukdeel en Totaal stemmen kunnen alleen een numerieke waarde hebben!"}, Messages.Take(2).ToArray())
        Assert.Equal("Er kan geen backup van de bestanden gemaakt worden! Bewerking wordt afgebroken.", Messages.Last())
        Assert.DoesNotContain("Wijzigingen zijn opgeslagen.", Messages)
        ' The fresh value is read back, showing that nothing was written.
        Assert.Equal("0", Vve("SELECT KVKnummer FROM VvEAlgemeen").Rows(0)(0).ToString)
    End Sub

    <Fact>
    Public Sub An_apartment_is_added_changed_and_deleted()
        Start()
        Handler = Bij(Sub(f)
            If TypeOf f Is WindowsApplication1.FormAppartementenLijst Then
                Dim l = CType(f, WindowsApplication1.FormAppartementenLijst)
                ' Each click opens its own modal form, handled by another branch while this branch
                ' waits. The asserts after a click run only once that form has closed.
                l.ButtonToevoegen.PerformClick()
                ' Row 1 selects the second apartment added, which is expected to be the one
                ' changed. Row 0 then selects the first, which is deleted.
                ClickCell(l.DataGridView1, 1)
                l.ButtonWijzigen.PerformClick()
                ClickCell(l.DataGridView1, 0)
                l.ButtonVerwijderen.PerformClick()
                l.Close()
            ElseIf TypeOf f Is WindowsApplication1.FormAppartementenToevoegen Then
                Dim t = CType(f, WindowsApplication1.FormAppartementenToevoegen)
                ' Two apartments are entered one after the other in the same open form, and each
                ' click expects its own confirmation.
                For Each a In {({"A01", "Jansen", "Woning", "1", "25"}), ({"A02", "Bakker", "Woning", "1", "35"})}
                    t.TextBoxIndex.Text = a(0) : t.TextBoxNaam.Text = a(1) : t.TextBoxBestemming.Text = a(2)
                    t.TextBoxStemmen.Text = a(3) : t.TextBoxBreukdeel.Text = a(4)
                    t.ButtonToevoegen.PerformClick()
                Next
                t.ButtonSluiten.PerformClick()
            Else
                ' Any other form is taken to be the change form. A different form type would throw
                ' here and be reported through fout.
                Dim w = CType(f, WindowsApplication1.FormAppartementenWijzigen)
                w.TextBoxNaam.Text = "De Vries"
                w.TextBoxBreukdeel.Text = "40"
                w.ButtonWijzigen.PerformClick()
                w.ButtonSluiten.PerformClick()
            End If
        End Sub)
        Menu(Function() Program.FormMain.AppartementenToolStripMenuItem)
        ' Answers is empty, so the timer answers the delete question, a Yes/No box, with Yes.
        Assert.Equal({"Appartement index is toegevoegd aan het bestand.", "Appartement index is toegevoegd aan het bestand.",
                      "Wijziging is verwerkt.", "U staat op het punt dit indexnummer uit het bestand te verwijderen. Doorgaan?",
                      "Appartement index is verwijderd"}, Messages.ToArray())
        ' Only the changed row is left, with Registernaam rebuilt from the new name.
        Assert.Equal({"A02 De Vries Woning 1 40 A02 - De Vries - Woning"}, Kolom("SELECT Indexnummer || ' ' || Naam || ' ' || Bestemming || ' ' || Stemmen || ' ' || Breukdeel || ' ' || Registernaam FROM VvEAppartementen"))
    End Sub

    <Fact>
    Public Sub An_apartment_is_refused_with_an_empty_field_text_in_a_number_an_index_that_exists_or_no_backup()
        ' Apartments are seeded before Start so that the list shows them when it opens.
        Appartementen()
        Start()
        Handler = Bij(Sub(f)
            If TypeOf f Is WindowsApplication1.FormAppartementenLijst Then
                ' The list only opens the add form and then closes. All four attempts happen in
                ' the add form.
                CType(f, WindowsApplication1.FormAppartementenLijst).ButtonToevoegen.PerformClick()
                f.Close()
                Exit Sub
            End If
            Dim t = CType(f, WindowsApplication1.FormAppartementenToevoegen)
            ' Breukdeel is empty for the first click, then text, then a number while A02 already
            ' exists.
            t.TextBoxIndex.Text = "A02" : t.TextBoxNaam.Text = "Smit" : t.TextBoxBestemming.Text = "Woning" : t.TextBoxStemmen.Text = "1"
            t.ButtonToevoegen.PerformClick()
            t.TextBoxBreukdeel.Text = "veel"
            t.ButtonToevoegen.PerformClick()
            t.TextBoxBreukdeel.Text = "20"
            ' Every field is valid but the index already exists, so the insert is expected to fail
            ' and the files to be restored.
            t.ButtonToevoegen.PerformClick()
            t.TextBoxIndex.Text = "A04"
            ' A new index with the backup broken, which must be refused before any write.
            GeenBackup()
            t.ButtonToevoegen.PerformClick()
            t.Close()
        End Sub)
        Menu(Function() Program.FormMain.AppartementenToolStripMenuItem)
        Assert.Equal({"Niet alle gegevens zijn ingevoerd!", "Breukdeel en stemmen kunnen alleen een numerieke waarde hebben!"}, Messages.Take(2).ToArray())
        ' Message 2 is the failed insert's error. The restore message is checked with Contains, so
        ' its place in the list is not fixed.
        Assert.StartsWith("Fout: Query-insert/update VvEAppartementen", Messages(2))
        Assert.Contains("Bestanden zijn hersteld. Gegevens zijn NIET verwerkt.", Messages)
        Assert.Equal("Er kan geen backup van de bestanden gemaakt worden! Bewerking wordt afgebroken.", Messages.Last())
        ' Ordered by index, the names are unchanged from the seed, so neither A02 nor A04 was
        ' written.
        Assert.Equal({"Jansen", "Bakker", "Garage"}, Kolom("SELECT Naam FROM VvEAppartementen ORDER BY Indexnummer"))
    End Sub

    <Fact>
    Public Sub An_apartment_takes_whole_numbers_only_and_the_last_one_deleted_leaves_nothing_to_delete_again()
        Vve("INSERT INTO VvEAppartementen VALUES ('A01','Jansen','Woning',1,25,'A01 - Jansen - Woning')")
        Start()
        Handler = Bij(Sub(f)
            If TypeOf f Is WindowsApplication1.FormAppartementenLijst Then
                Dim l = CType(f, WindowsApplication1.FormAppartementenLijst)
                l.ButtonToevoegen.PerformClick()
                ClickCell(l.DataGridView1, 0)
                l.ButtonWijzigen.PerformClick()
                ' No row is clicked again before the delete. Once the only row is deleted, the
                ' delete button is expected to be off.
                l.ButtonVerwijderen.PerformClick()
                Assert.False(l.ButtonVerwijderen.Enabled)
                l.Close()
            ElseIf TypeOf f Is WindowsApplication1.FormAppartementenToevoegen Then
                Dim t = CType(f, WindowsApplication1.FormAppartementenToevoegen)
                t.TextBoxIndex.Text = "A02" : t.TextBoxNaam.Text = "Bakker" : t.TextBoxBestemming.Text = "Woning"
                ' 2,5 uses a comma as the decimal sign and is not a whole number. It is refused
                ' with the same message as 99999999999 below, which is whole but above Int32's
                ' 2147483647.
                t.TextBoxStemmen.Text = "1" : t.TextBoxBreukdeel.Text = "2,5"
                t.ButtonToevoegen.PerformClick()
                t.Close()
            Else
                Dim w = CType(f, WindowsApplication1.FormAppartementenWijzigen)
                w.TextBoxBreukdeel.Text = "99999999999"
                w.ButtonWijzigen.PerformClick()
                w.Close()
            End If
        End Sub)
        Menu(Function() Program.FormMain.AppartementenToolStripMenuItem)
        Assert.Equal({"Breukdeel en stemmen kunnen alleen een numerieke waarde hebben!", "Breukdeel en stemmen kunnen alleen een numerieke waarde hebben!",
                      "U staat op het punt dit indexnummer uit het bestand te verwijderen. Doorgaan?", "Appartement index is verwijderd"}, Messages.ToArray())
        ' The add and the change were refused and the only apartment was deleted, so the table is
        ' empty.
        Assert.Empty(Kolom("SELECT * FROM VvEAppartementen"))
    End Sub

    ''' <summary>
    ''' One text per key. AppIndex lists the chosen indexes separated by ; and ends with :, for
    ''' example A01;A03:.
    ''' </summary>
    Private Const Sleutels = "SELECT Code || ' ' || Omschrijving || ' ' || Breukdelen || ' ' || AppIndex FROM VvEVerdeelsleutels"

    <Fact>
    Public Sub An_allocation_key_is_added_and_changed_with_the_sum_of_its_shares()
        Appartementen()
        Start()
        Dim lijst As WindowsApplication1.FormVerdeelsleutels = Nothing
        Handler = Bij(Sub(f)
            If TypeOf f Is WindowsApplication1.FormVerdeelsleutels Then
                lijst = CType(f, WindowsApplication1.FormVerdeelsleutels)
                lijst.ButtonNieuw.PerformClick()
                ' A01 and A03 were chosen, so the key has 25 + 40 = 65 shares.
                Assert.Equal({"A Lift 65 A01;A03:"}, Kolom(Sleutels))
                ClickCell(lijst.DataGridViewVs, 0)
                lijst.ButtonWijzigen.PerformClick()
                ' After the change the button is expected to be off until a row is selected again.
                Assert.False(lijst.ButtonWijzigen.Enabled)
                f.Close()
            ElseIf TypeOf f Is WindowsApplication1.DialogVerdeelsleutelsNieuw Then
                Dim n = CType(f, WindowsApplication1.DialogVerdeelsleutelsNieuw)
                n.TextBoxOmschrijving.Text = "Lift"
                n.ListBoxAppIndex.SetSelected(0, True)
                n.ListBoxAppIndex.SetSelected(2, True)
                n.OK_Button.PerformClick()
            Else
                Dim w = CType(f, WindowsApplication1.DialogVerdeelsleutelsWijzigen)
                Assert.Equal("Lift", w.TextBoxOmschrijving.Text)
                w.TextBoxOmschrijving.Text = "Lift en trap"
                ' After ButtonAppIndex the apartments are chosen anew: A01 and A02 give 25 + 35 =
                ' 60.
                w.ButtonAppIndex.PerformClick()
                w.ListBoxAppIndex.SetSelected(0, True)
                w.ListBoxAppIndex.SetSelected(1, True)
                w.OK_Button.PerformClick()
            End If
        End Sub)
        Menu(Function() Program.FormMain.VerdeelsleutelsToolStripMenuItem)
        Assert.Equal({"De nieuwe verdeelsleutel is opgeslagen.", "De wijzigingen zijn opgeslagen."}, Messages.ToArray())
        Assert.Equal({"A Lift en trap 60 A01;A02:"}, Kolom(Sleutels))
    End Sub

    <Fact>
    Public Sub An_allocation_key_is_not_reported_saved_when_its_backup_or_its_update_fails()
        Appartementen()
        ' A key with 25 shares for A01 only.
        Vve("INSERT INTO VvEVerdeelsleutels VALUES ('A','Lift',25,'A01:')")
        ' This trigger makes every UPDATE on the table abort with an error, while inserts still
        ' work.
        Vve("CREATE TRIGGER weiger BEFORE UPDATE ON VvEVerdeelsleutels BEGIN SELECT RAISE(ABORT, 'geweigerd'); END")
        Start()
        Handler = Bij(Sub(f)
            If TypeOf f Is WindowsApplication1.FormVerdeelsleutels Then
                Dim l = CType(f, WindowsApplication1.FormVerdeelsleutels)
                ClickCell(l.DataGridViewVs, 0)
                ' The change is tried while the backup still works, so its failure comes from the
                ' update. The new key is then tried with the backup broken.
                l.ButtonWijzigen.PerformClick()
                GeenBackup()
                l.ButtonNieuw.PerformClick()
                f.Close()
            ElseIf TypeOf f Is WindowsApplication1.DialogVerdeelsleutelsNieuw Then
                Dim n = CType(f, WindowsApplication1.DialogVerdeelsleutelsNieuw)
                n.TextBoxOmschrijving.Text = "Dak"
                n.ListBoxAppIndex.SetSelected(1, True)
                n.OK_Button.PerformClick()
                n.Cancel_Button.PerformClick()
            Else
                Dim w = CType(f, WindowsApplication1.DialogVerdeelsleutelsWijzigen)
                w.TextBoxOmschrijving.Text = "Lift en trap"
                w.OK_Button.PerformClick()
            End If
        End Sub)
        Menu(Function() Program.FormMain.VerdeelsleutelsToolStripMenuItem)
        Assert.Contains("Bestanden zijn hersteld. Gegevens zijn NIET verwerkt.", Messages)
        Assert.Equal("Er kan geen backup van de bestanden gemaakt worden! Bewerking wordt afgebroken.", Messages.Last())
        Assert.DoesNotContain(Messages, Function(m) m.Contains("opgeslagen"))
        ' The row is unchanged: neither the aborted update nor the insert without a backup got
        ' through.
        Assert.Equal({"A Lift 25 A01:"}, Kolom(Sleutels))
    End Sub

    <Fact>
    Public Sub An_allocation_key_stores_the_index_of_each_chosen_apartment_and_keeps_them_when_none_is_chosen()
        ' The indexes 10 and 9 sort as text with 10 first, so item 1 in the list is index 9 with
        ' 35 shares. The key must store 9:, not the item's position.
        Vve("INSERT INTO VvEAppartementen VALUES ('10','Jansen','Woning',1,25,'10 - Jansen - Woning'), ('9','Bakker','Woning',1,35,'9 - Bakker - Woning')")
        Start()
        Handler = Bij(Sub(f)
            If TypeOf f Is WindowsApplication1.FormVerdeelsleutels Then
                Dim l = CType(f, WindowsApplication1.FormVerdeelsleutels)
                l.ButtonNieuw.PerformClick()
                ' The first change runs with both apartments present. The second runs after all
                ' apartments are deleted, so ButtonAppIndex offers none.
                For Each keer In {1, 2}
                    ClickCell(l.DataGridViewVs, 0)
                    l.ButtonWijzigen.PerformClick()
                    Vve("DELETE FROM VvEAppartementen")
                Next
                f.Close()
            ElseIf TypeOf f Is WindowsApplication1.DialogVerdeelsleutelsNieuw Then
                Dim n = CType(f, WindowsApplication1.DialogVerdeelsleutelsNieuw)
                n.TextBoxOmschrijving.Text = "Lift"
                n.ListBoxAppIndex.SetSelected(1, True)
                n.OK_Button.PerformClick()
            Else
                Dim w = CType(f, WindowsApplication1.DialogVerdeelsleutelsWijzigen)
                w.TextBoxOmschrijving.Text = "Lift en trap"
                ' No apartment is selected, so the stored 35 shares and 9: must stay as they were.
                w.ButtonAppIndex.PerformClick()
                w.OK_Button.PerformClick()
            End If
        End Sub)
        Menu(Function() Program.FormMain.VerdeelsleutelsToolStripMenuItem)
        Assert.Equal({"De nieuwe verdeelsleutel is opgeslagen.", "De wijzigingen zijn opgeslagen.", "De wijzigingen zijn opgeslagen."}, Messages.ToArray())
        Assert.Equal({"A Lift en trap 35 9:"}, Kolom(Sleutels))
    End Sub

    ''' <summary>
    ''' The BIC and the account number end up stored as one joined text, as the assert on
    ''' Rekeningnummer shows.
    ''' </summary>
    Private Shared Sub VulRekening(ByVal b As WindowsApplication1.FormBankrekeningen, ByVal soort As String, ByVal naam As String, ByVal iban As String)
        b.ComboBoxRekSoort.SelectedItem = soort
        b.TextBoxNaam.Text = naam
        b.TextBoxTNV.Text = "VvE De Linde"
        b.TextBoxPlaats.Text = "Utrecht"
        b.TextBoxBIC.Text = "INGBNL2A"
        b.TextBoxRekNummer.Text = iban
        b.ButtonOpslaan.PerformClick()
    End Sub

    <Fact>
    Public Sub A_bank_account_is_added_with_its_ledger_account_changed_and_deleted()
        ' The year file must exist with GBRekeningen filled, because saving an account is expected
        ' to add its ledger row there.
        MaakJaar("2025")
        Start("2025")
        Handler = Bij(Sub(f)
            Dim b = CType(f, WindowsApplication1.FormBankrekeningen)
            VulRekening(b, "Betaalrekening", "ING", "NL01INGB0001234567")
            VulRekening(b, "Bankrekening", "ABN", "NL02ABNA0001234567")
            ' The second account gets ledger number 1121 and the first gets 1120. The name is
            ' built from the number, bank name, kind and account number.
            Assert.Equal({"1121 - ABN Bankrekening NL02ABNA0001234567"}, Kolom("SELECT RekeningNaam FROM Grootboekschema WHERE RekeningNummer = '1121'"))
            Assert.Equal({"1120 - ING Betaalrekening NL01INGB0001234567", "1121 - ABN Bankrekening NL02ABNA0001234567"}, Kolom("SELECT Omschrijving FROM GBRekeningen WHERE Rekeningnummer LIKE '112%'", "2025"))
            ' Row 1 is the second account.
            ClickCell(b.DataGridViewBank, 1)
            b.TextBoxNaam.Text = "ABN AMRO"
            b.ButtonWijzigen.PerformClick()
            ' A name change must reach both the year's GBRekeningen and Grootboekschema.
            Assert.Equal({"1121 - ABN AMRO Bankrekening NL02ABNA0001234567"}, Kolom("SELECT Omschrijving FROM GBRekeningen WHERE Rekeningnummer = '1121'", "2025"))
            Assert.Equal({"ABN AMRO 1121 - ABN AMRO Bankrekening NL02ABNA0001234567"}, Kolom("SELECT Banknaam || ' ' || RekeningNaam FROM VvEBankrekeningen, Grootboekschema WHERE gbrB = '1121' AND Grootboekschema.RekeningNummer = gbrB"))
            ClickCell(b.DataGridViewBank, 1)
            b.ButtonVerwijderen.PerformClick()
            b.Close()
        End Sub)
        Menu(Function() Program.FormMain.BankrekeningenToolStripMenuItem)
        Assert.Equal({"Nieuwe Betaalrekening gegevens zijn opgeslagen en verwerkt.", "Nieuwe Bankrekening gegevens zijn opgeslagen en verwerkt.", "Gegevens zijn gewijzigd.",
                      "U staat op het punt deze Bankrekening te verwijderen. Doorgaan?", "De Bankrekening is verwijderd uit het bestand."}, Messages.ToArray())
        Assert.Equal({"ING|VvE De Linde|Utrecht|INGBNL2ANL01INGB0001234567|Betaalrekening|1120"},
                     Kolom("SELECT Banknaam || '|' || Tnv || '|' || Plaats || '|' || Rekeningnummer || '|' || SoortRekening || '|' || gbrB FROM VvEBankrekeningen"))
        ' After the delete, 1121 is gone from Grootboekschema and from the year, while
        ' Grootboektabel keeps a generic row for 1121.
        Assert.Empty(Kolom("SELECT * FROM Grootboekschema WHERE RekeningNummer = '1121'"))
        Assert.Empty(Kolom("SELECT * FROM GBRekeningen WHERE Rekeningnummer = '1121'", "2025"))
        Assert.Equal({"1121 - Bankrekening"}, Kolom("SELECT RekeningNaam FROM Grootboektabel WHERE RekeningNummer = '1121'"))
    End Sub

    <Fact>
    Public Sub A_bank_account_is_refused_with_an_empty_field_and_saved_where_its_ledger_row_is_left_in_the_year()
        MaakJaar("2025")
        ' An existing account on 1120 means the new account takes 1121.
        Vve("INSERT INTO VvEBankrekeningen (Banknaam, Tnv, Plaats, Rekeningnummer, SoortRekening, gbrB) VALUES ('ING','VvE','Utrecht','INGBNL2ANL01INGB0001234567','Betaalrekening','1120')")
        ' A 1121 row is already in the year's GBRekeningen, and the save must still succeed.
        Year("2025", "INSERT INTO GBRekeningen VALUES ('1121','1121 - Bankrekening',0,0,'Balans',0)")
        Start("2025")
        Handler = Bij(Sub(f)
            Dim b = CType(f, WindowsApplication1.FormBankrekeningen)
            ' Saving with an empty bank name is refused. The same data with a name then saves.
            VulRekening(b, "Bankrekening", "", "NL02ABNA0001234567")
            VulRekening(b, "Bankrekening", "ABN", "NL02ABNA0001234567")
            b.Close()
        End Sub)
        Menu(Function() Program.FormMain.BankrekeningenToolStripMenuItem)
        Assert.Equal({"Niet alle gegevens zijn ingevuld! Probeer het opnieuw.", "Nieuwe Bankrekening gegevens zijn opgeslagen en verwerkt."}, Messages.ToArray())
        Assert.Equal({"ABN"}, Kolom("SELECT Banknaam FROM VvEBankrekeningen WHERE gbrB = '1121'"))
    End Sub

    <Fact>
    Public Sub A_transfer_is_entered_changed_and_processed_into_register_service_costs_and_relations()
        Appartementen()
        ' The seller is a debtor owner and the buyer is a non-debtor, so processing is expected to
        ' swap their category and debtor flag.
        Vve("INSERT INTO Relaties (Categorie, Debiteur, CompositNaam) VALUES ('App. Eigenaar','ja','Jansen'), ('Overig','nee','De Vries'), ('Notaris','nee','Notaris Smit')")
        ' An open owner row, with the end date 00-00-0000.
        Vve("INSERT INTO Eigenaarregister (Appartement, Eigenaar, Begindatum, Einddatum) VALUES " &
            "('A01 - Jansen - Woning','Jansen','01-01-2020','00-00-0000')")
        ' Two year files, each with service costs and an advance, to show that processing reaches
        ' every year and not only the selected one.
        For Each jaar In {"2025", "2026"}
            MaakJaar(jaar)
            Year(jaar, "INSERT INTO Servicekosten (Appartement, Eigenaar, Bijdrage) VALUES ('A01 - Jansen - Woning','Jansen',50), ('A02 - Bakker - Woning','Bakker',60)")
            Year(jaar, "INSERT INTO Voorschot (Relatie, Bedrag, Omschrijving, GBR) VALUES ('Jansen',100,'Dak','8010')")
        Next
        Start("2025")
        Handler = Bij(Sub(f)
            Dim o = CType(f, WindowsApplication1.FormEigendomsoverdracht)
            o.ComboBoxVerkoper.SelectedItem = "Jansen"
            o.ListBox1.SetSelected(0, True)
            o.MaskedTextBoxDatum.Text = "14-03-2025"
            o.ComboBoxKoper.SelectedItem = "De Vries"
            ' The first save has no notary and is refused. The second, with a notary, saves.
            o.ButtonOpslaan.PerformClick()
            o.ComboBoxNotaris.SelectedItem = "Notaris Smit"
            o.ButtonOpslaan.PerformClick()
            ' Row 0 is the saved transfer. Its date is changed and saved before the transfer is
            ' processed.
            ClickCell(o.DataGridViewOverdracht, 0)
            o.MaskedTextBoxDatum.Text = "15-03-2025"
            o.ButtonWijzigen.PerformClick()
            ClickCell(o.DataGridViewOverdracht, 0)
            ' The box must be checked before processing, and its value is expected back as
            ' AkteGepasseerd.
            o.CheckBox1.Checked = True
            o.ButtonVerwerken.PerformClick()
            o.Close()
        End Sub)
        Menu(Function() Program.FormMain.EigendomsoverdrachtToolStripMenuItem)
        Assert.Equal("Er is geen notaris gekozen voor deze overdracht!", Messages(0))
        Assert.StartsWith("De nieuwe overdracht gegevens zijn opgeslagen.", Messages(1))
        Assert.Equal("De wijzigingen zijn opgeslagen.", Messages(2))
        Assert.StartsWith("De verwerking van deze overdracht is voltooid.", Messages(3))
        ' Exactly four boxes, so any other refusal or error would fail this count.
        Assert.Equal(4, Messages.Count)
        Assert.Equal({"15-03-2025|Jansen|De Vries|Notaris Smit|Verwerkt|A01:|ja"}, Kolom("SELECT DatumOverdracht || '|' || Verkoper || '|' || Koper || '|' || Notaris || '|' || Status || '|' || AppIndex || '|' || AkteGepasseerd FROM Eigendomsoverdracht"))
        ' The old owner's row is closed on the changed date, and an open row is added for the
        ' buyer.
        Assert.Equal({"Jansen 01-01-2020 15-03-2025", "De Vries 15-03-2025 00-00-0000"},
                     Kolom("SELECT Eigenaar || ' ' || Begindatum || ' ' || Einddatum FROM Eigenaarregister WHERE Appartement = 'A01 - Jansen - Woning' ORDER BY ID"))
        For Each jaar In {"2025", "2026"}
            ' In both years the seller's rows now name the buyer, while the other apartment's row
            ' keeps its owner. UNION ALL keeps the two selects in order.
            Assert.Equal({"De Vries", "Bakker", "De Vries"}, Kolom("SELECT Eigenaar FROM Servicekosten UNION ALL SELECT Relatie FROM Voorschot", jaar))
        Next
        Assert.Equal({"Jansen Overig nee", "De Vries App. Eigenaar ja"}, Kolom("SELECT CompositNaam || ' ' || Categorie || ' ' || Debiteur FROM Relaties WHERE Categorie <> 'Notaris' ORDER BY Relatienummer"))
    End Sub

    <Fact>
    Public Sub A_transfer_offers_only_apartments_still_owned_and_processes_only_its_own_keeping_earlier_owners()
        Appartementen()
        MaakJaar("2025")
        Vve("INSERT INTO Relaties (Categorie, Debiteur, CompositNaam) VALUES ('App. Eigenaar','ja','Jansen'), ('Overig','nee','De Vries'), ('Notaris','nee','Notaris Smit')")
        ' The seller holds A01 and A03 open and A02 ended, and A01 also has an earlier owner. Only
        ' open rows are expected in the list.
        Vve("INSERT INTO Eigenaarregister (Appartement, Eigenaar, Begindatum, Einddatum) VALUES ('A01 - Jansen - Woning','Pietersen','01-01-2010','01-01-2020'), " &
            "('A01 - Jansen - Woning','Jansen','01-01-2020','00-00-0000'), ('A02 - Bakker - Woning','Jansen','01-01-2015','01-06-2022'), ('A03 - Garage - Berging','Jansen','01-01-2020','00-00-0000')")
        Start("2025")
        Dim lijst As String() = Nothing
        Handler = Bij(Sub(f)
            Dim o = CType(f, WindowsApplication1.FormEigendomsoverdracht)
            ' Processing is off until a transfer is selected.
            Assert.False(o.CheckBox1.Enabled)
            o.ComboBoxVerkoper.SelectedItem = "Jansen"
            lijst = o.ListBox1.Items.Cast(Of String).ToArray()
            o.ListBox1.SetSelected(0, True)
            o.MaskedTextBoxDatum.Text = "14-03-2025"
            o.ComboBoxKoper.SelectedItem = "De Vries"
            o.ComboBoxNotaris.SelectedItem = "Notaris Smit"
            o.ButtonOpslaan.PerformClick()
            ClickCell(o.DataGridViewOverdracht, 0)
            ' ButtonIndex changes the loaded transfer without saving it, so the first processing
            ' is refused and asks for Wijzigen first.
            o.ButtonIndex.PerformClick()
            o.CheckBox1.Checked = True
            o.ButtonVerwerken.PerformClick()
            ' Clicking the row again reloads the saved transfer, so the second processing goes
            ' through.
            ClickCell(o.DataGridViewOverdracht, 0)
            o.CheckBox1.Checked = True
            o.ButtonVerwerken.PerformClick()
            o.Close()
        End Sub)
        Menu(Function() Program.FormMain.EigendomsoverdrachtToolStripMenuItem)
        Assert.Equal({"A01 - Jansen - Woning", "A03 - Garage - Berging"}, lijst)
        Assert.Equal("Gewijzigde gegevens zijn niet opgeslagen! Druk eerst op wijzigen en daarna op verwerken.", Messages(1))
        Assert.StartsWith("De verwerking van deze overdracht is voltooid.", Messages(2))
        ' Only A01's open row is closed. The earlier rows and A03's open row stay as they were,
        ' and the buyer's row comes last by ID.
        Assert.Equal({"A01 Pietersen 01-01-2010 01-01-2020", "A01 Jansen 01-01-2020 14-03-2025", "A02 Jansen 01-01-2015 01-06-2022", "A03 Jansen 01-01-2020 00-00-0000", "A01 De Vries 14-03-2025 00-00-0000"},
                     Kolom("SELECT substr(Appartement, 1, 3) || ' ' || Eigenaar || ' ' || Begindatum || ' ' || Einddatum FROM Eigenaarregister ORDER BY ID"))
    End Sub

    <Fact>
    Public Sub A_transfer_changed_after_the_arrow_key_moved_the_grid_changes_the_transfer_loaded()
        Appartementen()
        MaakJaar("2025")
        Vve("INSERT INTO Relaties (Categorie, Debiteur, CompositNaam) VALUES ('App. Eigenaar','ja','Jansen'), ('Overig','nee','De Vries'), ('Notaris','nee','Notaris Smit')")
        Vve("INSERT INTO Eigenaarregister (Appartement, Eigenaar, Begindatum, Einddatum) VALUES ('A01 - Jansen - Woning','Jansen','01-01-2020','00-00-0000')")
        ' Two entered transfers. ID order follows insertion order.
        Vve("INSERT INTO Eigendomsoverdracht (DatumOverdracht, Verkoper, Koper, Notaris, Status, AppIndex) VALUES " &
            "('14-03-2025','Jansen','De Vries','Notaris Smit','Ingevoerd','A01:'), ('01-04-2025','Jansen','De Vries','Notaris Smit','Ingevoerd','A01:')")
        Start("2025")
        Handler = Bij(Sub(f)
            Dim o = CType(f, WindowsApplication1.FormEigendomsoverdracht)
            ClickCell(o.DataGridViewOverdracht, 0)
            ' The arrow key moves the current row to the second transfer without a click. The
            ' change must still go to the first transfer, the one the click loaded.
            ArrowDown(o.DataGridViewOverdracht)
            o.MaskedTextBoxDatum.Text = "15-03-2025"
            o.ButtonWijzigen.PerformClick()
            o.Close()
        End Sub)
        Menu(Function() Program.FormMain.EigendomsoverdrachtToolStripMenuItem)
        ' Only the first transfer's date changed.
        Assert.Equal({"15-03-2025", "01-04-2025"}, Kolom("SELECT DatumOverdracht FROM Eigendomsoverdracht ORDER BY ID"))
    End Sub
End Class
