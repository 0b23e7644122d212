''' <summary>
''' The letters of FormCorrespondentie, made from FormMain → Correspondentie: choose the model,
''' fill its boxes, press Maak brief and read the text the Word stand-in wrote.
''' </summary>
Public Class CorrespondentieTests
    ''' <summary>
    ''' Form feed character; the tests treat it as the page break in the text Word wrote, so a
    ''' letter sent to every owner splits into one page per owner.
    ''' </summary>
    Private Const FF As Char = ChrW(12)

    ''' <summary>
    ''' Each test gets a fresh data set with two owners, one notary, one collection agency, one
    ''' meeting place and the 2025 year data. Every amount the letters must show comes from the rows
    ''' set up here.
    ''' </summary>
    Public Sub New()
        FreshData()
        ' TotaalBreukdelen 100 is the denominator for each owner's share of the reserve. The name,
        ' address, phone and email set here come back as the manager's block in Brief5 and Brief9.
        Vve("UPDATE VvEAlgemeen SET AkteNaam = 'VvE Parkzicht', CorrespNaam = 'Beheer Noord', AdresSecr = 'Laan 9', Postcode = '9700 AB', " &
            "Plaats = 'Groningen', TotaalBreukdelen = 100, Telefoonummer = '050-1234567', Email = 'info@parkzicht.nl'")
        ' The year start 01-01-2025 is the "met ingang van" date in Brief1.
        Vve("INSERT INTO Boekjaren VALUES ('2025','01-01-2025','12','Lopend (actief)')")
        ' The approved budget's date 15-12-2024 feeds Brief1. The second row, of kind EenmaligDB,
        ' is the only one Brief2 offers in ComboBox1, as 01-06-2025.
        Vve("INSERT INTO Begrotingen VALUES ('2025','Goedgekeurd','15-12-2024'), ('01-06-2025','EenmaligDB','')")
        ' The letters show this stored number without its first eight characters, as
        ' "NL01INGB0001234567", together with the Tnv and Plaats.
        Vve("INSERT INTO VvEBankrekeningen (Banknaam, Tnv, Plaats, Rekeningnummer, SoortRekening, gbrB) VALUES " &
            "('ING','VvE Parkzicht','Groningen','INGBNL2ANL01INGB0001234567','Betaalrekening','1120')")
        ' Two relations of category App. Eigenaar, one Notaris, one Incassobureau and one Overig.
        ' An empty NaamAan2 gives a one-name address block, while a filled one gives "NaamAan1 en"
        ' followed by NaamAan2 on the next line. The Aanhef feeds the salutation, as Brief14's
        ' "Geachte heer De Boer," shows.
        Vve("INSERT INTO Relaties (Adres, Postcode, Woonplaats, Categorie, CompositNaam, NaamAan1, NaamAan2, Aanhef) VALUES " &
            "('Laan 1','9700 AA','Groningen','App. Eigenaar','Jansen, P.','P. Jansen','M. Jansen','heer en mevrouw Jansen'), " &
            "('Dorpsstraat 2','9751 BB','Haren','App. Eigenaar','Bakker, K.','K. Bakker','','heer Bakker'), " &
            "('Zuiderweg 5','9722 CC','Groningen','Notaris','Notariaat Zuid','Mr. A. de Boer','','heer De Boer'), " &
            "('Postbus 10','9700 ZZ','Groningen','Incassobureau','Incasso Noord BV','Incasso Noord BV','','heer, mevrouw'), " &
            "('Kerkstraat 3','9711 DD','Groningen','Overig','Buurthuis De Kern','Buurthuis De Kern','','heer, mevrouw')")
        ' The 10 and 30 match the reserve shares the tests expect: 5000 × 10/100 = 500 for A01 and
        ' 5000 × 30/100 = 1500 for A02.
        Vve("INSERT INTO VvEAppartementen VALUES ('A01','Boven','Wonen',1,10,'A01 - Boven - Wonen'), ('A02','Beneden','Wonen',1,30,'A02 - Beneden - Wonen')")
        ' Owners are tied to apartments by the apartment's combined text from the sixth column
        ' above and by the relation's CompositNaam.
        Vve("INSERT INTO Eigenaarregister (Appartement, Eigenaar, Begindatum, Einddatum) VALUES " &
            "('A01 - Boven - Wonen','Jansen, P.','01-03-2025','00-00-0000'), ('A02 - Beneden - Wonen','Bakker, K.','01-01-2020','00-00-0000')")
        ' The two rows with Status Ingevoerd supply the sellers Brief8 lists, sorted as "Bakker,
        ' K.", "Jansen, P.". The single Verwerkt row supplies the only buyer Brief9 offers. The
        ' Notaris text matches a relation's CompositNaam, which is how Brief8 finds the notary's
        ' address.
        Vve("INSERT INTO Eigendomsoverdracht (DatumOverdracht, Verkoper, Koper, Notaris, Status, AppIndex) VALUES " &
            "('15-07-2025','Bakker, K.','Visser, L.','Notariaat Zuid','Ingevoerd','A02:'), " &
            "('01-12-2025','Jansen, P.','De Wit, R.','Notariaat Zuid','Ingevoerd','A01:'), " &
            "('01-03-2025','Smit, J.','Jansen, P.','Notariaat Zuid','Verwerkt','A01:')")
        ' File.Copy without overwrite throws if 2025.sdf already exists. The new file is the year
        ' database the Year("2025", …) statements below fill, so this copy must come first.
        IO.File.Copy(Application.StartupPath & "/AppData/DataNieuw/Boekjaar.sdf", Application.StartupPath & "/AppData/Data/2025.sdf")
        ' 120,25 is the first owner's monthly amount in Brief1 and Brief9. The 80 is the second
        ' owner's base amount, shown alone in Brief8.
        Year("2025", "INSERT INTO Servicekosten (Appartement, Eigenaar, Bijdrage) VALUES ('A01 - Boven - Wonen','Jansen, P.',120.25), ('A02 - Beneden - Wonen','Bakker, K.',80)")
        ' The 15 advance is added to the second owner's contribution in Brief1: 80 + 15 = 95,
        ' shown as "€95 per maand".
        Year("2025", "INSERT INTO Voorschot (Relatie, Bedrag, Omschrijving, GBR) VALUES ('Bakker, K.',15,'Lift','1320')")
        ' One-off amounts per owner for Brief2: 250 and 750. Their Betaaldatum 01-06-2025 becomes
        ' the "vóór" date.
        Year("2025", "INSERT INTO Eenmaligebijdrage (Appartement, Eigenaar, Bijdrage, Betaaldatum) VALUES " &
             "('A01 - Boven - Wonen','Jansen, P.',250,'01-06-2025'), ('A02 - Beneden - Wonen','Bakker, K.',750,'01-06-2025')")
        ' The -5000 balance on the reserve account is shown as a reserve of € 5000,00 in Brief8
        ' and Brief10, and it is the base of the shares above.
        Year("2025", "INSERT INTO GBRekeningen VALUES ('0100','0100 - Reserve onderhoud',0,5000,'Balans',-5000)")
    End Sub

    ''' <summary>
    ''' Opens Correspondentie for 2025, chooses the model, lets fill set the boxes, presses Maak brief
    ''' and closes. Returns the texts of the documents Word showed.
    ''' </summary>
    Private Function Brief(ByVal model As String, Optional ByVal fill As Action(Of FormCorrespondentie) = Nothing) As String()
        ' The form handler has to be set before Run opens the form, or the form would open with
        ' nothing to drive it.
        Gebruik(Sub(c)
                    c.ComboBoxBriefmodellen.SelectedItem = model
                    If fill IsNot Nothing Then fill(c)
                    c.ButtonMaakbrief.PerformClick()
                    ' Closing the form lets Run return; without it the test would wait on an open
                    ' form.
                    c.ButtonSluiten.PerformClick()
                End Sub)
        Run(Sub()
                ' Choosing the year before opening Correspondentie matters, because the menu
                ' refuses to open the form without a year (see
                ' Correspondentie_needs_a_year_and_a_model).
                Program.FormMain.Show()
                Program.FormMain.ComboBoxBoekjaar.SelectedItem = "2025"
                Program.FormMain.CorrespondentieToolStripMenuItem.PerformClick()
            End Sub)
        ' Rethrows an exception the form body hit, such as a failed Assert inside fill, so the
        ' test fails with it instead of only seeing a closed form.
        If fout IsNot Nothing Then Throw fout
        ' Any message box starting with "Fout" means a letter failed even though Word may still
        ' have produced text.
        Assert.DoesNotContain(Messages, Function(m) m.StartsWith("Fout"))
        ' One entry per Maak brief click that reached Word, in order. A test that clicks inside
        ' fill therefore gets its own texts first and the final click last.
        Return WordTexts()
    End Function

    ''' <summary>
    ''' Handler runs inside the timer that answers the message boxes, which does not tick again
    ''' until it returns: the form is used once, after the handler, so the letters' boxes are answered.
    ''' </summary>
    Private Sub Gebruik(ByVal body As Action(Of FormCorrespondentie))
        ' Only the first form the handler sees is driven; later forms, such as the message boxes,
        ' pass through untouched.
        Dim gebruikt = False
        Handler = Sub(f)
                      If gebruikt Then Exit Sub
                      gebruikt = True
                      ' BeginInvoke queues the body on the form's thread, so it runs after the
                      ' handler returns and the answering timer can tick again for the boxes the
                      ' letters raise.
                      f.BeginInvoke(New Action(Sub()
                                                   Try
                                                       body(CType(f, FormCorrespondentie))
                                                   Catch ex As Exception
                                                       ' The exception is kept for the caller to rethrow,
                                                       ' and the form is closed so Run can end instead of
                                                       ' hanging on a form whose body stopped halfway.
                                                       fout = ex
                                                       f.Close()
                                                   End Try
                                               End Sub))
                  End Sub
    End Sub

    ''' <summary>
    ''' Set only by Gebruik's body; checked after Run in Brief and in
    ''' Each_letter_that_fails_quits_its_hidden_Word.
    ''' </summary>
    Private fout As Exception

    Private Function Pages(ByVal text As String) As String()
        ' A text with no form feed gives a one-element array, so a single letter has Length 1.
        Return text.Split(FF)
    End Function

    <Fact>
    Public Sub Brief1_gives_each_owner_the_monthly_contribution_with_advances()
        ' One Word document holding a page per owner; the second owner's page comes first, with
        ' the monthly amount 80 + 15 = 95.
        Dim p = Pages(Assert.Single(Brief("Mededeling nieuwe periodieke bijdrage - aan eigenaars.")))
        Assert.Equal(2, p.Length)
        Assert.Contains("K. Bakker" & vbCrLf & "Dorpsstraat 2" & vbCrLf & "9751 BB Haren", p(0))
        Assert.Contains("bedrag van €95 per maand.", p(0))
        ' The first owner has two names, so the block reads "NaamAan1 en", then NaamAan2, then the
        ' address.
        Assert.Contains("P. Jansen en" & vbCrLf & "M. Jansen" & vbCrLf & "Laan 1" & vbCrLf & "9700 AA Groningen", p(1))
        Assert.Contains("bedrag van €120,25 per maand.", p(1))
        Assert.Contains("Op 15-12-2024 heeft de Vereniging van Eigenaars de nieuwe begroting goedgekeurd.", p(1))
        Assert.Contains("met ingang van 01-01-2025.", p(1))
        Assert.Contains("IBAN: NL01INGB0001234567 t.n.v. VvE Parkzicht te Groningen.", p(1))
    End Sub

    <Fact>
    Public Sub Brief1_stops_when_the_year_is_not_the_right_one()
        ' Answers are consumed in order by the message boxes. The second answer, No, is what makes
        ' the form stop with the "choose the right year" message instead of writing the letter.
        Answers.Enqueue(DialogResult.OK)
        Answers.Enqueue(DialogResult.No)
        Gebruik(Sub(c)
                    c.ComboBoxBriefmodellen.SelectedItem = "Mededeling nieuwe periodieke bijdrage - aan eigenaars."
                    c.ButtonMaakbrief.PerformClick()
                    c.Close()
                End Sub)
        Run(Sub()
                Program.FormMain.Show()
                Program.FormMain.ComboBoxBoekjaar.SelectedItem = "2025"
                Program.FormMain.CorrespondentieToolStripMenuItem.PerformClick()
            End Sub)
        Assert.Contains("Kies eerst het correcte boekjaar in het hoofdmenu en begin opnieuw.", Messages)
        ' No text at all confirms that Word was never given a letter after the refusal.
        Assert.Empty(WordTexts())
    End Sub

    <Fact>
    Public Sub Brief2_gives_each_owner_the_one_off_contribution_of_the_chosen_budget()
        Dim p = Pages(Assert.Single(Brief("Mededeling eenmalige bijdrage - aan eigenaars.", Sub(c)
                ' Only the EenmaligDB budget is offered, not the approved one from the same table.
                Assert.Equal({"01-06-2025"}, c.ComboBox1.Items.Cast(Of String)().ToArray())
                c.ComboBox1.SelectedItem = "01-06-2025"
                ' The masked box gets digits only; the letter shows them with dashes, as
                ' 20-05-2025.
                c.MaskedTextBox1.Text = "20052025"
            End Sub)))
        Assert.Equal(2, p.Length)
        ' The second owner's page comes first again, with 750; the first owner's page follows with
        ' 250.
        Assert.Contains("vastgesteld op een bedrag van € 750" & vbCrLf, p(0))
        Assert.Contains("vastgesteld op een bedrag van € 250" & vbCrLf, p(1))
        Assert.Contains("moet worden voldaan vóór 01-06-2025", p(1))
        Assert.Contains("Op 20-05-2025 heeft de Vereniging", p(1))
    End Sub

    <Fact>
    Public Sub Brief3_reminds_the_chosen_owner()
        Dim t = Assert.Single(Brief("Betalingsherinnering - aan eigenaar.", Sub(c)
                c.ComboBox1.SelectedItem = "Jansen, P."
                ' The amount text is copied into the letter as typed, "240,50", without
                ' reformatting.
                c.TextBox1.Text = "240,50"
                c.TextBox2.Text = "mei en juni"
            End Sub))
        ' Unlike Brief1, this letter's block has a space after "en" before the line break.
        Assert.Contains("P. Jansen en " & vbCrLf & "M. Jansen" & vbCrLf & "Laan 1", t)
        Assert.Contains("betalingsachterstand heeft van € 240,50", t)
        Assert.Contains("maand(en): mei en juni", t)
        Assert.Contains("IBAN: NL01INGB0001234567", t)
    End Sub

    <Fact>
    Public Sub Brief4_adds_the_collection_costs_with_VAT()
        Dim t = Assert.Single(Brief("Aanmaning - aan eigenaar. (veertien dagen brief)", Sub(c)
                c.ComboBox1.SelectedItem = "Bakker, K."
                ' The expected costs of €514,25 equal 425 × 1.21, that is 425 plus 21 percent VAT.
                c.TextBox1.Text = "3000"
                c.TextBox5.Text = "maart t/m mei"
            End Sub))
        Assert.Contains("K. Bakker" & vbCrLf & "Dorpsstraat 2", t)
        Assert.Contains("Het openstaande bedrag is €3000 en is opgebouwd in de periode:" & vbCrLf & "maart t/m mei", t)
        Assert.Contains("bedragen de incassokosten €514,25 inclusief BTW.", t)
    End Sub

    <Fact>
    Public Sub Brief5_asks_the_agency_to_collect_from_the_owner()
        Dim t = Assert.Single(Brief("Verzoek tot invordering - aan incassobureau.", Sub(c)
                ' ComboBox2 lists only relations of category Incassobureau, so the Overig and
                ' Notaris relations are absent.
                Assert.Equal({"Incasso Noord BV"}, c.ComboBox2.Items.Cast(Of String)().ToArray())
                c.ComboBox1.SelectedItem = "Bakker, K."
                c.ComboBox2.SelectedItem = "Incasso Noord BV"
                c.TextBox1.Text = "500,00"
                c.MaskedTextBox2.Text = "01022025"
            End Sub))
        Assert.Contains("Incasso Noord BV" & vbCrLf & "Postbus 10" & vbCrLf & "9700 ZZ Groningen", t)
        Assert.Contains("K. Bakker" & vbCrLf & "Dorpsstraat 2" & vbCrLf & "9751 BB Haren", t)
        ' The manager's block uses CorrespNaam, AdresSecr, Postcode, Plaats and Email from
        ' VvEAlgemeen.
        Assert.Contains("Beheer Noord" & vbCrLf & "Laan 9" & vbCrLf & "9700 AB Groningen" & vbCrLf & "info@parkzicht.nl", t)
        Assert.Contains("bedraagt momenteel € 500,00", t)
        Assert.Contains("Op 01-02-2025 hebben wij de laatste betaling", t)
    End Sub

    <Fact>
    Public Sub Brief6_tells_the_owner_which_agency_collects()
        Dim t = Assert.Single(Brief("Mededeling incassobureau ingeschakeld - aan eigenaar.", Sub(c)
                c.ComboBox1.SelectedItem = "Bakker, K."
                c.ComboBox2.SelectedItem = "Incasso Noord BV"
                ' TextBox1 is the administration fee here, copied as typed, "25".
                c.TextBox1.Text = "25"
            End Sub))
        Assert.Contains("K. Bakker" & vbCrLf & "Dorpsstraat 2", t)
        Assert.Contains("uit handen gegeven aan:" & vbCrLf & "Incasso Noord BV", t)
        Assert.Contains("€ 25 administratiekosten", t)
    End Sub

    <Fact>
    Public Sub Brief7_sets_out_the_payment_plan()
        Dim t = Assert.Single(Brief("Overeenkomst betalingsregeling - aan eigenaar.", Sub(c)
                c.ComboBox1.SelectedItem = "Bakker, K."
                ' Three dates and two amounts entered as typed; the masked dates come out with
                ' dashes, as 01-04-2025, 01-05-2025 and 01-10-2025.
                c.MaskedTextBox1.Text = "01042025"
                c.TextBox2.Text = "600"
                c.TextBox3.Text = "100"
                c.MaskedTextBox4.Text = "01052025"
                c.MaskedTextBox5.Text = "01102025"
            End Sub))
        Assert.Contains("K. Bakker" & vbCrLf & "Dorpsstraat 2", t)
        Assert.Contains("besproken op 01-04-2025, stellen wij hierbij een betaalafspraak voor om uw achterstand van € 600 te voldoen", t)
        Assert.Contains("een bedrag van € 100 als maandelijkse aflossing, vanaf 01-05-2025", t)
        Assert.Contains("per 01-10-2025 zijn voldaan.", t)
    End Sub

    <Fact>
    Public Sub Brief8_gives_the_notary_the_entered_transfer_of_the_seller()
        Dim teksten = Brief("Informatie aan notaris i.v.m. eigendomsoverdracht.", Sub(c)
                ' Both sellers of Ingevoerd transfers appear; the Verwerkt transfer's seller does
                ' not.
                Assert.Equal({"Bakker, K.", "Jansen, P."}, c.ComboBox1.Items.Cast(Of String)().ToArray())
                c.ComboBox1.SelectedItem = "Jansen, P."
                ' A click inside fill makes the first letter; Brief's own click then makes the
                ' second for the newly chosen seller, hence two texts.
                c.ButtonMaakbrief.PerformClick()
                c.ComboBox1.SelectedItem = "Bakker, K."
            End Sub)
        Assert.Equal(2, teksten.Length)
        Assert.Contains("Verkoper: Jansen, P." & vbCrLf & "Koper: De Wit, R." & vbCrLf & "Datum overdracht: 01-12-2025", teksten(0))
        Dim t = teksten(1)
        Assert.Contains("Mr. A. de Boer" & vbCrLf & "Zuiderweg 5" & vbCrLf & "9722 CC Groningen", t)
        Assert.Contains("Verkoper: Bakker, K." & vbCrLf & "Koper: Visser, L." & vbCrLf & "Datum overdracht: 15-07-2025", t)
        Assert.Contains("Appartementsrecht(en):" & vbCrLf & "A02 - Beneden - Wonen" & vbCrLf, t)
        ' The contribution date is the first of the month after the 15-07-2025 transfer. The base
        ' 80 is shown without the 15 advance that Brief1 adds.
        Assert.Contains("een bedrag van € 80 per maand. Met ingang van 01-08-2025", t)
        Assert.Contains("geen betalingsachterstand heeft.", t)
        Assert.Contains("omvang van het reservefonds € 5000,00", t)
        ' Same share as in Brief10: 5000 × 30/100 = 1500,00 for A02.
        Assert.Contains("appartementsrechten bedraagt € 1500,00", t)
    End Sub

    <Fact>
    Public Sub Brief9_welcomes_the_buyer_of_a_processed_transfer()
        Dim t = Assert.Single(Brief("Welkom aan nieuwe eigenaar.", Sub(c)
                ' Only the buyer of the Verwerkt transfer is offered.
                Assert.Equal({"Jansen, P."}, c.ComboBox1.Items.Cast(Of String)().ToArray())
                c.ComboBox1.SelectedItem = "Jansen, P."
            End Sub))
        Assert.Contains("P. Jansen en " & vbCrLf & "M. Jansen" & vbCrLf & "Laan 1", t)
        Assert.Contains("met ingang van 01-03-2025 het eigendom heeft verkregen" & vbCrLf & "van de appartementsrechten:" & vbCrLf & "A01 - Boven - Wonen", t)
        ' The transfer on 01-03-2025 gives a start date of 01-04-2025, the first of the next
        ' month.
        Assert.Contains("Voor u is dit een bedrag van €120,25 per maand. Met ingang van 01-04-2025", t)
        Assert.Contains("Beheer Noord" & vbCrLf & "Laan 9" & vbCrLf & "9700 AB Groningen" & vbCrLf & "telefoon: 050-1234567", t)
    End Sub

    <Fact>
    Public Sub Brief10_gives_each_owner_the_share_of_the_reserve()
        ' One document, one page per owner, with each page holding that owner's share of the
        ' reserve.
        Dim p = Pages(Assert.Single(Brief("Aandeel in reservefonds - aan eigenaars.")))
        Assert.Equal(2, p.Length)
        Assert.Contains("bedraagt de omvang van het reservefonds € 5000,00", p(0))
        Assert.Contains("K. Bakker", p(0))
        Assert.Contains("uw appartementsrecht(en) bedraagt € 1500,00", p(0))
        Assert.Contains("P. Jansen", p(1))
        ' 5000 × 10/100 = 500,00 for the first owner's A01.
        Assert.Contains("uw appartementsrecht(en) bedraagt € 500,00", p(1))
    End Sub

    <Fact>
    Public Sub Brief11_invites_each_owner_with_a_proxy()
        Dim p = Pages(Assert.Single(Brief("Uitnodiging + volmacht voor jaarvergadering - aan eigenaars.", Sub(c)
                ' The meeting place is a relation; its Adres and Woonplaats are written after its
                ' name in the invitation.
                c.ComboBox1.SelectedItem = "Buurthuis De Kern"
                c.TextBox2.Text = "20.00"
                c.MaskedTextBox1.Text = "20032025"
                c.MaskedTextBox3.Text = "10032025"
                c.TextBox7.Text = "Bijlagen"
            End Sub)))
        ' Each of the two owners gets two pages, an invitation and a proxy, so there are four
        ' pages.
        Assert.Equal(4, p.Length)
        Assert.Contains("K. Bakker", p(0))
        ' The masked date 20-03-2025 is written out with its weekday and month name.
        Assert.Contains("gehouden op donderdag 20 maart 2025, aanvang 20.00 uur," & vbCrLf & "in Buurthuis De Kern, Kerkstraat 3 te Groningen.", p(0))
        Assert.Contains("tot uiterlijk 10-03-2025 bij", p(0))
        Assert.Contains("V O L M A C H T", p(1))
        Assert.Contains("wonende Dorpsstraat 2 te Haren", p(1))
        Assert.Contains("P. Jansen en " & vbCrLf & "M. Jansen", p(2))
        Assert.Contains("Hierbij geeft ondergetekende P. Jansen en M. Jansen", p(3))
    End Sub

    <Fact>
    Public Sub Brief13_sends_each_owner_the_minutes()
        ' The meeting date is the only input; its written-out form appears on every owner's page.
        Dim p = Pages(Assert.Single(Brief("Begeleidend schrijven bij notulen van jaarvergadering - aan eigenaars.", Sub(c) c.MaskedTextBox1.Text = "20032025")))
        Assert.Equal(2, p.Length)
        Assert.Contains("K. Bakker" & vbCrLf & "Dorpsstraat 2", p(0))
        Assert.Contains("P. Jansen en" & vbCrLf & "M. Jansen", p(1))
        Assert.Contains("gehouden op donderdag 20 maart 2025.", p(1))
    End Sub

    <Fact>
    Public Sub Brief14_writes_to_any_relation()
        Dim t = Assert.Single(Brief("Standaard brief in vrij formaat.", Sub(c) c.ComboBox1.SelectedItem = "Notariaat Zuid"))
        Assert.Contains("Mr. A. de Boer" & vbCrLf & "Zuiderweg 5" & vbCrLf & "9722 CC Groningen", t)
        ' The expected date is built from Today, so the check holds on any day it runs.
        Assert.Contains("VvE Parkzicht" & vbCrLf & vbCrLf & "Groningen, " & Format(Today, "d MMMM yyyy"), t)
        Assert.Contains("Geachte heer De Boer,", t)
        Assert.Contains("Met vriendelijke groet,", t)
    End Sub

    <Fact>
    Public Sub Correspondentie_needs_a_year_and_a_model()
        Gebruik(Sub(c)
                    ' Pressed with no model chosen, so the only expected result is the "no choice"
                    ' message.
                    c.ButtonMaakbrief.PerformClick()
                    c.Close()
                End Sub)
        Run(Sub()
                Program.FormMain.Show()
                ' The first click comes before a year is chosen and should only raise the "no
                ' year" message; the second, after choosing 2025, opens the form.
                Program.FormMain.CorrespondentieToolStripMenuItem.PerformClick()
                Program.FormMain.ComboBoxBoekjaar.SelectedItem = "2025"
                Program.FormMain.CorrespondentieToolStripMenuItem.PerformClick()
            End Sub)
        Assert.Contains("Er is geen boekjaar geselecteerd!", Messages)
        Assert.Contains("U hebt nog geen keuze gemaakt" & vbCrLf & "uit een van de brief modellen!", Messages)
        Assert.Empty(WordTexts())
    End Sub
    <Fact>
    Public Sub Each_letter_that_fails_quits_its_hidden_Word()
        ' Counts running Word applications that are not visible. The count before and after must
        ' match, so no letter may leave one behind.
        Dim verborgen = Function() Microsoft.Office.Interop.Word.Application.Running.Where(Function(w) Not w.Visible).Count()
        Dim voor = verborgen()
        Gebruik(Sub(c)
                    ' Fills a few common boxes once, so every model is tried with the same partial
                    ' input.
                    c.CheckBox1.Checked = True
                    c.TextBox1.Text = "100"
                    c.MaskedTextBox1.Text = "20032025"
                    For Each model As String In c.ComboBoxBriefmodellen.Items
                        c.ComboBoxBriefmodellen.SelectedItem = model
                        ' Models whose ComboBox1 has entries get the first one; models with an
                        ' empty ComboBox1 are tried without it.
                        If c.ComboBox1.Items.Count > 0 Then c.ComboBox1.SelectedIndex = 0
                        c.ButtonMaakbrief.PerformClick()
                    Next
                    c.Close()
                End Sub)
        Run(Sub()
                Program.FormMain.Show()
                Program.FormMain.ComboBoxBoekjaar.SelectedItem = "2025"
                Program.FormMain.CorrespondentieToolStripMenuItem.PerformClick()
            End Sub)
        If fout IsNot Nothing Then Throw fout
        ' The test expects exactly 13 of the models to end with a message starting "Fout: brief".
        Assert.Equal(13, Messages.Where(Function(m) m.StartsWith("Fout: brief")).Count())
        Assert.Equal(voor, verborgen())
    End Sub

    <Fact>
    Public Sub A_name_that_is_no_owner_gets_no_address_of_an_earlier_letter()
        Dim teksten = Brief("Betalingsherinnering - aan eigenaar.", Sub(c)
                c.ComboBox1.SelectedItem = "Jansen, P."
                c.ButtonMaakbrief.PerformClick()
                ' A typed name that matches no relation's CompositNaam; the letter made from it
                ' must not reuse the address from the first letter.
                c.ComboBox1.Text = "Jansen P."
                c.ButtonMaakbrief.PerformClick()
                ' Switching model and typing the unknown name again, so Brief's final click makes
                ' the third letter with that name.
                c.ComboBoxBriefmodellen.SelectedItem = "Overeenkomst betalingsregeling - aan eigenaar."
                c.ComboBox1.Text = "Jansen P."
            End Sub)
        Assert.Equal(3, teksten.Length)
        Assert.Contains("P. Jansen", teksten(0))
        Assert.DoesNotContain("P. Jansen", teksten(1))
        Assert.DoesNotContain("P. Jansen", teksten(2))
    End Sub

    <Fact>
    Public Sub Brief8_without_a_known_notary_gets_no_address_of_an_earlier_letter()
        ' Blanks the notary of only the second seller's transfer, so the first letter still finds
        ' the notary and the second finds none.
        Vve("UPDATE Eigendomsoverdracht SET Notaris = '' WHERE Verkoper = 'Bakker, K.'")
        Dim teksten = Brief("Informatie aan notaris i.v.m. eigendomsoverdracht.", Sub(c)
                c.ComboBox1.SelectedItem = "Jansen, P."
                c.ButtonMaakbrief.PerformClick()
                c.ComboBox1.SelectedItem = "Bakker, K."
            End Sub)
        Assert.Contains("Zuiderweg 5", teksten(0))
        ' The second letter must not carry the notary address found for the first one.
        Assert.DoesNotContain("Zuiderweg 5", teksten(1))
    End Sub
End Class
