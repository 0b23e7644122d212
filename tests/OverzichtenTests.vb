Imports WindowsApplication1

''' <summary>
''' Financieel → Overzichten: the Jaarrekening, the journals and the ledger card, each written to
''' Word (the stand-in's text), on a closed year 2025 whose postings are set up by SQL.
''' </summary>
Public Class OverzichtenTests
    ''' <summary>
    ''' Each test starts from fresh data: the association gets a name, a running year and one bank
    ''' account tied to ledger 1120. The year then gets its own database, copied from the template
    ''' and filled by the Year calls below.
    ''' </summary>
    Public Sub New()
        FreshData()
        Vve("INSERT INTO Boekjaren VALUES ('2025','01-01-2025','12','Lopend (actief)')")
        Vve("UPDATE VvEAlgemeen SET AkteNaam = 'VvE De Linde'")
        Vve("INSERT INTO VvEBankrekeningen (Banknaam, Tnv, Plaats, Rekeningnummer, SoortRekening, gbrB) VALUES ('ABN AMRO','VvE De Linde','Utrecht','ABNANL2ANL91ABNA0417164300','Betaalrekening','1120')")
        ' The copy must come before every Year call, because they all write into this file.
        ' File.Copy without overwrite throws if the target file already exists.
        IO.File.Copy(Application.StartupPath & "/AppData/DataNieuw/Boekjaar.sdf", Application.StartupPath & "/AppData/Data/2025.sdf")
        ' A year with its result (revenue 600 - costs 365,50 = 234,50) posted on 9010 and 0800.
        Year("2025", "INSERT INTO GBRekeningen VALUES " &
             "('0100','0100 - Reservefonds',0,1000,'Balans',-1000), ('0800','0800 - Nog te bestemmen exploitatieresultaat',0,234.5,'Balans',-234.5)," &
             "('1100','1100 - Kas',100,40,'Balans',60), ('1120','1120 - Betaalrekening',1600,350,'Balans',1250)," &
             "('1300','1300 - Debiteuren',600,600,'Balans',0), ('1400','1400 - Crediteuren',250,325.5,'Balans',-75.5)," &
             "('2180','2180 - Kruisposten',100,100,'Balans',0), ('4100','4100 - Onderhoud',325.5,0,'Exploitatie',325.5)," &
             "('4200','4200 - Schoonmaak',40,0,'Exploitatie',40), ('8010','8010 - Servicekosten',0,600,'Exploitatie',-600)," &
             "('9010','9010 - Exploitatieresultaat',234.5,0,'Exploitatie',234.5)")
        ' Ledger card postings: four are on 1120 (debit 1000 + 600 = 1600, credit 100 + 250 = 350,
        ' saldo 1250, the same as 1120's row above) and one is on 1300, which the card for 1120
        ' must leave out. BK1-2 is inserted after BK1-3 so that the card's ordering is put to the
        ' test.
        Year("2025", "INSERT INTO GBKaarten VALUES ('BB:2025','01-01-2025','Beginbalans',1000,0,'1120','0101'), " &
             "('BK1-1','15-02-2025','Bijdragen februari',600,0,'1120','0215'), ('BK1:1','15-02-2025','Bijdragen februari',0,600,'1300','0215'), " &
             "('BK1-3','20-03-2025','Opname kas',0,100,'1120','0320'), ('BK1-2','10-03-2025','Factuur schilder',0,250,'1120','0310')")
        ' Three statements are on 1120 (Af 250 + 100 = 350, Bij 600) and the fourth is on 1130.
        ' The journal for the one registered account must therefore total 350 and 600 and leave
        ' out the fourth.
        Year("2025", "INSERT INTO Bankafschriften (Datum, Afschriftnummer, Tegenrekening, Omschrijving, Af, Bij, Status, Referentie, GBR) VALUES " &
             "('15-02-2025','1','1300 - Debiteuren','Bijdragen februari',0,600,'Verwerkt','','1120'), ('10-03-2025','2','1400 - Crediteuren','Factuur schilder',250,0,'Verwerkt','IF: 1','1120'), " &
             "('20-03-2025','2','2180 - Kruisposten','Opname kas',100,0,'Verwerkt','','1120'), ('01-04-2025','1','2180 - Kruisposten','Storting',0,500,'Verwerkt','','1130')")
        ' Both cash rows are on 1100, with 40 paid out and 100 received; these are the totals the
        ' cash-book test expects.
        Year("2025", "INSERT INTO Kasboek (Datum, Omschrijving, Tegenrekening, Uitgegeven, Ontvangen, Status, GBR) VALUES " &
             "('20-03-2025','Opname bank','2180 - Kruisposten',0,100,'Verwerkt','1100'), ('25-03-2025','Schoonmaakmiddelen','4200 - Schoonmaak',40,0,'Verwerkt','1100')")
        ' One invoice is paid and the other is still open with an empty Betaaldatum; together they
        ' make 250 + 75,50 = 325,50.
        Year("2025", "INSERT INTO Inkoopfacturen (Leverancier, Factuurnummer, Factuurdatum, Betaaldatum, Omschrijving, Bedrag, Grootboekrekening, Status) VALUES " &
             "('Schilder B.V.','F2025-017','01-03-2025','10-03-2025','Schilderwerk trappenhuis',250,'4100 - Onderhoud','Betaald'), ('Glazenwasser','G-88','01-04-2025','','Glazen april',75.5,'4100 - Onderhoud','Geboekt')")
        ' The two entries, 1000 + 234,50, give the journal total of 1234,50. The second moves the
        ' year's result from 9010 to 0800.
        Year("2025", "INSERT INTO Memoriaal (Datum, Omschrijving, Bedrag, Status, GBRvan, GBRnaar) VALUES " &
             "('01-01-2025','Beginbalans',1000,'Geboekt','1120 - Betaalrekening','0100 - Reservefonds'), ('31-12-2025','Exploitatieresultaat 2025',234.5,'Geboekt','9010 - Exploitatieresultaat','0800 - Nog te bestemmen exploitatieresultaat')")
        ' Two sales invoices make 350 + 250 = 600; only the first has direct debit and an account
        ' number.
        Year("2025", "INSERT INTO Verkoopfacturen (Debiteur, Factuurmaand, Omschrijving, Bedrag, Relatienumer, AutoIncasso, Bankrekening) VALUES " &
             "('Jansen, P.','februari','Servicekosten februari',350,1,'ja','NL02RABO0123456789'), ('De Vries, A.','februari','Servicekosten februari',250,2,'nee','')")
    End Sub

    ''' <summary>
    ''' FormMain → Financieel → Overzichten on year 2025; klik presses a button there, kies answers
    ''' the dialogs that button opens. Returns the text of the document(s) Word was given.
    ''' </summary>
    Private Function Rapport(ByVal klik As Action(Of FormOverzichten), Optional ByVal kies As Action(Of Form) = Nothing, Optional ByVal wachten As Boolean = True) As String
        ' geopend lets klik run once, even if the handler is called again for the overview form.
        Dim geopend = False
        ' Handler receives each form that opens. The overview runs klik, while every other form,
        ' such as the dialogs the buttons open, goes to kies; when kies is Nothing, those forms
        ' are left alone.
        Handler = Sub(f)
                      If TypeOf f Is FormOverzichten Then
                          ' Posted, so that the dialogs the button opens are answered (the answering
                          ' timer does not tick again inside its own tick).
                          If geopend Then Exit Sub
                          geopend = True
                          f.BeginInvoke(Sub()
                                            klik(CType(f, FormOverzichten))
                                            ' wachten is False where no document is expected,
                                            ' since Wacht would otherwise spin for the full 60
                                            ' seconds before the overview is closed.
                                            If wachten Then Wacht()
                                            f.Close()
                                        End Sub)
                      ElseIf kies IsNot Nothing Then
                          kies(f)
                      End If
                  End Sub
        ' The year is chosen on FormMain before the menu item is clicked, so the overview opens on
        ' the year the constructor filled.
        Run(Sub()
                Program.FormMain.Show()
                Program.FormMain.ComboBoxBoekjaar.SelectedItem = "2025"
                Program.FormMain.OverzichtenToolStripMenuItem.PerformClick()
            End Sub)
        ' Documents are joined with a form-feed character, so a test can tell two documents from
        ' one; with no document the result is the empty string.
        Return String.Join(ChrW(12), WordTexts())
    End Function

    ' The report runs on a BackgroundWorker: wait (pumping the UI thread) until Word got its text.
    Private Sub Wacht()
        ' Polls every 50 ms for at most 60 seconds, and DoEvents lets the worker's completion run
        ' on the UI thread. On timeout it returns silently, so the test fails on empty text
        ' instead of hanging.
        Dim klok = Stopwatch.StartNew()
        Do While WordTexts().Length = 0 AndAlso klok.Elapsed.TotalSeconds < 60
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        Loop
    End Sub

    <Fact>
    Public Sub Jaarrekening_sets_the_balance_beside_the_operating_account()
        ' Balance: Kas 60 + Betaalrekening 1250 = 1310 (Debiteuren and Kruisposten are 0), against
        ' Reservefonds 1000 + result 234,50 + Crediteuren 75,50 = 1310. Operating account: costs
        ' 325,50 + 40 + result 234,50 = 600, against Servicekosten 600.
        Dim tekst = Rapport(Sub(f) f.ButtonJaarrekening.PerformClick())
        Assert.StartsWith("VvE De Linde" & vbCrLf & "Jaarrekening 2025 - Balans", tekst)
        Assert.Contains("1100 - Kas" & vbTab & "60,00" & vbTab & "0100 - Reservefonds" & vbTab & "1000,00" & vbCrLf & "1120 - Betaalrekening" & vbTab & "1250,00" & vbTab & "0800 - Nog te bestemmen exploitatieresultaat" & vbTab & "234,50", tekst)
        Assert.Contains("Totaal" & vbTab & "1310,00" & vbTab & "Totaal" & vbTab & "1310,00", tekst)
        Assert.Contains("4100 - Onderhoud" & vbTab & "325,50" & vbTab & "8010 - Servicekosten" & vbTab & "600,00", tekst)
        Assert.Contains("Totaal" & vbTab & "600,00" & vbTab & "Totaal" & vbTab & "600,00", tekst)
        ' The result line is checked against 9010's stored saldo of 234,50, formatted with two
        ' decimals.
        Dim saldo9010 = CDec(Year("2025", "SELECT Saldo FROM GBRekeningen WHERE Rekeningnummer = '9010'").Rows(0)(0))
        Assert.Contains("Exploitatieresultaat" & vbTab & Format(saldo9010, "0.00") & vbCrLf, tekst)
        ' Skip(1) leaves the first recorded message out; any later message fails the test.
        Assert.Empty(Messages.Skip(1))
    End Sub

    <Fact>
    Public Sub Bank_journal_lists_the_statements_of_the_chosen_account_with_totals()
        ' Taking the first entry and pressing OK chooses the only registered account, the one on
        ' ledger 1120.
        Dim tekst = Rapport(Sub(f) f.ButtonBank.PerformClick(),
                            Sub(d)
                                Dim dialoog = CType(d, DialogSelectBankrekening)
                                dialoog.ListBoxRekeningen.SelectedIndex = 0
                                dialoog.OK_Button.PerformClick()
                            End Sub)
        Assert.StartsWith("VvE De Linde" & vbCrLf & "Dagboek Betaalrekening NL91ABNA0417164300 - 2025", tekst)
        Assert.Contains("2" & vbTab & "10-03-2025" & vbTab & "2" & vbTab & "1400 - Crediteuren" & vbTab & "Factuur schilder" & vbTab & "250,00" & vbTab & "0,00" & vbTab & "Verwerkt" & vbTab & "IF: 1", tekst)
        ' The 1130 statement must be absent, which shows the journal is limited to the chosen
        ' account.
        Assert.DoesNotContain("Storting", tekst)
        ' Af 250 + 100 = 350 and Bij 600, taken from the three 1120 statements.
        Assert.Contains("Totaal" & vbTab & vbTab & vbTab & vbTab & vbTab & "350,00" & vbTab & "600,00", tekst)
    End Sub

    <Fact>
    Public Sub Kasboek_journal_lists_the_chosen_cash_book_with_totals()
        ' A second cash ledger makes the dialog list two books, so the test chooses by name rather
        ' than by position.
        Year("2025", "INSERT INTO GBRekeningen VALUES ('1101','1101 - Kas 2',0,0,'Balans',0)")
        Dim tekst = Rapport(Sub(f) f.ButtonKas.PerformClick(),
                            Sub(d)
                                Dim dialoog = CType(d, DialogSelectKasboek)
                                dialoog.ListBoxKasboeken.SelectedItem = "1100 - Kas"
                                dialoog.OK_Button.PerformClick()
                            End Sub)
        Assert.StartsWith("VvE De Linde" & vbCrLf & "Kasboek 1100 - Kas - 2025", tekst)
        Assert.Contains("2" & vbTab & "25-03-2025" & vbTab & "Schoonmaakmiddelen" & vbTab & "4200 - Schoonmaak" & vbTab & "40,00" & vbTab & "0,00" & vbTab & "Verwerkt", tekst)
        ' The totals of the two 1100 rows: 40 out and 100 in.
        Assert.Contains("Totaal" & vbTab & vbTab & vbTab & vbTab & "40,00" & vbTab & "100,00", tekst)
    End Sub

    <Fact>
    Public Sub Purchase_invoice_journal_lists_the_invoices_with_their_total()
        Dim tekst = Rapport(Sub(f) f.ButtonInkoopfacturen.PerformClick())
        Assert.StartsWith("VvE De Linde" & vbCrLf & "Inkoopfacturen - 2025", tekst)
        Assert.Contains("1" & vbTab & "Schilder B.V." & vbTab & "F2025-017" & vbTab & "01-03-2025" & vbTab & "10-03-2025" & vbTab & "Schilderwerk trappenhuis" & vbTab & "250,00" & vbTab & "4100 - Onderhoud" & vbTab & "Betaald", tekst)
        Assert.Contains("Glazen april" & vbTab & "75,50", tekst)
        ' 250 + 75,50: the open invoice counts as well as the paid one.
        Assert.Contains("Totaal" & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "325,50", tekst)
    End Sub

    <Fact>
    Public Sub Memoriaal_journal_lists_the_entries_with_their_total()
        Dim tekst = Rapport(Sub(f) f.ButtonMemoriaal.PerformClick())
        Assert.StartsWith("VvE De Linde" & vbCrLf & "Memoriaal - 2025", tekst)
        Assert.Contains("2" & vbTab & "31-12-2025" & vbTab & "Exploitatieresultaat 2025" & vbTab & "234,50" & vbTab & "Geboekt" & vbTab & "9010 - Exploitatieresultaat" & vbTab & "0800 - Nog te bestemmen exploitatieresultaat", tekst)
        ' 1000 + 234,50 from the two entries.
        Assert.Contains("Totaal" & vbTab & vbTab & vbTab & "1234,50", tekst)
    End Sub

    <Fact>
    Public Sub Servicekosten_journal_lists_the_sales_invoices_with_their_total()
        Dim tekst = Rapport(Sub(f) f.ButtonServicekosten.PerformClick())
        Assert.StartsWith("VvE De Linde" & vbCrLf & "Servicekosten - 2025", tekst)
        Assert.Contains("1" & vbTab & "Jansen, P." & vbTab & "februari" & vbTab & "Servicekosten februari" & vbTab & "350,00" & vbTab & "ja" & vbTab & "NL02RABO0123456789", tekst)
        ' 350 + 250 from the two sales invoices.
        Assert.Contains("Totaal" & vbTab & vbTab & vbTab & vbTab & "600,00", tekst)
    End Sub

    <Fact>
    Public Sub Ledger_card_prints_the_postings_of_the_clicked_account_with_totals_and_saldo()
        Dim tekst = Rapport(Sub(f) f.Button3.PerformClick(),
                            Sub(d)
                                Dim dialoog = CType(d, DialogGrootboekrekeningen)
                                Dim grid = dialoog.GrootboekrekeningenDataGridView
                                ' Finds the row whose first cell is 1120; clicking a cell in it
                                ' chooses that account for printing.
                                Dim rij = grid.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells(0).Value.ToString = "1120").Index
                                ClickCell(grid, rij, 2)
                                dialoog.ButtonAfdrukken.PerformClick()
                                ' Waiting inside the dialog handler closes the dialog only after
                                ' the document has arrived, so the outer wait in Rapport finds the
                                ' text at once.
                                Wacht()
                                dialoog.Close()
                            End Sub)
        Assert.StartsWith("VvE De Linde" & vbCrLf & "Grootboekkaart 2025" & vbCrLf & "1120 - Betaalrekening" & vbCrLf, tekst)
        ' The stored BB:2025 is expected to be printed as BB-2025.
        Assert.Contains("BB-2025" & vbTab & "01-01-2025" & vbTab & "Beginbalans" & vbTab & "1000,00" & vbTab & "0,00" & vbCrLf & "BK1-1" & vbTab & "15-02-2025", tekst)
        ' Both its date and its number put BK1-2 ahead of BK1-3, even though it was inserted after
        ' it.
        Assert.True(tekst.IndexOf("BK1-2") < tekst.IndexOf("BK1-3"))
        ' BK1:1 is the posting on 1300.
        Assert.DoesNotContain("BK1:1", tekst)
        ' Debit 1000 + 600 = 1600, credit 100 + 250 = 350, saldo 1250.
        Assert.Contains("Totaal" & vbTab & vbTab & vbTab & "1600,00" & vbTab & "350,00" & vbCrLf & "Saldo" & vbTab & vbTab & vbTab & "1250,00", tekst)
    End Sub

    <Fact>
    Public Sub Bank_journal_refuses_when_no_account_is_chosen()
        ' OK is pressed with nothing selected, and wachten is False because no document should
        ' come.
        Dim tekst = Rapport(Sub(f) f.ButtonBank.PerformClick(), Sub(d) CType(d, DialogSelectBankrekening).OK_Button.PerformClick(), False)
        Assert.Contains("Er is geen bank-, betaal-, of spaarrekening gekozen!", Messages)
        ' The empty string means WordTexts received no document.
        Assert.Equal("", tekst)
    End Sub

    <Fact>
    Public Sub Kasboek_journal_refuses_when_no_cash_book_is_chosen_the_second_time()
        ' keer counts the dialogs shown: the first is cancelled after a choice and the second is
        ' confirmed without one.
        Dim keer = 0
        Dim tekst = Rapport(Sub(f)
                                f.ButtonKas.PerformClick()
                                f.ButtonKas.PerformClick()
                            End Sub,
                            Sub(d)
                                Dim dialoog = CType(d, DialogSelectKasboek)
                                keer += 1
                                If keer = 1 Then
                                    dialoog.ListBoxKasboeken.SelectedIndex = 0
                                    ' A choice followed by Cancel must make no journal. The
                                    ' refusal at the second OK shows that choice did not carry
                                    ' over.
                                    dialoog.Cancel_Button.PerformClick()
                                Else
                                    dialoog.OK_Button.PerformClick()
                                End If
                            End Sub, False)
        ' Two dialogs prove the first Cancel did not stop the second press from opening one.
        Assert.Equal(2, keer)
        Assert.Contains("Er is geen kasboek gekozen!", Messages)
        Assert.Equal("", tekst)
    End Sub

    <Fact>
    Public Sub A_report_button_pressed_while_a_report_is_made_starts_nothing()
        ' The second button is pressed while the first report is still being made on its
        ' BackgroundWorker, so it must start nothing and show no message.
        Dim tekst = Rapport(Sub(f)
                                f.ButtonMemoriaal.PerformClick()
                                f.ButtonServicekosten.PerformClick()
                            End Sub)
        Assert.StartsWith("VvE De Linde" & vbCrLf & "Memoriaal - 2025", tekst)
        ' Exactly one document arrived, and it is the Memoriaal.
        Assert.Single(WordTexts())
        Assert.Empty(Messages.Skip(1))
    End Sub

    <Fact>
    Public Sub Ledger_card_print_pressed_again_while_it_is_made_starts_nothing()
        Rapport(Sub(f) f.Button3.PerformClick(),
                Sub(d)
                    Dim dialoog = CType(d, DialogGrootboekrekeningen)
                    ' Picks the first account. The second print press comes while the first print
                    ' is still running.
                    ClickCell(dialoog.GrootboekrekeningenDataGridView, 0)
                    dialoog.ButtonAfdrukken.PerformClick()
                    dialoog.ButtonAfdrukken.PerformClick()
                    Wacht()
                    dialoog.Close()
                End Sub)
        Assert.Single(WordTexts())
        Assert.Empty(Messages.Skip(1))
    End Sub

    <Fact>
    Public Sub A_journal_whose_query_fails_is_not_made_from_the_rows_loaded_before()
        Rapport(Sub(f)
                    ' Presses each journal button in turn, pumping until BackgroundWorker1 is
                    ' idle, so no press lands on a busy worker.
                    Dim alle = Sub()
                                   For Each knop In {f.ButtonBank, f.ButtonKas, f.ButtonInkoopfacturen, f.ButtonMemoriaal, f.ButtonServicekosten}
                                       knop.PerformClick()
                                       Do While f.BackgroundWorker1.IsBusy
                                           Application.DoEvents()
                                       Loop
                                   Next
                               End Sub
                    ' First round: all five journals are made while their tables exist, and their
                    ' rows stay loaded in the form.
                    alle()
                    For Each tabel In {"Bankafschriften", "Kasboek", "Inkoopfacturen", "Memoriaal", "Verkoopfacturen"}
                        ' Dropping the tables makes every query in the second round fail.
                        Year("2025", "DROP TABLE " & tabel)
                    Next
                    alle()
                End Sub,
                Sub(d)
                    ' The bank and cash dialogs each take their first entry, and AcceptButton
                    ' confirms the choice.
                    If TypeOf d Is DialogSelectKasboek Then CType(d, DialogSelectKasboek).ListBoxKasboeken.SelectedIndex = 0 Else CType(d, DialogSelectBankrekening).ListBoxRekeningen.SelectedIndex = 0
                    d.AcceptButton.PerformClick()
                End Sub, False)
        ' There are five documents from the first round only and five fetch-error messages from
        ' the second, so a failed query makes no document from the rows loaded earlier.
        Assert.Equal(5, WordTexts().Length)
        Assert.Equal(5, Messages.Where(Function(m) m.StartsWith("Er is een fout opgetreden bij het ophalen")).Count())
    End Sub
End Class
