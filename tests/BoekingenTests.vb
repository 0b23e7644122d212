Imports WindowsApplication1

''' <summary>
''' Financieel - Boekingen, on a year made by DialogBoekjaar's own code, with a Betaalrekening
''' (ledger account 1120, prefix BK1) that holds 1000,00.
''' </summary>
Public Class BoekingenTests
    ''' <summary>
    ''' The row stores this IBAN after the BIC. A statement file for this IBAN is accepted, while
    ''' one for another IBAN is refused.
    ''' </summary>
    Private Const Iban As String = "NL91ABNA0417164300"
    ''' <summary>
    ''' Holds the first exception thrown by work on any form; Boekingen rethrows it after Run
    ''' returns, and later exceptions are dropped.
    ''' </summary>
    Private failure As Exception
    ''' <summary>
    ''' Holds the forms whose work is queued or running; a second call for a form already in the set
    ''' is ignored.
    ''' </summary>
    Private ReadOnly busy As New HashSet(Of Form)

    Public Sub New()
        FreshData()
        ' gbrB ties this account to ledger account 1120, whose totals the posting tests read back.
        ' Saldo starts at 0.
        Vve("INSERT INTO VvEBankrekeningen (Banknaam, Tnv, Plaats, Rekeningnummer, SoortRekening, Saldo, gbrB) VALUES ('ABN AMRO', 'VvE', 'Utrecht', 'ABNANL2A" & Iban & "', 'Betaalrekening', 0, '1120')")
        ' The year is made through DialogBoekjaar itself, so its files and ledger accounts are the
        ' ones the program creates.
        Run(Sub()
                Program.FormMain.Show()
                Dim d = Program.DialogBoekjaar
                d.Show()
                d.NumericUpDownBoekjaar.Value = 2025
                d.IngangsdatumDateTimePicker.Value = New Date(2025, 1, 1)
                d.LooptijdComboBox.Text = "12"
                d.ButtonOpslaan.PerformClick()
                ' The list of years is read again so that "2025" can be chosen.
                Program.FormMain.get_boekjaren()
                Program.FormMain.ComboBoxBoekjaar.SelectedItem = "2025"
            End Sub)
        Assert.Contains("Gegevens zijn opgeslagen en bestanden voor het nieuwe boekjaar zijn aangemaakt.", Messages)
        ' Account 1120 opens with 1000, the same opening balance the imported statement gives.
        Year("2025", "UPDATE GBRekeningen SET TotaalDebet = 1000, Saldo = 1000 WHERE Rekeningnummer = '1120'")
        ' The creation message is dropped so that Messages holds only what each test causes.
        Messages.Clear()
    End Sub

    ''' <summary>
    ''' Opens FormMain → Financieel → Boekingen and does work on each modal form that opens, on
    ''' that form's own message loop (so the boxes it shows get answered); the form is closed after.
    ''' </summary>
    Private Sub Boekingen(ByVal work As Action(Of Form))
        Handler = Sub(f)
                      If Not busy.Add(f) Then Exit Sub
                      ' The work is queued on the form's own message loop, so it runs once the
                      ' form is up, and the forms and boxes it opens are handled in turn.
                      f.BeginInvoke(Sub()
                                        Try
                                            work(f)
                                        Catch ex As Exception
                                            ' Assertions inside work throw here; keeping the first
                                            ' one lets the test fail with it once the forms are
                                            ' closed.
                                            If failure Is Nothing Then failure = ex
                                        End Try
                                        ' Work that ends with OK already closes the form;
                                        ' otherwise it is closed here so the modal call returns.
                                        If f.Visible Then f.Close()
                                        busy.Remove(f)
                                    End Sub)
                  End Sub
        Run(Sub() Program.FormMain.BoekingenToolStripMenuItem.PerformClick())
        If failure IsNot Nothing Then Throw failure
    End Sub

    ''' <summary>
    ''' The statements of the Betaalrekening: FormBoekingen's button, the account chosen in
    ''' DialogSelectBankrekening, then work on FormBankafschriften; Opened is any other form.
    ''' </summary>
    Private Sub Bank(ByVal work As Action(Of FormBankafschriften), Optional ByVal opened As Action(Of Form) = Nothing)
        ' Each form that opens on the way to the statements is recognised by its type.
        Boekingen(Sub(f)
                      If TypeOf f Is FormBoekingen Then
                          CType(f, FormBoekingen).ButtonBankafschriften.PerformClick()
                      ElseIf TypeOf f Is DialogSelectBankrekening Then
                          ' Index 0 is the only account, the Betaalrekening inserted in the
                          ' constructor.
                          CType(f, DialogSelectBankrekening).ListBoxRekeningen.SelectedIndex = 0
                          CType(f, DialogSelectBankrekening).OK_Button.PerformClick()
                      ElseIf TypeOf f Is FormBankafschriften Then
                          work(CType(f, FormBankafschriften))
                      Else
                          ' If opened is left Nothing, any other form makes this line throw, and
                          ' that exception is kept as the failure.
                          opened(f)
                      End If
                  End Sub)
    End Sub

    Private Function Rekening(ByVal nummer As String) As String
        ' Decimals are shown in the current culture, so 1325.5 reads "1325,5".
        Dim r = Year("2025", "SELECT TotaalDebet, TotaalCredit, Saldo FROM GBRekeningen WHERE Rekeningnummer = '" & nummer & "'").Rows(0)
        Return String.Join("/", CDec(r(0)), CDec(r(1)), CDec(r(2)))
    End Function

    <Fact>
    Public Sub A_line_entered_by_hand_and_changed_is_posted_with_its_new_amount()
        ' A line of 300 is saved and a change to "abc" is refused. Boeken then posts the 325.50 in
        ' the box, not the saved 300, giving a new saldo of 1000 + 325.50 = 1325,50.
        Bank(Sub(b)
                 b.MaskedTextBoxDatum.Text = "15-01-2025"
                 b.TextBoxAfschriftnummer.Text = "1"
                 b.TextBoxOmschrijving.Text = "Bijdrage januari"
                 b.ComboBoxVerwerking.SelectedItem = "Ontvangen of gestorneerde bijdrage"
                 b.TextBoxBij.Text = "300"
                 b.ButtonOpslaan.PerformClick()
                 ClickCell(b.DataGridViewAfschr, 0)
                 b.TextBoxBij.Text = "abc"
                 b.ButtonWijzigen.PerformClick()
                 b.TextBoxBij.Text = "325.50"
                 b.ButtonBoeken.PerformClick()
                 Assert.Equal("1325,50", b.TextBoxNieuwSaldo.Text)
             End Sub)
        Assert.Equal({"Het nieuwe bankafschrift is opgeslagen", "Er is geen correct bedrag ingevuld!", "Het bankafschrift is geboekt en in de administratie verwerkt"}, Messages.ToArray())
        Dim afschrift = Year("2025", "SELECT Datum, Tegenrekening, Bij, Status FROM Bankafschriften").Rows(0)
        Assert.Equal("15-01-2025|1300 - Debiteuren|325,5|Verwerkt", String.Join("|", afschrift(0), afschrift(1), CDec(afschrift(2)), afschrift(3)))
        Assert.Equal("0/325,5/-325,5", Rekening("1300"))
        ' 1120 is debited with 1000 + 325.5, while 1300 is credited and its Saldo goes negative.
        Assert.Equal("1325,5/0/1325,5", Rekening("1120"))
        Dim kaarten = Year("2025", "SELECT RefBoekstuk, Rekeningnummer, Debet, Credit, Sorteer FROM GBKaarten ORDER BY RefBoekstuk")
        ' There is one card per side, both for Boekstuk 1 with prefix BK1: '-' goes with the bank
        ' account 1120 and ':' with the counter account. Sorteer is the month and day, 0115 for 15
        ' January.
        Assert.Equal({"BK1-1 1120 325,5 0 0115", "BK1:1 1300 0 325,5 0115"}, kaarten.Rows.Cast(Of DataRow).Select(Function(r) String.Join(" ", r(0), r(1), CDec(r(2)), CDec(r(3)), r(4))).ToArray())
        ' The bank row's Saldo, inserted as 0, now equals the ledger saldo of 1120 rather than 0 +
        ' 325.5.
        Assert.Equal(1325.5D, CDec(Vve("SELECT Saldo FROM VvEBankrekeningen").Rows(0)(0)))
    End Sub

    <Fact>
    Public Sub Cancelling_a_posted_invoice_payment_reverses_it()
        ' A payment already posted: the invoice is Betaald, the statement line is Verwerkt with
        ' reference 'IF: 1', there are two cards of 250, and 1120 has gone from 1000 to 750.
        Year("2025", "INSERT INTO Inkoopfacturen (Leverancier, Factuurnummer, Betaaldatum, Bedrag, Status) VALUES ('Schilder B.V.', 'F2025-017', '20-01-2025', 250, 'Betaald');" &
             "INSERT INTO Bankafschriften (Datum, Afschriftnummer, Tegenrekening, Omschrijving, Af, Bij, Status, Referentie, GBR) VALUES ('20-01-2025', '2', '1400 - Crediteuren', 'Factuur F2025-017', 250, 0, 'Verwerkt', 'IF: 1', '1120');" &
             "INSERT INTO GBKaarten VALUES ('BK1:1', '20-01-2025', 'Factuur F2025-017', 250, 0, '1400', '0120'), ('BK1-1', '20-01-2025', 'Factuur F2025-017', 0, 250, '1120', '0120');" &
             "UPDATE GBRekeningen SET TotaalDebet = 250, Saldo = 250 WHERE Rekeningnummer = '1400';" &
             "UPDATE GBRekeningen SET TotaalCredit = 250, Saldo = 750 WHERE Rekeningnummer = '1120'")
        Bank(Sub(b)
                 ClickCell(b.DataGridViewAfschr, 0)
                 ' A Verwerkt line cannot be posted again; Annuleren is what undoes it.
                 Assert.False(b.ButtonBoeken.Enabled)
                 b.ButtonAnnuleren.PerformClick()
                 b.ComboBoxFilter.SelectedItem = "Verwerkt"
                 Assert.Equal(0, CType(b.DataGridViewAfschr.DataSource, DataTable).Rows.Count)
                 b.ComboBoxFilter.SelectedItem = "Opgeslagen"
                 Assert.Equal(1, CType(b.DataGridViewAfschr.DataSource, DataTable).Rows.Count)
             End Sub)
        Assert.Equal({"Het bankafschrift is geannuleerd en heeft nu de status 'Opgeslagen'."}, Messages.ToArray())
        ' Cancelling keeps the reference, sets the invoice back to Geboekt, returns 1400 to zero
        ' and 1120 to 1000, and deletes both cards.
        Assert.Equal("Opgeslagen|IF: 1", String.Join("|", Year("2025", "SELECT Status, Referentie FROM Bankafschriften").Rows(0).ItemArray))
        Assert.Equal("Geboekt", Year("2025", "SELECT Status FROM Inkoopfacturen").Rows(0)(0))
        Assert.Equal("0/0/0", Rekening("1400"))
        Assert.Equal("1000/0/1000", Rekening("1120"))
        Assert.Equal(0, Year("2025", "SELECT * FROM GBKaarten").Rows.Count)
    End Sub

    ''' <summary>
    ''' Imports one statement file from a folder of its own, after Eerst's work on the screen;
    ''' returns the folder.
    ''' </summary>
    Private Function Import(ByVal rekening As String, Optional ByVal eerst As Action(Of FormBankafschriften) = Nothing) As String
        ' Each import gets a folder of its own, named by a new GUID. A successful import empties
        ' it, and a refused one leaves the file there.
        Dim folder = IO.Path.Combine(IO.Path.GetTempPath(), "camt-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(folder)
        ' A camt.053 statement: it opens at 1000.00, has entries of -250.00, +325.50 and -12.34,
        ' and closes at 1000 - 250 + 325.50 - 12.34 = 1063.16. The first entry names a creditor
        ' IBAN and invoice F2025-017, the second has no counterparty, and the third has an IBAN of
        ' its own.
        IO.File.WriteAllText(IO.Path.Combine(folder, "afschrift.xml"),
            "<?xml version=""1.0"" encoding=""UTF-8""?><Document xmlns=""urn:iso:std:iso:20022:tech:xsd:camt.053.001.02""><BkToCstmrStmt><Stmt>" &
            "<Acct><Id><IBAN>" & rekening & "</IBAN></Id></Acct>" &
            "<Bal><Tp><CdOrPrtry><Cd>OPBD</Cd></CdOrPrtry></Tp><Amt Ccy=""EUR"">1000.00</Amt></Bal>" &
            "<Bal><Tp><CdOrPrtry><Cd>CLBD</Cd></CdOrPrtry></Tp><Amt Ccy=""EUR"">1063.16</Amt></Bal>" &
            "<Ntry><Amt Ccy=""EUR"">250.00</Amt><CdtDbtInd>DBIT</CdtDbtInd><BookgDt><Dt>2025-01-15</Dt></BookgDt>" &
            "<NtryDtls><TxDtls><RltdPties><CdtrAcct><Id><IBAN>NL02RABO0123456789</IBAN></Id></CdtrAcct></RltdPties></TxDtls></NtryDtls>" &
            "<AddtlNtryInf>/TRTP/SEPA OVERBOEKING/IBAN/NL02RABO0123456789/BIC/RABONL2U/NAME/Schilder B.V./REMI/Factuur F2025-017/EREF/NOTPROVIDED</AddtlNtryInf></Ntry>" &
            "<Ntry><Amt Ccy=""EUR"">325.50</Amt><CdtDbtInd>CRDT</CdtDbtInd><BookgDt><Dt>2025-01-20</Dt></BookgDt>" &
            "<AddtlNtryInf>SEPA Incasso batch   ledenbijdrage januari</AddtlNtryInf></Ntry>" &
            "<Ntry><Amt Ccy=""EUR"">12.34</Amt><CdtDbtInd>DBIT</CdtDbtInd><BookgDt><Dt>2025-01-25</Dt></BookgDt>" &
            "<AddtlNtryInf>/TRTP/SEPA OVERBOEKING/IBAN/NL55INGB0000000001/BIC/INGBNL2A/NAME/Energie BV/REMI/Termijn januari/EREF/NOTPROVIDED</AddtlNtryInf></Ntry>" &
            "</Stmt></BkToCstmrStmt></Document>")
        Bank(Sub(b)
                 ' eerst runs before Inlezen, so a line can be posted before the file is read.
                 If eerst IsNot Nothing Then eerst(b)
                 b.ButtonInlezen.PerformClick()
             End Sub,
             Sub(f)
                 ' The other form that opens during Inlezen is answered with the folder, through
                 ' the statement screen's FolderBrowserDialog1, and an OK result.
                 Program.FormBankafschriften.FolderBrowserDialog1.SelectedPath = folder
                 f.DialogResult = DialogResult.OK
             End Sub)
        Return folder
    End Function

    <Fact>
    Public Sub A_statement_file_is_imported_with_its_counter_accounts()
        ' A Geboekt invoice F2025-017 of 250 lets the first entry be matched to it.
        Year("2025", "INSERT INTO Inkoopfacturen (Leverancier, Factuurnummer, Bedrag, Status) VALUES ('Schilder B.V.', 'F2025-017', 250, 'Geboekt')")
        Dim folder = Import(Iban)
        Assert.Equal({"De nieuwe bankafschriften zijn ingelezen"}, Messages.ToArray())
        Dim rijen = Year("2025", "SELECT Datum, Tegenrekening, Omschrijving, Af, Bij, Status, Referentie, GBR FROM Bankafschriften ORDER BY Boekstuk")
        ' The matched entry gets 1400 - Crediteuren and reference 'IF: 1', the credit entry gets
        ' 1300 - Debiteuren, and the third gets no counter account. The description is rebuilt:
        ' the TRTP value leads, IBAN, BIC, NAME and REMI become IBAN:, BIC:, Naam: and
        ' Omschrijving:, EREF is left out, and runs of spaces become one.
        Assert.Equal({"15-01-2025|1400 - Crediteuren|SEPA OVERBOEKING/IBAN:NL02RABO0123456789/BIC:RABONL2U/Naam:Schilder B.V./Omschrijving:Factuur F2025-017|250|0|Ingelezen|IF: 1|1120",
                      "20-01-2025|1300 - Debiteuren|SEPA Incasso batch ledenbijdrage januari|0|325,5|Ingelezen||1120",
                      "25-01-2025||SEPA OVERBOEKING/IBAN:NL55INGB0000000001/BIC:INGBNL2A/Naam:Energie BV/Omschrijving:Termijn januari|12,34|0|Ingelezen||1120"},
                     rijen.Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r(0), r(1), r(2), CDec(r(3)), CDec(r(4)), r(5), r(6), r(7))).ToArray())
        ' The IBAN of the unmatched entry is written to tegenrekeningen.ini.
        Assert.Contains("NL55INGB0000000001", IO.File.ReadAllText(Application.StartupPath & "/AppData/Data/tegenrekeningen.ini"))
        Assert.Empty(IO.Directory.GetFiles(folder))
        ' Nothing read is posted, so Saldo is the ledger saldo of 1120, 1000, and not the closing
        ' 1063.16.
        Assert.Equal(1000D, CDec(Vve("SELECT Saldo FROM VvEBankrekeningen").Rows(0)(0)))
    End Sub

    <Fact>
    Public Sub A_statement_file_of_another_account_is_refused()
        Dim folder = Import("NL20INGB0001234567")
        ' The file stays where it was and no line is stored.
        Assert.Single(IO.Directory.GetFiles(folder))
        Assert.Equal({"IBAN keuze komt niet overeen met IBAN gegevens van het in te lezen bestand! Bewerking wordt afgebroken."}, Messages.ToArray())
        Assert.Equal(0, Year("2025", "SELECT * FROM Bankafschriften").Rows.Count)
    End Sub

    <Fact>
    Public Sub A_line_is_not_saved_with_an_amount_that_is_no_number_or_after_stopping_for_a_missing_invoice()
        ' These answers are for the boxes shown during the second save; with them the save ends
        ' without storing anything.
        Answers.Enqueue(DialogResult.OK)
        Answers.Enqueue(DialogResult.No)
        Bank(Sub(b)
                 b.MaskedTextBoxDatum.Text = "15-01-2025"
                 b.TextBoxOmschrijving.Text = "Factuur 99"
                 b.ComboBoxVerwerking.SelectedItem = "Betaling inkoopfactuur"
                 ' "abc" is refused at once; 99 then finds no invoice for "Factuur 99".
                 b.TextBoxAf.Text = "abc"
                 b.ButtonOpslaan.PerformClick()
                 b.TextBoxAf.Text = "99"
                 b.ButtonOpslaan.PerformClick()
             End Sub)
        Assert.Equal("Er is geen correct bedrag ingevuld!", Messages(0))
        Assert.StartsWith("Voor deze betaling is GEEN bijbehorende inkoopfactuur gevonden", Messages(1))
        Assert.Equal("Bewerking is afgebroken.", Messages(2))
        Assert.Equal(3, Messages.Count)
        Assert.Equal(0, Year("2025", "SELECT * FROM Bankafschriften").Rows.Count)
    End Sub

    <Fact>
    Public Sub A_memorial_entry_is_saved_and_posted()
        Boekingen(Sub(f)
                      If TypeOf f Is FormBoekingen Then
                          CType(f, FormBoekingen).ButtonMemoriaal.PerformClick()
                      Else
                          Dim m = CType(f, FormMemoriaal)
                          m.ComboBoxVan.Text = "1320 - Nog te ontvangen bedragen"
                          m.ComboBoxNaar.Text = "8010 - Servicekosten"
                          m.TextBoxOmschrijving.Text = "Correctie"
                          ' The amount is typed with a decimal point and comes out as 150,25.
                          m.TextBoxBedrag.Text = "150.25"
                          m.ButtonOpslaan.PerformClick()
                          ClickCell(m.DataGridViewMemoriaal, 0)
                          m.ButtonBoeken.PerformClick()
                      End If
                  End Sub)
        Assert.Equal({"De gegevens zijn opgeslagen", "De gegevens zijn geboekt in de administratie."}, Messages.ToArray())
        Assert.Equal("Geboekt", Year("2025", "SELECT Status FROM Memoriaal").Rows(0)(0))
        ' The entry passes through 2500, which is debited and credited alike so its Saldo is 0;
        ' 1320 is debited and 8010 is credited.
        Assert.Equal("150,25/150,25/0", Rekening("2500"))
        Assert.Equal("150,25/0/150,25", Rekening("1320"))
        Assert.Equal("0/150,25/-150,25", Rekening("8010"))
        ' One entry gives four cards, all for Boekstuk 1 with prefix MEMO, told apart by the
        ' separator.
        Assert.Equal({"MEMO-1", "MEMO:1", "MEMO;1", "MEMO=1"}, Year("2025", "SELECT RefBoekstuk FROM GBKaarten ORDER BY RefBoekstuk").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString).ToArray())
    End Sub

    ''' <summary>
    ''' Financieel - Boekingen - Memoriaal with an entry of 100 from 1320 to 8010 saved; work follows.
    ''' </summary>
    Private Sub Memoriaal(ByVal work As Action(Of FormMemoriaal))
        Boekingen(Sub(f)
                      If TypeOf f Is FormBoekingen Then
                          CType(f, FormBoekingen).ButtonMemoriaal.PerformClick()
                      Else
                          Dim m = CType(f, FormMemoriaal)
                          m.ComboBoxVan.Text = "1320 - Nog te ontvangen bedragen"
                          m.ComboBoxNaar.Text = "8010 - Servicekosten"
                          m.TextBoxOmschrijving.Text = "Correctie"
                          m.TextBoxBedrag.Text = "100"
                          m.ButtonOpslaan.PerformClick()
                          work(m)
                      End If
                  End Sub)
    End Sub

    <Fact>
    Public Sub A_posted_memorial_entry_chosen_after_a_saved_one_cannot_be_posted_again()
        ' This earlier saved entry is row 0; the entry the helper saves becomes row 1.
        Year("2025", "INSERT INTO Memoriaal (Datum, Omschrijving, Bedrag, Status, GBRvan, GBRnaar) VALUES ('02-01-2025', 'Eerste', 100, 'Opgeslagen', '1320 - Nog te ontvangen bedragen', '8010 - Servicekosten')")
        Memoriaal(Sub(m)
                      ' Row 0 is posted, then rows 1 and 0 are clicked again. The second Boeken
                      ' adds nothing, so there are four cards and 2500 stays 100/100/0.
                      ClickCell(m.DataGridViewMemoriaal, 0)
                      m.ButtonBoeken.PerformClick()
                      ClickCell(m.DataGridViewMemoriaal, 1)
                      ClickCell(m.DataGridViewMemoriaal, 0)
                      m.ButtonBoeken.PerformClick()
                  End Sub)
        Assert.Equal(4, Year("2025", "SELECT * FROM GBKaarten").Rows.Count)
        Assert.Equal("100/100/0", Rekening("2500"))
    End Sub

    <Fact>
    Public Sub A_memorial_posting_that_fails_halfway_is_undone_and_not_reported_as_posted()
        ' Without ledger account 8010 the posting cannot finish, so it is undone: the entry stays
        ' Opgeslagen and no card or total remains.
        Year("2025", "DELETE FROM GBRekeningen WHERE Rekeningnummer = '8010'")
        Memoriaal(Sub(m)
                      ClickCell(m.DataGridViewMemoriaal, 0)
                      m.ButtonBoeken.PerformClick()
                  End Sub)
        Assert.Contains("Bestanden zijn hersteld. Gegevens zijn NIET verwerkt.", Messages)
        Assert.DoesNotContain("De gegevens zijn geboekt in de administratie.", Messages)
        Assert.Equal("Opgeslagen", Year("2025", "SELECT Status FROM Memoriaal").Rows(0)(0))
        Assert.Equal(0, Year("2025", "SELECT * FROM GBKaarten").Rows.Count)
        Assert.Equal("0/0/0", Rekening("2500"))
    End Sub

    <Fact>
    Public Sub The_chosen_invoices_are_put_in_payment_on_a_date_other_than_today()
        ' Of the three invoices, only the two that are Geboekt are offered.
        Year("2025", "INSERT INTO Inkoopfacturen (Leverancier, Factuurnummer, Bedrag, Status) VALUES ('Schilder B.V.', 'F1', 100, 'Geboekt'), ('Energie BV', 'E7', 80, 'Geboekt'), ('Lift BV', 'L3', 60, 'Betaald')")
        Boekingen(Sub(f)
                      If TypeOf f Is FormBoekingen Then
                          CType(f, FormBoekingen).ButtonFacturenBetalen.PerformClick()
                      Else
                          Dim d = CType(f, DialogSelectFactuur)
                          Assert.Equal(2, d.ListBoxSelectFactuur.Items.Count)
                          d.ListBoxSelectFactuur.SetSelected(1, True)
                          ' This first OK, with the date still today, is refused; the second, with
                          ' 1 March 2025, puts the selected invoice E7 in payment.
                          d.OK_Button.PerformClick()
                          d.DateTimePickerBetaaldatum.Value = New Date(2025, 3, 1)
                          d.OK_Button.PerformClick()
                      End If
                  End Sub)
        Assert.Equal({"Vandaag is geen geldige betaaldatum.", "De gekozen facturen staan in betaling per 01-03-2025."}, Messages.ToArray())
        ' F1 keeps Geboekt and an empty Betaaldatum, which joins as a trailing space.
        Assert.Equal({"F1 Geboekt ", "E7 In betaling 01-03-2025", "L3 Betaald "}, Year("2025", "SELECT Factuurnummer, Status, Betaaldatum FROM Inkoopfacturen ORDER BY Boekstuk").Rows.Cast(Of DataRow).Select(Function(r) String.Join(" ", r.ItemArray)).ToArray())
    End Sub

    <Fact>
    Public Sub Boekingen_needs_a_year_and_opens_each_booking_screen()
        Dim opened As New List(Of String)
        Run(Sub()
                ' With no year selected and boekjaar set to ".. S", the menu refuses before any
                ' form opens.
                Program.FormMain.ComboBoxBoekjaar.SelectedIndex = -1
                Program.FormMain.boekjaar = ".. S"
                Program.FormMain.BoekingenToolStripMenuItem.PerformClick()
            End Sub)
        Assert.Equal({"Er is geen boekjaar geselecteerd!"}, Messages.ToArray())
        Messages.Clear()
        Run(Sub() Program.FormMain.ComboBoxBoekjaar.SelectedItem = "2025")
        ' Each button of FormBoekingen is clicked in turn, and every form it opens is recorded by
        ' its title and then closed.
        Boekingen(Sub(f)
                      opened.Add(f.Text)
                      If TypeOf f Is FormBoekingen Then
                          Dim b = CType(f, FormBoekingen)
                          For Each button In {b.ButtonBankafschriften, b.ButtonMemoriaal, b.ButtonProlongatie, b.ButtonEenmaligebijdrage, b.ButtonFacturenBetalen}
                              button.PerformClick()
                          Next
                      ElseIf TypeOf f Is DialogSelectBankrekening Then
                          ' OK with no account chosen gives the refusal that is checked below.
                          CType(f, DialogSelectBankrekening).OK_Button.PerformClick()
                      End If
                  End Sub)
        Assert.Contains("Er is geen bank-, betaal-, of spaarrekening gekozen!", Messages)
        ' The titles are compared exactly, double spaces included.
        Assert.Equal({"Financieel - Boekingen", "Financieel - Selectie -  Bankrekening", "Financieel  - Boekingen - Memoriaal", "Financieel - Boekingen - Prolongatie Servicekosten", "Financieel - Selectie - Eenmalige bijdrage", "Selecteer Facturen."}, opened.ToArray())
    End Sub

    <Fact>
    Public Sub A_closed_year_keeps_the_saldo_of_the_account()
        Vve("UPDATE Boekjaren SET Status = 'Afgesloten'; UPDATE VvEBankrekeningen SET Saldo = 1000")
        ' Reading the years again lets FormMain see the closed status.
        Run(Sub() Program.FormMain.get_boekjaren())
        ' In a closed year Boeken is hidden, and opening the statements leaves Saldo at 1000.
        Bank(Sub(b) Assert.False(b.ButtonBoeken.Visible))
        Assert.Equal(1000D, CDec(Vve("SELECT Saldo FROM VvEBankrekeningen").Rows(0)(0)))
    End Sub

    <Fact>
    Public Sub A_statement_file_is_imported_after_a_line_was_posted()
        ' 700 plus the 300 posted below makes 1000, which equals the file's opening balance; the
        ' import then adds three lines to the one posted, four in all.
        Year("2025", "UPDATE GBRekeningen SET TotaalDebet = 700, Saldo = 700 WHERE Rekeningnummer = '1120'")
        Import(Iban, Sub(b)
                         b.MaskedTextBoxDatum.Text = "10-01-2025"
                         b.TextBoxOmschrijving.Text = "Bijdrage"
                         b.ComboBoxVerwerking.SelectedItem = "Ontvangen of gestorneerde bijdrage"
                         b.TextBoxBij.Text = "300"
                         b.ButtonOpslaan.PerformClick()
                         ClickCell(b.DataGridViewAfschr, 0)
                         b.ButtonBoeken.PerformClick()
                     End Sub)
        Assert.Equal("De nieuwe bankafschriften zijn ingelezen", Messages.Last())
        Assert.Equal(4, Year("2025", "SELECT * FROM Bankafschriften").Rows.Count)
    End Sub

    <Fact>
    Public Sub A_creditor_line_without_invoice_is_asked_about_saved_when_edited_and_not_booked()
        Year("2025", "INSERT INTO Inkoopfacturen (Leverancier, Factuurnummer, Bedrag, Status) VALUES ('Schilder B.V.', 'F1', 100, 'Geboekt')")
        Bank(Sub(b)
                 ' Each string is a description and an amount, split at the last space: "Factuur
                 ' F1" for 100 matches invoice F1, and "Factuur 99" for 99 matches none.
                 For Each regel In {"Factuur F1 100", "Factuur 99 99"}
                     b.MaskedTextBoxDatum.Text = "15-01-2025"
                     b.TextBoxOmschrijving.Text = regel.Substring(0, regel.LastIndexOf(" "))
                     b.ComboBoxVerwerking.SelectedItem = "Betaling inkoopfactuur"
                     b.TextBoxAf.Text = regel.Substring(regel.LastIndexOf(" ") + 1)
                     b.ButtonOpslaan.PerformClick()
                 Next
                 ' Row 1 is the line without an invoice; it is posted and then changed to 98.
                 ClickCell(b.DataGridViewAfschr, 1)
                 b.ButtonBoeken.PerformClick()
                 b.TextBoxAf.Text = "98"
                 b.ButtonWijzigen.PerformClick()
             End Sub)
        ' The missing-invoice notice, mapped to "?", comes before the second line is saved, before
        ' posting it is refused and before its change is saved; the first line gets none.
        Assert.Equal({"Het nieuwe bankafschrift is opgeslagen", "?", "Het nieuwe bankafschrift is opgeslagen", "?", "Er is geen referentie naar een factuur gevonden voor deze boeking. De bewerking wordt afgebroken.", "?", "De wijzigingen zijn opgeslagen."},
                     Messages.Select(Function(m) If(m.StartsWith("Voor deze betaling is GEEN"), "?", m)).ToArray())
        ' The matched line keeps 'IF: 1', the other has no reference and an amount of 98, both
        ' stay Opgeslagen, and nothing was posted.
        Assert.Equal({"IF: 1 100 Opgeslagen", " 98 Opgeslagen"}, Year("2025", "SELECT Referentie, Af, Status FROM Bankafschriften ORDER BY Boekstuk").Rows.Cast(Of DataRow).Select(Function(r) String.Join(" ", r(0), CDec(r(1)), r(2))).ToArray())
        Assert.Equal(0, Year("2025", "SELECT * FROM GBKaarten").Rows.Count)
    End Sub
End Class
