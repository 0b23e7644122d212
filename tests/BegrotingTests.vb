''' <summary>
''' Financieel → Begroting: DialogBegrotingKeuze, FormBegroting, and the screens that invoice what it
''' computes (FormServicekosten, FormEenmaligebijdrage).
''' </summary>
Public Class BegrotingTests
    Implements IDisposable

    ''' <summary>
    ''' Disposes the forms this test left, so none is finalized at the end of the run.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        FreshData()
    End Sub

    Public Sub New()
        FreshData()
        ' The year as DialogBoekjaar makes it: Boekjaren and Begrotingen rows, the template copied,
        ' Prolongatie and GBRekeningen filled.
        Vve("INSERT INTO Boekjaren VALUES ('2025','01-01-2025','12','Lopend (actief)')")
        ' Voorlopig is the status a year's budget starts in; the yearly calculation turns this
        ' same row into Definitief, and one-off budgets leave it as it is.
        Vve("INSERT INTO Begrotingen (Boekjaar, Status) VALUES ('2025','Voorlopig')")
        ' The year's database is a copy of the template, so the tables filled below and read by
        ' the forms exist before any row is written.
        IO.File.Copy(Application.StartupPath & "/AppData/DataNieuw/Boekjaar.sdf", Application.StartupPath & "/AppData/Data/2025.sdf")
        For Each maand In {"januari", "februari", "maart", "april", "mei", "juni", "juli", "augustus", "september", "oktober", "november", "december"}
            ' One Prolongatie row per month, all Open; FormServicekosten lists them, and the
            ' invoicing tests click the first one, januari, which then becomes Uitgevoerd.
            Year("2025", "INSERT INTO Prolongatie VALUES ('" & maand & "','Open')")
        Next
        ' These are the ledger accounts the invoicing posts to: 1300 is debited, 8010 is credited
        ' for service costs and 8020 for one-off contributions. All start at zero, so the totals
        ' checked later are exactly what one run booked.
        Year("2025", "INSERT INTO GBRekeningen VALUES ('1300','1300 - Debiteuren',0,0,'Balans',0), ('8010','8010 - Servicekosten',0,0,'Exploitatie',0), ('8020','8020 - Eenmalige bijdrage',0,0,'Exploitatie',0)")
        ' Three apartments (Breukdeel 30, 30, 40), a key on all of them and one on the first two;
        ' Jansen owns 01 and 02, Pietersen owns 03 (after an earlier owner).
        Vve("INSERT INTO VvEAppartementen VALUES ('01','Boven','Wonen',1,30,'01 - Boven - Wonen'), ('02','Midden','Wonen',1,30,'02 - Midden - Wonen'), ('03','Beneden','Winkel',1,40,'03 - Beneden - Winkel')")
        ' Key A spreads over all three apartments with a total of 100, and key B over 01 and 02
        ' with a total of 60. That total is the divisor, so a B line gives 01 and 02 each 30/60 of
        ' its amount. ComboBoxVerdeelsleutel index 0 picks A and index 1 picks B, as the stored
        ' Verdeelsleutel column shows.
        Vve("INSERT INTO VvEVerdeelsleutels VALUES ('A','Alle appartementen',100,'01;02;03:'), ('B','Woningen',60,'01;02:')")
        ' AutoIncasso and BankGiro come back unchanged on each owner's invoice.
        Vve("INSERT INTO Relaties (CompositNaam, Categorie, Debiteur, BankGiro, AutoIncasso) VALUES ('Jansen','App. Eigenaar','ja','NL01BANK0000000001','ja'), ('Pietersen','App. Eigenaar','ja','NL01BANK0000000002','nee')")
        ' Only the rows with Einddatum '00-00-0000' reappear in Servicekosten and in the invoices,
        ' so 03 is charged to Pietersen and Oud is never named.
        Vve("INSERT INTO Eigenaarregister (Appartement, Eigenaar, Begindatum, Einddatum) VALUES ('01 - Boven - Wonen','Jansen','01-01-2020','00-00-0000'), ('02 - Midden - Wonen','Jansen','01-01-2020','00-00-0000'), ('03 - Beneden - Winkel','Oud','01-01-2010','01-01-2020'), ('03 - Beneden - Winkel','Pietersen','01-01-2020','00-00-0000')")
    End Sub

    ''' <summary>
    ''' Set from the moment work is queued until it has finished, whether it threw or not.
    ''' </summary>
    Private bezig As Boolean

    ''' <summary>
    ''' Runs a handler's work from the form's own message loop (where the message boxes it shows are
    ''' answered), once at a time; a failure is kept in Messages and closes the form.
    ''' </summary>
    Private Sub Later(ByVal f As Form, ByVal werk As Action)
        ' A call that comes while earlier work is queued or running is dropped, not queued, so
        ' only one piece of work is pending at any time.
        If bezig Then Exit Sub
        bezig = True
        ' BeginInvoke posts the work to the form's message loop instead of running it in the
        ' handler. It therefore starts once the form is up, and its modal loop can process the
        ' clicks and boxes that the work causes.
        f.BeginInvoke(Sub()
                          Try
                              werk()
                          Catch ex As Exception
                              ' Closing the form after recording the failure lets its modal loop
                              ' end instead of leaving it open.
                              Messages.Add(ex.ToString)
                              f.Close()
                          Finally
                              ' Cleared in Finally, so the next form can still be handled after a
                              ' failure.
                              bezig = False
                          End Try
                      End Sub)
    End Sub

    ''' <summary>
    ''' Starts the program, chooses 2025 and clicks Financieel → Begroting; the dialog is answered
    ''' with the radio button given and a new budget with this Betaaldatum (or the budget bestaand);
    ''' the budget screen is handed to werk and closed.
    ''' </summary>
    Private Sub Begroting(ByVal keuze As Func(Of DialogBegrotingKeuze, RadioButton), ByVal betaaldatum As Date, ByVal werk As Action(Of FormBegroting), Optional ByVal bestaand As String = Nothing)
        ' One handler serves both forms that open in turn: first the choice dialog, then
        ' FormBegroting if the dialog is accepted.
        Handler = Sub(f) Later(f, Sub()
                                      If TypeOf f Is DialogBegrotingKeuze Then
                                          Dim d = CType(f, DialogBegrotingKeuze)
                                          keuze(d).Checked = True
                                          ' An existing budget is picked by its list text, for
                                          ' example "Begroting 14-06-2025". For a new one-off
                                          ' budget the combo box is visible, and both the new
                                          ' entry and the Betaaldatum are set. For the periodic
                                          ' choice neither is touched and betaaldatum is ignored.
                                          If bestaand IsNot Nothing Then
                                              d.ComboBox1.SelectedItem = bestaand
                                          ElseIf d.ComboBox1.Visible Then
                                              d.ComboBox1.SelectedItem = "Nieuwe eenmalige begroting"
                                              d.DateTimePicker1.Value = betaaldatum
                                          End If
                                          d.OK_Button.PerformClick()
                                      ElseIf TypeOf f Is FormBegroting Then
                                          ' The handler closes FormBegroting after werk, so the
                                          ' checks made after Begroting returns see what the
                                          ' clicks in werk stored.
                                          werk(CType(f, FormBegroting))
                                          f.Close()
                                      End If
                                  End Sub)
        Run(Sub()
                Program.FormMain.Show()
                ' The year must be chosen before the menu is clicked; without it the menu refuses,
                ' as the closed-year test shows.
                Program.FormMain.ComboBoxBoekjaar.SelectedItem = "2025"
                Program.FormMain.BegrotingToolStripMenuItem.PerformClick()
            End Sub)
    End Sub

    ''' <summary>
    ''' Fills in one budget line and adds it. Bedrag is passed as text, so empty or non-numeric
    ''' amounts can be driven through the same path.
    ''' </summary>
    Private Shared Sub Post(ByVal b As FormBegroting, ByVal post As String, ByVal bedrag As String, ByVal sleutel As Integer)
        b.TextBoxPost.Text = post
        b.TextBoxBedrag.Text = bedrag
        b.ComboBoxVerdeelsleutel.SelectedIndex = sleutel
        b.ButtonToevoegen.PerformClick()
    End Sub

    Private Shared Function Rows(ByVal table As DataTable) As String()
        ' Flattens each row to its values joined with '|', so a whole table compares as one string
        ' array; a DB null becomes an empty field. Convert.ToString follows the current culture
        ' for fractions, so the change test reads Bedrag through CAST(... AS TEXT).
        Return table.Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray.Select(Function(v) Convert.ToString(v)))).ToArray()
    End Function

    <Fact>
    Public Sub A_yearly_budget_gives_each_apartment_its_monthly_contribution()
        ' Onderhoud goes on key A and Lift on key B. Each apartment's yearly share is divided over
        ' 12 months, and 02 gets the same 450 as 01 because both have Breukdeel 30.
        Begroting(Function(d) d.RadioButtonPeriodiek, Nothing, Sub(b)
                                                                 Post(b, "Onderhoud", "12000", 0)
                                                                 Post(b, "Lift", "3600", 1)
                                                                 b.ButtonBerekenen.PerformClick()
                                                             End Sub)
        ' 01: (12000 * 30/100 + 3600 * 30/60) / 12 months; 03: 12000 * 40/100 / 12.
        Assert.Equal({"01 - Boven - Wonen|Jansen|450", "02 - Midden - Wonen|Jansen|450", "03 - Beneden - Winkel|Pietersen|400"},
                     Rows(Year("2025", "SELECT Appartement, Eigenaar, Bijdrage FROM Servicekosten ORDER BY Appartement")))
        Assert.Equal({"Onderhoud|12000|A", "Lift|3600|B"}, Rows(Year("2025", "SELECT Begrotingspost, Bedrag, Verdeelsleutel FROM Begroting ORDER BY ID")))
        ' Calculating a periodic budget marks the year's Begrotingen row Definitief and dates it
        ' today.
        Assert.Equal({"Definitief|" & Format(Today, "dd-MM-yyyy")}, Rows(Vve("SELECT Status, Datum FROM Begrotingen WHERE Boekjaar = '2025'")))
        Assert.Contains("De maandelijkse servicekosten per appartement zijn berekend.", Messages)
    End Sub

    <Fact>
    Public Sub A_one_off_budget_by_shares_gives_each_apartment_its_part()
        ' Dak 5000 on key A gives 01 and 02 each 5000 * 30/100 = 1500, and 03 gets 5000 * 40/100 =
        ' 2000. There is no division by months, and every row carries the chosen Betaaldatum.
        Begroting(Function(d) d.RadioButtonEenmalig, New Date(2025, 6, 14), Sub(b)
                                                                              Post(b, "Dak", "5000", 0)
                                                                              b.ButtonBerekenen.PerformClick()
                                                                          End Sub)
        Assert.Equal({"01 - Boven - Wonen|Jansen|1500|14-06-2025", "02 - Midden - Wonen|Jansen|1500|14-06-2025", "03 - Beneden - Winkel|Pietersen|2000|14-06-2025"},
                     Rows(Year("2025", "SELECT Appartement, Eigenaar, Bijdrage, Betaaldatum FROM Eenmaligebijdrage ORDER BY Appartement")))
        ' The existing budget again, with a line more: the new run replaces the first.
        Dim label As String = ""
        ' The label and the grid's single row show that Dak was loaded back; betaaldatum is not
        ' used when an existing budget is chosen.
        Begroting(Function(d) d.RadioButtonEenmalig, Nothing, Sub(b)
                                                                 label = b.LabelBegroting.Text & " " & b.DataGridViewBegroting.Rows.Count
                                                                 Post(b, "Goot", "600", 1)
                                                                 b.ButtonBerekenen.PerformClick()
                                                             End Sub, "Begroting 14-06-2025")
        Assert.Equal("Eenmalige begroting 14-06-2025 (volgens breukdelen) 1", label)
        ' Goot 600 on key B adds 600 * 30/60 = 300 to 01 and 02, giving 1800 each, and nothing to
        ' 03, which keeps 2000. The earlier rows are replaced, so three rows remain.
        Assert.Equal({"01 - Boven - Wonen|1800", "02 - Midden - Wonen|1800", "03 - Beneden - Winkel|2000"},
                     Rows(Year("2025", "SELECT Appartement, Bijdrage FROM Eenmaligebijdrage ORDER BY Appartement")))
        Assert.Equal({"Dak|5000|A|14-06-2025", "Goot|600|B|14-06-2025"}, Rows(Year("2025", "SELECT Begrotingspost, Bedrag, Verdeelsleutel, Betaaldatum FROM BegrotingEM ORDER BY ID")))
        ' A one-off budget gets its own Begrotingen row, keyed by its Betaaldatum and with status
        ' EenmaligD, beside the year's row.
        Assert.Equal({"2025|Voorlopig", "14-06-2025|EenmaligD"}, Rows(Vve("SELECT Boekjaar, Status FROM Begrotingen ORDER BY rowid")))
    End Sub

    <Fact>
    Public Sub A_one_off_budget_in_equal_parts_is_computed_and_invoiced()
        ' In equal parts, Schilderwerk 900 is split over the three apartments regardless of
        ' Breukdeel: 900 / 3 = 300 each.
        Begroting(Function(d) d.RadioButtonEenmaligGV, New Date(2025, 9, 1), Sub(b)
                                                                               Post(b, "Schilderwerk", "900", 0)
                                                                               b.ButtonBerekenen.PerformClick()
                                                                           End Sub)
        Assert.Equal({"01 - Boven - Wonen|Jansen|300", "02 - Midden - Wonen|Jansen|300", "03 - Beneden - Winkel|Pietersen|300"},
                     Rows(Year("2025", "SELECT Appartement, Eigenaar, Bijdrage FROM Eenmaligebijdrage ORDER BY Appartement")))
        Assert.Equal("EenmaligGD", Vve("SELECT Status FROM Begrotingen WHERE Boekjaar = '01-09-2025'").Rows(0)(0))
        Run(Sub()
                Dim f = Program.FormEenmaligebijdrage
                f.Show()
                ' The budget is listed only by the date it is stored under in Begrotingen.
                Assert.Equal({"01-09-2025"}, f.ComboBoxBegroting.Items.Cast(Of Object).Select(Function(i) i.ToString).ToArray())
                f.ComboBoxBegroting.SelectedIndex = 0
                f.ButtonVerwerken.PerformClick()
                ' Once processed, its status moves to EenmaligGDB and it is no longer offered.
                Assert.Equal(0, f.ComboBoxBegroting.Items.Count)
            End Sub)
        Assert.Contains("De eenmalige bijdrage is verwerkt in de administratie.", Messages)
        ' Invoices go per owner, not per apartment: Jansen's 01 and 02 make one invoice of 600,
        ' and Pietersen's 03 one of 300. The Betaaldatum is used as the Factuurmaand.
        Assert.Equal({"Jansen|01-09-2025|600", "Pietersen|01-09-2025|300"}, Rows(Year("2025", "SELECT Debiteur, Factuurmaand, Bedrag FROM Verkoopfacturen ORDER BY Debiteur")))
        ' The total of 900 is debited to 1300 and credited to 8020. Saldo is Debet minus Credit,
        ' hence -900 on 8020.
        Assert.Equal({"1300|900|0|900", "8020|0|900|-900"}, Rows(Year("2025", "SELECT Rekeningnummer, TotaalDebet, TotaalCredit, Saldo FROM GBRekeningen WHERE Rekeningnummer IN ('1300','8020') ORDER BY 1")))
        Assert.Equal("EenmaligGDB", Vve("SELECT Status FROM Begrotingen WHERE Boekjaar = '01-09-2025'").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub FormServicekosten_invoices_each_owner_the_sum_of_his_apartments()
        ' Servicekosten is filled directly with the monthly amounts a yearly budget gives, so only
        ' the invoicing run is exercised.
        Year("2025", "INSERT INTO Servicekosten (Appartement, Eigenaar, Bijdrage) VALUES ('01 - Boven - Wonen','Jansen',450), ('02 - Midden - Wonen','Jansen',450), ('03 - Beneden - Winkel','Pietersen',400)")
        Run(Sub()
                Program.FormMain.Show()
                Program.FormMain.ComboBoxBoekjaar.SelectedItem = "2025"
                Dim f = Program.FormServicekosten
                f.Show()
                ClickCell(f.DataGridViewProlongatie, 0)
                f.ButtonProlongatie.PerformClick()
            End Sub)
        Assert.Contains("Prolongatie servicekosten is correct uitgevoerd.", Messages)
        ' Jansen's two apartments make one invoice of 450 + 450 = 900; the description names the
        ' month and the year.
        Assert.Equal({"Jansen|januari|Servicekosten januari 2025|900|1|ja|NL01BANK0000000001", "Pietersen|januari|Servicekosten januari 2025|400|2|nee|NL01BANK0000000002"},
                     Rows(Year("2025", "SELECT Debiteur, Factuurmaand, Omschrijving, Bedrag, Relatienumer, AutoIncasso, Bankrekening FROM Verkoopfacturen ORDER BY Boekstuk")))
        ' 1300 is debited and 8010 credited with 900 + 400 = 1300 in all.
        Assert.Equal({"1300|1300|0", "8010|0|1300"}, Rows(Year("2025", "SELECT Rekeningnummer, SUM(Debet), SUM(Credit) FROM GBKaarten GROUP BY Rekeningnummer ORDER BY 1")))
        Assert.Equal("Uitgevoerd", Year("2025", "SELECT Status FROM Prolongatie WHERE Maand = 'januari'").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub A_budget_line_can_be_changed_and_removed()
        Begroting(Function(d) d.RadioButtonPeriodiek, Nothing, Sub(b)
                                                                 Post(b, "Onderhoud", "1000", 0)
                                                                 Post(b, "Lift", "600", 1)
                                                                 ClickCell(b.DataGridViewBegroting, 0)
                                                                 ' The amount is typed with a decimal comma and
                                                                 ' stored as 1500.5. After the change, row 1 (Lift)
                                                                 ' is removed, leaving only Onderhoud on key B.
                                                                 b.TextBoxBedrag.Text = "1500,50"
                                                                 b.ComboBoxVerdeelsleutel.SelectedIndex = 1
                                                                 b.ButtonWijzigen.PerformClick()
                                                                 ClickCell(b.DataGridViewBegroting, 1)
                                                                 b.ButtonVerwijderen.PerformClick()
                                                             End Sub)
        Assert.Equal({"Onderhoud|1500.5|B"}, Rows(Year("2025", "SELECT Begrotingspost, CAST(Bedrag AS TEXT), Verdeelsleutel FROM Begroting")))
        ' The removal is confirmed by a box that names the line.
        Assert.Contains("U staat op het punt begrotingspost 'Lift' te verwijderen! Doorgaan?", Messages)
    End Sub

    <Fact>
    Public Sub A_line_without_all_data_or_with_a_text_amount_is_refused()
        Begroting(Function(d) d.RadioButtonPeriodiek, Nothing, Sub(b)
                                                                 ' An empty Bedrag and a non-numeric one each get
                                                                 ' their own refusal, and neither line is stored.
                                                                 Post(b, "Onderhoud", "", 0)
                                                                 Post(b, "Onderhoud", "veel", 0)
                                                             End Sub)
        Assert.Contains("Niet alle gegevens zijn ingevoerd!", Messages)
        Assert.Contains("Bedrag kan alleen een numerieke waarde hebben!", Messages)
        Assert.Equal(0, Year("2025", "SELECT * FROM Begroting").Rows.Count)
    End Sub

    <Fact>
    Public Sub An_unconfirmed_date_asks_again_and_a_date_outside_the_year_is_refused()
        ' keer counts how often the choice dialog is shown; geopend records whether any other form
        ' opened.
        Dim keer = 0
        Dim geopend = False
        Handler = Sub(f) Later(f, Sub()
                                      If TypeOf f Is DialogBegrotingKeuze Then
                                          Dim d = CType(f, DialogBegrotingKeuze)
                                          keer += 1
                                          d.RadioButtonEenmalig.Checked = True
                                          d.ComboBox1.SelectedItem = "Nieuwe eenmalige begroting"
                                          ' The first time the date is left at today and not confirmed.
                                          If keer = 1 Then Answers.Enqueue(DialogResult.No) Else d.DateTimePicker1.Value = New Date(2024, 3, 1)
                                          d.OK_Button.PerformClick()
                                      Else
                                          geopend = True
                                          f.Close()
                                      End If
                                  End Sub)
        Run(Sub()
                Program.FormMain.Show()
                Program.FormMain.ComboBoxBoekjaar.SelectedItem = "2025"
                Program.FormMain.BegrotingToolStripMenuItem.PerformClick()
            End Sub)
        ' The dialog is shown only twice, because refusing the 2024 date does not reopen it. No
        ' other form opens, and no Begrotingen row is added beside the constructor's.
        Assert.Equal(2, keer)
        Assert.False(geopend)
        Assert.Contains("Hebt u de juiste betaaldatum ingesteld?", Messages)
        Assert.Contains("Betaaldatum moet binnen het gekozen boekjaar liggen!", Messages)
        Assert.Equal(1, Vve("SELECT * FROM Begrotingen").Rows.Count)
    End Sub

    <Fact>
    Public Sub Without_a_year_nothing_opens_and_a_closed_year_is_only_shown()
        Vve("UPDATE Boekjaren SET Status = 'Afgesloten'")
        ' With the year closed and one line already stored, the screen has something to show.
        Year("2025", "INSERT INTO Begroting (Begrotingspost, Bedrag, Verdeelsleutel) VALUES ('Onderhoud', 1000, 'A')")
        Run(Sub()
                Program.FormMain.Show()
                ' No year is selected here, so the menu gives only the message.
                Program.FormMain.BegrotingToolStripMenuItem.PerformClick()
            End Sub)
        Assert.Contains("Er is geen boekjaar geselecteerd!", Messages)
        Dim toonbaar As String = ""
        ' In a closed year the stored line is shown, but adding, changing, removing and
        ' calculating stay disabled even after a row is clicked.
        Begroting(Function(d) d.RadioButtonPeriodiek, Nothing, Sub(b)
                                                                 ClickCell(b.DataGridViewBegroting, 0)
                                                                 toonbaar = b.DataGridViewBegroting.Rows.Count & " " & b.ButtonToevoegen.Enabled & " " & b.ButtonWijzigen.Enabled & " " & b.ButtonVerwijderen.Enabled & " " & b.ButtonBerekenen.Enabled
                                                             End Sub)
        Assert.Equal("1 False False False False", toonbaar)
    End Sub
    <Fact>
    Public Sub FormServicekosten_a_run_after_a_failed_one_books_the_month_once()
        Year("2025", "INSERT INTO Servicekosten (Appartement, Eigenaar, Bijdrage) VALUES ('01 - Boven - Wonen','Jansen',450), ('03 - Beneden - Winkel','Pietersen',400);" &
             "CREATE TRIGGER vol BEFORE INSERT ON GBKaarten WHEN NEW.Rekeningnummer = '8010' BEGIN SELECT RAISE(ABORT, 'Schijf vol'); END")
        Run(Sub()
                Program.FormMain.Show()
                Program.FormMain.ComboBoxBoekjaar.SelectedItem = "2025"
                Program.FormServicekosten.Show()
                ClickCell(Program.FormServicekosten.DataGridViewProlongatie, 0)
                Program.FormServicekosten.ButtonProlongatie.PerformClick()
            End Sub)
        Assert.Contains("Bestanden zijn hersteld. Gegevens zijn NIET verwerkt.", Messages)
        Year("2025", "DROP TRIGGER vol")
        Run(Sub()
                ClickCell(Program.FormServicekosten.DataGridViewProlongatie, 0)
                Program.FormServicekosten.ButtonProlongatie.PerformClick()
            End Sub)
        Assert.Contains("Prolongatie servicekosten is correct uitgevoerd.", Messages)
        ' Exactly two invoices, and totals of 450 + 400 = 850, show that the failed run left
        ' nothing behind and the month was booked once.
        Assert.Equal(2, Year("2025", "SELECT * FROM Verkoopfacturen").Rows.Count)
        Assert.Equal({"1300|850|0|850", "8010|0|850|-850"}, Rows(Year("2025", "SELECT Rekeningnummer, TotaalDebet, TotaalCredit, Saldo FROM GBRekeningen WHERE Rekeningnummer IN ('1300','8010') ORDER BY 1")))
    End Sub
End Class
