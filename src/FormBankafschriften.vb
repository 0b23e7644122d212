' Windows Forms screen for the bank statement lines of one bank ledger account in the open book
' year. Lines are typed in or imported from statement XML files and stored as 'Ingelezen' or
' 'Opgeslagen'; they are then booked to 'Verwerkt' or cancelled. Booking writes new totals and a
' ledger card line for the chosen counter-account and for the bank account, and for a creditor
' payment also marks the linked purchase invoice paid; cancelling a booked line reverses those
' writes and returns it to 'Opgeslagen'. Handlers pass data through form fields and through shared
' variables: sqlcmdtext, DBtabel and calling_routine are set before each data helper call, and
' querie_ok and bu_ok report failure and are reset to True by the caller. The grid's current row
' is what the posting helpers read, and the running saldo in nieuwsaldo is written to the bank
' account record when the form closes.
Option Strict Off

Imports System.Data
Imports System.Xml

Public Class FormBankafschriften
    ''' <summary>
    ''' Row count of the last load in get_bankafschriften. The handlers use aantalafs - 1 as the
    ''' last grid index and skip selecting a row when it is 0, so an empty list never indexes into
    ''' Rows.
    ''' </summary>
    Dim aantalafs As Integer
    ''' <summary>
    ''' Holds the status already wrapped in single quotes, such as 'Verwerkt', because
    ''' get_bankafschriften pastes it straight into the WHERE text. Choosing 'Alle' leaves the
    ''' previous value in place, which does no harm because index 0 loads without any status
    ''' condition.
    ''' </summary>
    Dim filterstatus As String
    ''' <summary>
    ''' Key of one ledger card line: the booking prefix, then ':' for the counter-account line or
    ''' '-' for the bank account line, then the statement key. With prefix B and key 12 the two
    ''' lines are B:12 and B-12, and delete_GBKrecord removes each of them by that exact text.
    ''' </summary>
    Dim RefBoekstuk As String
    ''' <summary>
    ''' Four-character sort key of a card line, built in update_GBK from the month and then the day
    ''' of the row date.
    ''' </summary>
    Dim Sorteer As String
    ''' <summary>
    ''' Debet and Credit hold the amounts of one ledger card line, chosen in update_GBK from the
    ''' row's Af and Bij cells according to the account number.
    ''' </summary>
    Dim Debet As Decimal
    Dim Credit As Decimal
    ''' <summary>
    ''' Invoice key taken from Referentie in update_factuur. It is public, so code outside the form
    ''' can read the key of the last invoice handled here.
    ''' </summary>
    Public FACid As String
    Dim GBRid As String
    Dim GBR As String
    ''' <summary>
    ''' Saldo before the last booking or cancellation of this session; nieuwsaldo is the running
    ''' saldo after it. Both start from the bank ledger account in get_banksaldo. nieuwsaldo is
    ''' checked against the opening balance of the first imported file and is written to the bank
    ''' account record when the form closes.
    ''' </summary>
    Dim vorigsaldo As Decimal
    Dim nieuwsaldo As Decimal
    ''' <summary>
    ''' True only while ButtonAnnuleren runs. update_GBR then subtracts the row amounts instead of
    ''' adding them, and update_factuur sets the invoice back to 'Geboekt'. Every exit of that
    ''' handler after it is set resets it; a value left at True would make the next booking
    ''' subtract.
    ''' </summary>
    Dim annuleren As Boolean = False
    ''' <summary>
    ''' Invoice link of a statement line: "IF: " followed by the invoice key, or empty. It is filled
    ''' by the invoice search, by the import and by a row click, and stored with the line by
    ''' opslaan, wijzigen and update_status.
    ''' </summary>
    Dim Referentie As String
    ''' <summary>
    ''' Ledger account number of the bank account shown, read from the selection dialog when the
    ''' form is created and read again on every load of the list. It is the bank side of every
    ''' posting.
    ''' </summary>
    Dim gbrB As String = DialogSelectBankrekening.boekGBR
    Dim bkstprefix As String
    ''' <summary>
    ''' Key of a statement line or of an invoice; the same field serves both. update_factuur
    ''' overwrites it with the invoice key, and update_status sets it back from the text box before
    ''' its own write, so the order of those calls is safe.
    ''' </summary>
    Dim Boekstuk As Integer
    Dim Leverancier As String
    Dim Factuurnummer As String
    Dim Factuurdatum As String
    Dim Grootboekrekening As String
    Dim Betaaldatum As String
    Dim bedrag As Decimal
    Dim Datum As String
    Dim Afschriftnummer As String
    Dim Tegenrekening As String
    Dim Omschrijving As String
    Dim TotaalDebet As Decimal
    Dim TotaalCredit As Decimal
    Dim Saldo As Decimal
    Dim RekeningNummer As String
    Dim RekeningNaam As String
    Dim Typerek As String
    Dim Af As Decimal
    Dim Bij As Decimal
    Dim Status As String
    Dim Banknaam As String
    Dim Tnv As String
    Dim Plaats As String
    Dim Rekeningnr As String
    Dim SoortRekening As String
    Dim ID As Integer
    ''' <summary>
    ''' Set when the list could not be loaded at start. FormClosed then skips writing the saldo,
    ''' because nothing was read to write back.
    ''' </summary>
    Dim loaderror As Boolean = False
    ''' <summary>
    ''' Grid row to select after a reload. Handlers that act on the current row take its index plus
    ''' one unless it is the last row, so the selection moves on to the next line: with 5 rows,
    ''' index 2 gives 3 and index 4 stays 4.
    ''' </summary>
    Dim dgvindex As Integer
    ''' <summary>
    ''' Tells wijzigen whether it runs for the Wijzigen button (True) or as the first step of
    ''' ButtonBoeken (False). The two cases differ only in what happens after a successful update: a
    ''' reload, or an in-place refresh of the current row.
    ''' </summary>
    Dim wijzigengedrukt As Boolean = False
    ''' <summary>
    ''' Set by wijzigen when one of its input checks fails; ButtonBoeken reads it to stop before
    ''' anything is posted, then clears it.
    ''' </summary>
    Dim wijzigenfout As Boolean = False
    Dim totaalincasso As Boolean = True
    ''' <summary>
    ''' Set by zoek_factuur when an invoice matches. ButtonBoeken accepts it as proof of a link and
    ''' clears it after update_factuur.
    ''' </summary>
    Dim factuurgevonden As Boolean = False
    ''' <summary>
    ''' Key into the ini file: the 18 characters after "IBAN" in a description, or the whole
    ''' description when it contains no IBAN. The row click and the import compute it the same way,
    ''' and ButtonBoeken stores the chosen counter-account under it.
    ''' </summary>
    Dim tegenrekeningIBAN As String
    Dim tegenrekeningGBR As String
    ''' <summary>
    ''' Map from counter IBAN, or from a whole description, to a counter-account text, kept in
    ''' tegenrekeningen.ini under the application folder. The import reads it to prefill
    ''' Tegenrekening, and ButtonBoeken writes a choice into it.
    ''' </summary>
    Dim ini As New IniFile(Application.StartupPath + "\AppData\Data\tegenrekeningen.ini")
    ''' <summary>
    ''' True when the clicked row already had a counter-account, so ButtonBoeken skips the ini
    ''' write; False makes it store the current choice. ButtonBoeken resets it to False after each
    ''' attempt, whether or not the booking goes through.
    ''' </summary>
    Dim iniOK As Boolean = False

    ''' <summary>
    ''' Index 0, 'Alle', loads without a status condition; the other entries set the quoted status
    ''' first, because get_bankafschriften reads it. Every filter change also resets the entry
    ''' fields, since the row shown there may no longer be in the new list.
    ''' </summary>
    Private Sub ComboBoxFilter_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBoxFilter.SelectedIndexChanged
        Select Case Me.ComboBoxFilter.Text
            Case "Alle"
                LabelFilterSelectie.Text = "Alle ingevoerde afschriften"
            Case "Ingelezen"
                LabelFilterSelectie.Text = "Nog niet verwerkte afschriften"
                filterstatus = "'Ingelezen'"
            Case "Opgeslagen"
                LabelFilterSelectie.Text = "Nog niet verwerkte afschriften"
                filterstatus = "'Opgeslagen'"
            Case "Verwerkt"
                LabelFilterSelectie.Text = "Verwerkte afschriften"
                filterstatus = "'Verwerkt'"
            Case "Geannuleerd"
                LabelFilterSelectie.Text = "Geannuleerde afschriften"
                filterstatus = "'Geannuleerd'"
        End Select
        get_bankafschriften()
        init_buttons()
    End Sub

    ''' <summary>
    ''' Puts the form in new-entry state: only Opslaan is enabled and every field is empty. Setting
    ''' ComboBoxVerwerking to -1 raises its change handler, whose Select finds no case for the empty
    ''' text and changes nothing. The counter-account box is cleared separately below.
    ''' </summary>
    Private Sub init_buttons()
        LabelNieuw.Visible = True
        LabelWijzigen.Visible = False
        LabelVerwerken.Visible = True
        ComboBoxVerwerking.Visible = True
        ComboBoxVerwerking.SelectedIndex = -1
        ButtonNieuw.Enabled = False
        ButtonWijzigen.Enabled = False
        ButtonBoeken.Enabled = False
        ButtonAnnuleren.Enabled = False
        ButtonOpslaan.Enabled = True
        TextBoxBoekstuk.Clear()
        MaskedTextBoxDatum.Clear()
        MaskedTextBoxDatum.Focus()
        TextBoxAfschriftnummer.Clear()
        TextBoxTegenrekening.Clear()
        TextBoxOmschrijving.Clear()
        TextBoxAf.Clear()
        TextBoxBij.Clear()
        TextBoxStatus.Clear()
    End Sub
    ''' <summary>
    ''' Stores the running saldo in VvEBankrekeningen for this bank account. After a failed load,
    ''' and in a closed book year, the saldo was never read from the ledger, so loaderror or
    ''' boekjaarafgesloten skips the write. loaderror is then cleared for the next opening of the form.
    ''' </summary>
    Private Sub FormBankafschriften_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If loaderror = True Then
            loaderror = False
            Exit Sub
        End If
        If FormMain.boekjaarafgesloten = True Then
            Exit Sub
        End If
        ' Only @5 and @7 appear in this statement, so of all the values passed to the helper only
        ' Saldo and gbrB reach the record.
        calling_routine = "FormBankafschriften-FormClosed"
        sqlcmdtext = "UPDATE VvEBankrekeningen SET Saldo = @5 WHERE gbrB = @7"
        Saldo = nieuwsaldo
        insert_update_vvebankrekeningen(Banknaam, Tnv, Plaats, Rekeningnr, SoortRekening, Saldo, ID, gbrB)
        If querie_ok = False Then
            MsgBox("Er is een fout opgetreden bij het opslaan van het saldo bij de algemene bank gegevens." & vbNewLine & "Het saldo is wel opgeslagen in de betreffende grootboekrekening." & vbNewLine & "Deze fout wordt automatisch gecorrigeerd bij de volgende afschriften boeking." & vbNewLine & "Mocht dit probleem zich herhalen, wordt u vriendelijk verzocht dit even te melden bij CynoNia.")
            querie_ok = True
        End If
    End Sub
    ''' <summary>
    ''' Sets the title, prefix and IBAN of the chosen bank account before anything else, because the
    ''' card keys and the import check depend on them. A closed book year shows the list only.
    ''' Otherwise the full entry screen is built, the list and the saldo are loaded, and the fields
    ''' are reset.
    ''' </summary>
    Private Sub FormBankafschriften_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Text = "Financieel - Boekingen - Bankafschriften.  " + DialogSelectBankrekening.Banknaam + " " + FormBoekingen.Afschriftenrekening + " " + DialogSelectBankrekening.rekeningnr
        bkstprefix = DialogSelectBankrekening.bkstprefix
        Rekeningnr = DialogSelectBankrekening.rekeningnr
        If FormMain.boekjaarafgesloten = True Then
            data_readonly()
        Else

            Label1.Visible = True
            Label2.Visible = True
            LabelFilter.Visible = True
            LabelFilterSelectie.Visible = True
            LabelNieuw.Visible = True
            LabelWijzigen.Visible = True
            LabelVerwerken.Visible = True
            ComboBoxVerwerking.Visible = True
            ' A savings account gets only the savings, interest and free choices. Each menu text
            ' maps to a counter-account text in ComboBoxVerwerking_SelectedIndexChanged, so new
            ' entries need a matching case there.
            If FormBoekingen.Afschriftenrekening = "Spaarrekening" Then
                Me.ComboBoxVerwerking.Items.Clear()
                Me.ComboBoxVerwerking.Items.Add("Sparen of opnemen")
                Me.ComboBoxVerwerking.Items.Add("Rente vorig boekjaar")
                Me.ComboBoxVerwerking.Items.Add("Kies zelf een tegenrekening")
            Else
                Me.ComboBoxVerwerking.Items.Clear()
                Me.ComboBoxVerwerking.Items.Add("Betaling inkoopfactuur")
                Me.ComboBoxVerwerking.Items.Add("Betaling inkoopfact. vorig boekjaar")
                Me.ComboBoxVerwerking.Items.Add("Ontvangen of gestorneerde bijdrage")
                Me.ComboBoxVerwerking.Items.Add("Sparen of opnemen")
                Me.ComboBoxVerwerking.Items.Add("Opname/Storting t.b.v. Kas")
                Me.ComboBoxVerwerking.Items.Add("Kies zelf een tegenrekening")
            End If
            ButtonNieuw.Visible = True
            ButtonWijzigen.Visible = True
            ButtonBoeken.Visible = True
            ButtonAnnuleren.Visible = True
            ButtonOpslaan.Visible = True
            ButtonInlezen.Visible = True
            TextBoxBoekstuk.Visible = True
            MaskedTextBoxDatum.Visible = True
            TextBoxAfschriftnummer.Visible = True
            TextBoxTegenrekening.Visible = True
            TextBoxOmschrijving.Visible = True
            TextBoxAf.Visible = True
            TextBoxBij.Visible = True
            TextBoxStatus.Visible = True
            TextBoxNieuwSaldo.Visible = True
            TextBoxVorigSaldo.Visible = True
            ComboBoxFilter.Visible = True

            ' When this changes the index, the filter handler runs and loads the list too. The
            ' explicit load below makes sure the list and querie_ok are fresh even when the index
            ' was already 0.
            ComboBoxFilter.SelectedIndex = 0
            get_bankafschriften()
            ' A failed list load sets loaderror, so FormClosed does not write back a saldo that
            ' was never read, and ends the load before the columns are set up.
            If querie_ok = False Then
                MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens.")
                loaderror = True
                querie_ok = True
                Exit Sub
            End If

            ' Column indexes 0 to 7 are set up in the order the handlers read them: key, date,
            ' statement number, counter-account, description, Af, Bij and status. The handlers
            ' also read cell 8 as Referentie, which gets no width or header here.
            DataGridViewAfschr.Columns(0).Width = 30
            DataGridViewAfschr.Columns(0).HeaderText = "Bkst"
            DataGridViewAfschr.Columns(1).Width = 75
            DataGridViewAfschr.Columns(1).HeaderText = "Boekdatum"
            DataGridViewAfschr.Columns(2).Width = 39
            DataGridViewAfschr.Columns(2).HeaderText = "Afs.nr"
            DataGridViewAfschr.Columns(3).Width = 186
            DataGridViewAfschr.Columns(3).HeaderText = "Tegenrekening"
            DataGridViewAfschr.Columns(4).Width = 160
            DataGridViewAfschr.Columns(4).HeaderText = "Omschrijving"
            DataGridViewAfschr.Columns(5).Width = 70
            DataGridViewAfschr.Columns(5).HeaderText = "Af"
            DataGridViewAfschr.Columns(6).Width = 70
            DataGridViewAfschr.Columns(6).HeaderText = "Bij"
            DataGridViewAfschr.Columns(7).Width = 100
            DataGridViewAfschr.Columns(7).HeaderText = "Status"

            ' Full-row selection without multi-select keeps CurrentRow on a single line, the one
            ' the posting helpers read.
            With Me.DataGridViewAfschr
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                .MultiSelect = False
            End With

            ' The saldo is read only after the list has loaded. On failure the form is closed
            ' straight away.
            get_banksaldo()
            If querie_ok = False Then
                MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " + calling_routine)
                querie_ok = True
                Me.Close()
            End If
            init_buttons()
        End If
    End Sub

    ''' <summary>
    ''' View for a closed book year: every entry control is hidden and the list is loaded with the
    ''' same column layout as the edit view. No saldo is read, and the row click handler ignores
    ''' clicks in this state, so nothing can be changed.
    ''' </summary>
    Private Sub data_readonly()
        Label1.Visible = False
        Label2.Visible = False
        LabelFilter.Visible = False
        LabelFilterSelectie.Visible = False
        LabelNieuw.Visible = False
        LabelWijzigen.Visible = False
        LabelVerwerken.Visible = False
        ComboBoxVerwerking.Visible = False
        ButtonNieuw.Visible = False
        ButtonWijzigen.Visible = False
        ButtonBoeken.Visible = False
        ButtonAnnuleren.Visible = False
        ButtonOpslaan.Visible = False
        ButtonInlezen.Visible = False
        TextBoxBoekstuk.Visible = False
        MaskedTextBoxDatum.Visible = False
        TextBoxAfschriftnummer.Visible = False
        TextBoxTegenrekening.Visible = False
        TextBoxOmschrijving.Visible = False
        TextBoxAf.Visible = False
        TextBoxBij.Visible = False
        TextBoxStatus.Visible = False
        TextBoxNieuwSaldo.Visible = False
        TextBoxVorigSaldo.Visible = False
        ComboBoxFilter.Visible = False

        get_bankafschriften()
        DataGridViewAfschr.Columns(0).Width = 30
        DataGridViewAfschr.Columns(0).HeaderText = "Bkst"
        DataGridViewAfschr.Columns(1).Width = 75
        DataGridViewAfschr.Columns(1).HeaderText = "Boekdatum"
        DataGridViewAfschr.Columns(2).Width = 39
        DataGridViewAfschr.Columns(2).HeaderText = "Afs.nr"
        DataGridViewAfschr.Columns(3).Width = 186
        DataGridViewAfschr.Columns(3).HeaderText = "Tegenrekening"
        DataGridViewAfschr.Columns(4).Width = 160
        DataGridViewAfschr.Columns(4).HeaderText = "Omschrijving"
        DataGridViewAfschr.Columns(5).Width = 70
        DataGridViewAfschr.Columns(5).HeaderText = "Af"
        DataGridViewAfschr.Columns(6).Width = 70
        DataGridViewAfschr.Columns(6).HeaderText = "Bij"
        DataGridViewAfschr.Columns(7).Width = 100
        DataGridViewAfschr.Columns(7).HeaderText = "Status"

    End Sub
    ''' <summary>
    ''' Reads the saldo of the bank ledger account in the year database and makes it both the
    ''' previous and the new saldo of the session. The account number is pasted into the query text.
    ''' The account row must exist, since Rows(0) of an empty result throws.
    ''' </summary>
    Private Sub get_banksaldo()
        calling_routine = "FormBankafschriften-get_banksaldo"
        sqlcmdtext = "SELECT Saldo FROM GBRekeningen WHERE Rekeningnummer =" + gbrB
        DBtabel = "GBRekeningen"
        select_boekjaar_record()
        vorigsaldo = dtGBRekeningen.Rows(0).Item(0)
        TextBoxVorigSaldo.Text = vorigsaldo
        TextBoxNieuwSaldo.Text = vorigsaldo
        nieuwsaldo = vorigsaldo
    End Sub
    ''' <summary>
    ''' Reloads the lines of this bank account in key order and binds the grid to the loaded table.
    ''' That replaces the grid rows and moves CurrentRow, so handlers that still need the current
    ''' row reload only after their last read of it.
    ''' </summary>
    Private Sub get_bankafschriften()
        calling_routine = "FormBankafschriften-get_bankafschriften"
        gbrB = DialogSelectBankrekening.boekGBR
        ' Index -1 occurs before the filter has been set and 0 is 'Alle'; both load lines of every
        ' status.
        If ComboBoxFilter.SelectedIndex = -1 Or ComboBoxFilter.SelectedIndex = 0 Then
            sqlcmdtext = "SELECT * FROM Bankafschriften WHERE GBR =" + gbrB + "ORDER BY Boekstuk"
        Else
            sqlcmdtext = "SELECT * FROM Bankafschriften WHERE GBR =" + gbrB + "AND Status =" + filterstatus + "ORDER BY Boekstuk"
        End If
        DBtabel = "Bankafschriften"
        select_boekjaar_record()
        DataGridViewAfschr.DataSource = dtBankafschriften
        ' Counted after every load; the handlers compute the row to select from this count.
        aantalafs = dtBankafschriften.Rows.Count
    End Sub

    Private Sub ButtonNieuw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonNieuw.Click
        init_buttons()
    End Sub

    Private Sub ButtonOpslaan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOpslaan.Click
        opslaan()
    End Sub

    ''' <summary>
    ''' Looks for an open invoice ('Geboekt' or 'In betaling') whose number (column 2) occurs in the
    ''' description and whose amount (column 6) compares equal to the Af text. The first match sets
    ''' factuurgevonden and sets Referentie to "IF: " plus the invoice key (column 0). Both are
    ''' cleared first, so a match of an earlier search does not count for this one. An
    ''' invoice with an empty number matches on amount alone, because every string contains the
    ''' empty string. It returns False when the user stops after no invoice was found.
    ''' </summary>
    Private Function zoek_factuur() As Boolean
        Dim n As Integer

        zoek_factuur = True
        Referentie = ""
        factuurgevonden = False

        If TextBoxTegenrekening.Text = "1400 - Crediteuren" Then
            sqlcmdtext = "SELECT * FROM Inkoopfacturen WHERE Status = 'Geboekt' OR Status = 'In betaling'"
            DBtabel = "Inkoopfacturen"
            select_boekjaar_record()
            If querie_ok = False Then
                querie_ok = True
                Exit Function
            End If
            For n = 0 To dtInkoopfacturen.Rows.Count - 1
                Factuurnummer = dtInkoopfacturen.Rows(n).Item(2).ToString
                If TextBoxOmschrijving.Text.Contains(Factuurnummer) And TextBoxAf.Text = dtInkoopfacturen.Rows(n).Item(6) Then
                    factuurgevonden = True
                    Referentie = "IF: " & dtInkoopfacturen.Rows(n).Item(0)
                    Exit For
                End If
            Next
            If factuurgevonden = False Then
                If MessageBox.Show("Voor deze betaling is GEEN bijbehorende inkoopfactuur gevonden of het bedrag van de factuur komt niet overeen met de ingevoerde afschrift gegevens Doorgaan?", "Opslaan/Stoppen", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.No Then
                    MsgBox("Bewerking is afgebroken.")
                    zoek_factuur = False
                    Exit Function
                End If
            End If
        Else
        End If
    End Function

    ''' <summary>
    ''' Saves the typed fields as a new 'Opgeslagen' line. The backups come first, then the input
    ''' checks; a failed check leaves the fields as typed so the user can correct them and press
    ''' Opslaan again.
    ''' </summary>
    Private Sub opslaan()
        calling_routine = "FormBankafschriften-Opslaan"
        ' Both the year database and the association data are backed up before any write. bu_ok
        ' reports a failure and is set back to True, so the next action tries again.
        backup_boekjaar()
        backup_vve()
        If bu_ok = False Then
            MsgBox("Er kan geen backup van de bestanden gemaakt worden! Bewerking wordt afgebroken.")
            bu_ok = True
            get_bankafschriften()
            If querie_ok = False Then
                MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " + calling_routine)
                querie_ok = True
                Exit Sub
            Else
                init_buttons()
            End If

            Exit Sub
        End If
        ' The masked date must fill all ten characters; a leading space means the mask was left
        ' empty. Later steps cut day and month from fixed positions of this text, so only complete
        ' dates may pass.
        If MaskedTextBoxDatum.Text.Length <> 10 Or MaskedTextBoxDatum.Text.Substring(0, 1) = " " Then
            MsgBox("Ingevoerde datum is niet correct!")
            Exit Sub
        End If

        If TextBoxTegenrekening.Text = "" Then
            MsgBox("Er is geen verwerkings methode gekozen! Druk op 'verwerken als' en maak een keuze.")
            Exit Sub
        End If
        ' Empty amount boxes become 0 so the numeric checks below can compare them.
        If TextBoxAf.Text = "" Then
            TextBoxAf.Text = 0
        End If
        If TextBoxBij.Text = "" Then
            TextBoxBij.Text = 0
        End If
        ' IsNumeric runs before dots are replaced, so '12.50' and '12,50' both pass here.
        If IsNumeric(TextBoxBij.Text) = False Or IsNumeric(TextBoxAf.Text) = False Then
            MsgBox("Er is geen correct bedrag ingevuld!")
            Exit Sub
        End If
        ' With Option Strict Off each text is converted to a number for these comparisons. Exactly
        ' one of Af and Bij must be non-zero: Af 0 and Bij 25 passes, while both 0 or both 25 stop
        ' the save.
        If TextBoxAf.Text = 0 And TextBoxBij.Text = 0 Then
            MsgBox("Er is geen bedrag ingevuld!")
            Exit Sub
        End If
        If TextBoxAf.Text <> 0 And TextBoxBij.Text <> 0 Then
            MsgBox("Het is niet toegestaan om twee bedragen in te vullen!")
            Exit Sub
        End If
        ' Dots become commas before Decimal.Parse, which reads the text in the current culture.
        ' With a comma as decimal separator, '12.50' is then read as 12,50 and not as 1250.
        If TextBoxBij.Text.Contains(".") Then
            TextBoxBij.Text = Replace(TextBoxBij.Text, ".", ",")
        End If
        If TextBoxAf.Text.Contains(".") Then
            TextBoxAf.Text = Replace(TextBoxAf.Text, ".", ",")
        End If
        ' Referentie is cleared so a link left by an earlier row click does not attach to the new
        ' line; only a Crediteuren line gets an invoice link, through zoek_factuur.
        Referentie = ""
        If TextBoxTegenrekening.Text = "1400 - Crediteuren" Then
            If zoek_factuur() = False Then Exit Sub
        End If
        sqlcmdtext = "INSERT INTO Bankafschriften (Datum, Afschriftnummer, Tegenrekening, Omschrijving, Af, Bij, Status, Referentie, GBR) VALUES (@1, @2, @3, @4, @5, @6, @7, @8, @9)"
        Datum = MaskedTextBoxDatum.Text
        Afschriftnummer = TextBoxAfschriftnummer.Text
        Tegenrekening = TextBoxTegenrekening.Text
        Omschrijving = TextBoxOmschrijving.Text
        ' The description is cut to its first 100 characters before it is stored.
        If Omschrijving.Length > 100 Then
            Omschrijving = Omschrijving.Substring(0, 100)
        End If
        Af = Decimal.Parse(TextBoxAf.Text)
        Bij = Decimal.Parse(TextBoxBij.Text)
        Status = "Opgeslagen"
        GBR = gbrB
        ' The INSERT names no Boekstuk column, so the Boekstuk value passed is not part of the new
        ' row.
        insert_update_bankafschriften(Boekstuk, Datum, Afschriftnummer, Tegenrekening, Omschrijving, Af, Bij, Status, Referentie, GBR)
        check_result()
        If querie_ok = False Then
            querie_ok = True
            bu_ok = True
            get_bankafschriften()
            If querie_ok = False Then
                MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " + calling_routine)
                querie_ok = True
            End If
            init_buttons()
        Else
            MsgBox("Het nieuwe bankafschrift is opgeslagen")
            ' After a successful insert the list is reloaded and its last row, the highest key in
            ' key order, is selected.
            get_bankafschriften()
            init_buttons()
            dgvindex = aantalafs - 1
            If Not aantalafs = 0 Then
                DataGridViewAfschr.Rows(dgvindex).Cells(0).Selected = True
            End If
            If querie_ok = False Then
                MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " + calling_routine)
                querie_ok = True
            Else
            End If
        End If
    End Sub

    Private Sub ButtonWijziging_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonWijzigen.Click
        wijzigengedrukt = True
        wijzigen()
    End Sub

    ''' <summary>
    ''' Validates the entry fields and writes them to the selected row with Status 'Opgeslagen', so
    ''' an 'Ingelezen' row becomes 'Opgeslagen' once edited or booked. It is called from
    ''' ButtonWijzigen (wijzigengedrukt True) and at the start of ButtonBoeken. Validation failures
    ''' set wijzigenfout, which ButtonBoeken checks. On success from ButtonBoeken nothing is
    ''' reloaded, so CurrentRow stays on the row that update_GBR and update_GBK read; its cells take
    ''' the stored values.
    ''' </summary>
    Private Sub wijzigen()
        'Procedure taak:  Wijzigingen van de gegevens opslaan
        'Procedure aktie: Zet de wijzigingen in de database
        ' *************************************************************************************************
        If wijzigengedrukt = True Then
            ' Only the Wijzigen button sets the row to select here; ButtonBoeken has already set
            ' dgvindex before calling this routine.
            dgvindex = DataGridViewAfschr.CurrentRow.Index
            If aantalafs - 1 > dgvindex Then
                dgvindex += 1
            End If
        End If

        calling_routine = "FormBankafschriften-Wijzigen"
        wijzigenfout = False
        ' Each failed check sets wijzigenfout before leaving, which is the only signal
        ' ButtonBoeken gets that the fields were not stored.
        If MaskedTextBoxDatum.Text.Length <> 10 Or MaskedTextBoxDatum.Text.Substring(0, 1) = " " Then
            MsgBox("Ingevoerde datum is niet correct!")
            wijzigenfout = True
            Exit Sub
        End If

        If TextBoxBij.Text = "" Then
            TextBoxBij.Text = 0
        End If
        If TextBoxAf.Text = "" Then
            TextBoxAf.Text = 0
        End If
        If TextBoxBij.Text = "" Then
            TextBoxBij.Text = 0
        End If
        ' IsNumeric runs before dots become commas, so either separator passes; the numeric
        ' comparisons below rely on Option Strict Off to convert the text.
        If IsNumeric(TextBoxBij.Text) = False Or IsNumeric(TextBoxAf.Text) = False Then
            MsgBox("Er is geen correct bedrag ingevuld!")
            wijzigenfout = True
            Exit Sub
        End If
        If TextBoxAf.Text = 0 And TextBoxBij.Text = 0 Then
            MsgBox("Er is geen bedrag ingevuld!")
            wijzigenfout = True
            Exit Sub
        End If
        If TextBoxAf.Text <> 0 And TextBoxBij.Text <> 0 Then
            MsgBox("Het is niet toegestaan om twee bedragen in te vullen!")
            wijzigenfout = True
            Exit Sub
        End If
        If TextBoxBij.Text.Contains(".") Then
            TextBoxBij.Text = Replace(TextBoxBij.Text, ".", ",")
        End If
        If TextBoxAf.Text.Contains(".") Then
            TextBoxAf.Text = Replace(TextBoxAf.Text, ".", ",")
        End If

        If TextBoxTegenrekening.Text = "" Then
            MsgBox("Er is geen verwerkings methode gekozen! Druk op 'verwerken als' en maak een keuze.")
            wijzigenfout = True
            Exit Sub
        End If
        ' A line that already carries an invoice link keeps it without a new search; an unlinked
        ' Crediteuren line is searched again with the current description and amount.
        If DataGridViewAfschr.CurrentRow.Cells(8).Value.ToString = "" Then
            Referentie = ""
            If TextBoxTegenrekening.Text = "1400 - Crediteuren" Then
                ' Stopping here does not set wijzigenfout, so ButtonBoeken goes on. Its Crediteuren
                ' branch then stops because no reference is present.
                If zoek_factuur() = False Then
                    Exit Sub
                End If
            End If
        Else
            Referentie = DataGridViewAfschr.CurrentRow.Cells(8).Value.ToString
        End If

        ' Updates the line by key. GBR is not in the SET list, so the line stays with its bank
        ' account whatever the form holds.
        sqlcmdtext = "UPDATE Bankafschriften SET Datum = @1, Afschriftnummer = @2, Tegenrekening = @3, Omschrijving = @4, Af = @5, Bij = @6, Status = @7, Referentie = @8 WHERE Boekstuk = @0"
        Datum = MaskedTextBoxDatum.Text
        Afschriftnummer = TextBoxAfschriftnummer.Text
        Tegenrekening = TextBoxTegenrekening.Text
        Omschrijving = TextBoxOmschrijving.Text
        If Omschrijving.Length > 100 Then
            Omschrijving = Omschrijving.Substring(0, 100)
        End If
        ' These parsed values feed the update and, for ButtonBoeken, the in-place refresh of the
        ' current row and the interest branches' saldo arithmetic.
        Af = Decimal.Parse(TextBoxAf.Text)
        Bij = Decimal.Parse(TextBoxBij.Text)
        Status = "Opgeslagen"
        ' The text box holds the key of the row loaded by a click on a row. Otherwise it is
        ' empty, and an empty text does not convert to Integer.
        Boekstuk = TextBoxBoekstuk.Text
        insert_update_bankafschriften(Boekstuk, Datum, Afschriftnummer, Tegenrekening, Omschrijving, Af, Bij, Status, Referentie, GBR)
        check_result()
        If querie_ok = False Then
            querie_ok = True
            bu_ok = True
            init_buttons()
            get_bankafschriften()
            If querie_ok = False Then
                MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " + calling_routine)
                querie_ok = True
            Else

            End If
        Else
            ' The Wijzigen path reloads and moves the selection on; the ButtonBoeken path must
            ' keep the current row, so it does not reload.
            If wijzigengedrukt = True Then
                MsgBox("De wijzigingen zijn opgeslagen.")
                factuurgevonden = False
                wijzigengedrukt = False
                init_buttons()
                get_bankafschriften()

                ' The reload has replaced the rows, so the index taken before the update chooses
                ' the row to select.
                If Not aantalafs = 0 Then
                    DataGridViewAfschr.Rows(dgvindex).Cells(0).Selected = True
                End If
                If querie_ok = False Then
                    MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " + calling_routine)
                    querie_ok = True
                End If
            Else
                ' From ButtonBoeken: the row the posting reads gets the values just stored.
                DataGridViewAfschr.CurrentRow.Cells(1).Value = Datum
                DataGridViewAfschr.CurrentRow.Cells(4).Value = Omschrijving
                DataGridViewAfschr.CurrentRow.Cells(5).Value = Af
                DataGridViewAfschr.CurrentRow.Cells(6).Value = Bij
            End If
        End If
    End Sub

    ''' <summary>
    ''' Books the current line: stores the edited fields, makes the backups, then writes the
    ''' counter-account and bank account totals and card lines and marks the line 'Verwerkt'. Each
    ''' write is checked, and a failure stops the booking at that step; writes made before it stay
    ''' in place.
    ''' </summary>
    Private Sub ButtonBoeken_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonBoeken.Click
        calling_routine = "FormBankafschriften-Boeken"
        ' When the clicked row had no counter-account, the choice now in the text box is stored
        ' under its IBAN key, so the next import fills it in by itself.
        If iniOK = False Then
            ini.WriteValue("Tegenrekening", tegenrekeningIBAN, TextBoxTegenrekening.Text)
        End If
        iniOK = False
        dgvindex = DataGridViewAfschr.CurrentRow.Index
        If aantalafs - 1 > dgvindex Then
            dgvindex += 1
        End If

        ' wijzigen runs first so the edited fields are stored and Referentie is set before
        ' posting. Its validation failures end the booking here. A Wijzigen press that failed
        ' before leaves no button path behind.
        wijzigengedrukt = False
        wijzigen()
        If wijzigenfout = True Then
            wijzigenfout = False
            Exit Sub
        End If
        ' The backups run after wijzigen has stored the fields and before the first ledger write.
        backup_boekjaar()
        backup_vve()
        If bu_ok = False Then
            MsgBox("Er kan geen backup van de bestanden gemaakt worden! Bewerking wordt afgebroken.")
            bu_ok = True
            Exit Sub
        End If

        ' The counter-account text chooses the branch. Each branch posts the counter-account
        ' first, with a ':' card key, and the bank account second, with a '-' card key, then sets
        ' the line's status.
        Select Case TextBoxTegenrekening.Text
            Case "1400 - Crediteuren"
                ' A link found in this run or already stored on the row is required;
                ' update_factuur takes the invoice key from Referentie, which wijzigen has just
                ' set.
                If factuurgevonden = True Or DataGridViewAfschr.CurrentRow.Cells(8).Value.ToString <> "" Then
                    ' update_factuur changes Status and Boekstuk. Status is set again before
                    ' update_status, and Boekstuk is read again from the text box there, so
                    ' neither leaks into the line's update.
                    update_factuur()
                    factuurgevonden = False
                Else
                    MsgBox("Er is geen referentie naar een factuur gevonden voor deze boeking. De bewerking wordt afgebroken.")
                    Exit Sub
                End If

                check_result()
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                    Exit Sub
                End If
                ' The creditor side is always posted on account 1400, whatever else the text
                ' holds.
                GBRid = "1400"
                update_GBR()
                check_result()
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                    Exit Sub
                End If
                RefBoekstuk = bkstprefix + ":" + TextBoxBoekstuk.Text
                update_GBK()
                check_result()
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                    Exit Sub
                End If
                ' gbrB is the bank ledger account, so this second pair of writes posts the same
                ' amounts on the bank side.
                GBRid = gbrB
                update_GBR()
                check_result()
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                    Exit Sub
                End If
                RefBoekstuk = bkstprefix + "-" + TextBoxBoekstuk.Text
                update_GBK()
                check_result()
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                    Exit Sub
                End If
                ' Referentie is left as wijzigen set it, so update_status stores the invoice link
                ' together with 'Verwerkt'.
                Status = "Verwerkt"
                update_status()
                check_result()
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                    Exit Sub
                End If
                ' The previous saldo on screen takes the old new saldo, and the new saldo moves by
                ' Bij minus Af: 1000,00 with Af 150,00 and Bij 0 gives 850,00. The text boxes are
                ' converted to numbers under Option Strict Off.
                TextBoxVorigSaldo.Text = TextBoxNieuwSaldo.Text
                vorigsaldo = nieuwsaldo
                nieuwsaldo = nieuwsaldo + TextBoxBij.Text - TextBoxAf.Text
                TextBoxNieuwSaldo.Text = Format(nieuwsaldo, "0.00")
                MsgBox("Het bankafschrift is geboekt en in de administratie verwerkt")
                init_buttons()
                ' The reload comes after the last read of CurrentRow; dgvindex then selects the
                ' line after the booked one.
                get_bankafschriften()
                If Not aantalafs = 0 Then
                    DataGridViewAfschr.Rows(dgvindex).Cells(0).Selected = True
                End If
                If querie_ok = False Then
                    MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " + calling_routine)
                    querie_ok = True
                Else

                End If
            ' Payment of an invoice from the previous book year: the same postings on 1400 and the
            ' bank account as a Crediteuren payment, but no invoice is looked up or marked paid.
            Case "1400 - Beginbalans"

                GBRid = "1400"
                update_GBR()
                check_result()
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                    Exit Sub
                End If
                RefBoekstuk = bkstprefix + ":" + TextBoxBoekstuk.Text
                update_GBK()
                check_result()
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                    Exit Sub
                End If
                GBRid = gbrB
                update_GBR()
                check_result()
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                    Exit Sub
                End If
                RefBoekstuk = bkstprefix + "-" + TextBoxBoekstuk.Text
                update_GBK()
                check_result()
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                    Exit Sub
                End If
                Status = "Verwerkt"
                update_status()
                check_result()
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                    Exit Sub
                End If
                TextBoxVorigSaldo.Text = TextBoxNieuwSaldo.Text
                vorigsaldo = nieuwsaldo
                nieuwsaldo = nieuwsaldo + TextBoxBij.Text - TextBoxAf.Text
                TextBoxNieuwSaldo.Text = Format(nieuwsaldo, "0.00")
                ' The shared year connection is closed after the last write of the booking.
                connBoekjaar.Close()
                MsgBox("Het bankafschrift is geboekt en in de administratie verwerkt")
                init_buttons()
                get_bankafschriften()
                If Not aantalafs = 0 Then
                    DataGridViewAfschr.Rows(dgvindex).Cells(0).Selected = True
                End If
                If querie_ok = False Then
                    MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " + calling_routine)
                    querie_ok = True
                Else

                End If
            ' Debtor line: the card key is set before update_GBR, which does not read it, and
            ' stays in place for update_GBK.
            Case "1300 - Debiteuren"
                GBRid = "1300"
                RefBoekstuk = bkstprefix + ":" + TextBoxBoekstuk.Text
                update_GBR()
                check_result()
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                    Exit Sub
                End If
                update_GBK()
                check_result()
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                    Exit Sub
                End If
                GBRid = gbrB
                RefBoekstuk = bkstprefix + "-" + TextBoxBoekstuk.Text
                update_GBR()
                check_result()
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                    Exit Sub
                End If
                update_GBK()
                check_result()
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                    Exit Sub
                End If
                Status = "Verwerkt"
                ' Referentie is cleared so update_status stores the line without an invoice link.
                Referentie = ""
                update_status()
                check_result()
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                    Exit Sub
                End If
                TextBoxVorigSaldo.Text = TextBoxNieuwSaldo.Text
                vorigsaldo = nieuwsaldo
                nieuwsaldo = nieuwsaldo + TextBoxBij.Text - TextBoxAf.Text
                TextBoxNieuwSaldo.Text = Format(nieuwsaldo, "0.00")
                connBoekjaar.Close()
                MsgBox("Het bankafschrift is geboekt en in de administratie verwerkt")
                init_buttons()
                get_bankafschriften()
                If Not aantalafs = 0 Then
                    DataGridViewAfschr.Rows(dgvindex).Cells(0).Selected = True
                End If
                If querie_ok = False Then
                    MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " + calling_routine)
                    querie_ok = True
                Else

                End If
            ' Savings transfers and cash withdrawals or deposits both land here, since two menu
            ' choices and the import's savings rule map to this account.
            Case "2180 - Kruisposten"
                GBRid = "2180"
                RefBoekstuk = bkstprefix + ":" + TextBoxBoekstuk.Text
                update_GBR()
                check_result()
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                    Exit Sub
                End If
                update_GBK()
                check_result()
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                    Exit Sub
                End If
                GBRid = gbrB
                RefBoekstuk = bkstprefix + "-" + TextBoxBoekstuk.Text
                update_GBR()
                check_result()
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                    Exit Sub
                End If
                update_GBK()
                check_result()
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                    Exit Sub
                End If
                Status = "Verwerkt"
                Referentie = ""
                update_status()
                check_result()
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                    Exit Sub
                End If
                TextBoxVorigSaldo.Text = TextBoxNieuwSaldo.Text
                vorigsaldo = nieuwsaldo
                nieuwsaldo = nieuwsaldo + TextBoxBij.Text - TextBoxAf.Text
                TextBoxNieuwSaldo.Text = Format(nieuwsaldo, "0.00")
                connBoekjaar.Close()
                MsgBox("Het bankafschrift is geboekt en in de administratie verwerkt")
                init_buttons()
                get_bankafschriften()
                If Not aantalafs = 0 Then
                    DataGridViewAfschr.Rows(dgvindex).Cells(0).Selected = True
                End If
                If querie_ok = False Then
                    MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " + calling_routine)
                    querie_ok = True
                Else

                End If
            Case "8030 - Rente"
                ' The account number is the first four characters of the counter-account text,
                ' which for this case is 8030.
                GBRid = TextBoxTegenrekening.Text.Substring(0, 4)
                RefBoekstuk = bkstprefix + ":" + TextBoxBoekstuk.Text
                update_GBR()
                check_result()
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                    Exit Sub
                End If
                update_GBK()
                check_result()
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                    Exit Sub
                End If
                GBRid = gbrB
                RefBoekstuk = bkstprefix + "-" + TextBoxBoekstuk.Text
                update_GBR()
                check_result()
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                    Exit Sub
                End If
                update_GBK()
                check_result()
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                    Exit Sub
                End If
                Status = "Verwerkt"
                update_status()
                check_result()
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                    Exit Sub
                End If
                TextBoxVorigSaldo.Text = TextBoxNieuwSaldo.Text
                vorigsaldo = nieuwsaldo
                ' This branch and the 1320 branch move the saldo by the Af and Bij values parsed
                ' in wijzigen instead of the text boxes; after wijzigen has run both hold the same
                ' amounts.
                nieuwsaldo = nieuwsaldo + Bij - Af
                TextBoxNieuwSaldo.Text = Format(nieuwsaldo, "0.00")
                connBoekjaar.Close()
                MsgBox("Het bankafschrift is geboekt en in de administratie verwerkt")
                init_buttons()
                get_bankafschriften()
                If Not aantalafs = 0 Then
                    DataGridViewAfschr.Rows(dgvindex).Cells(0).Selected = True
                End If
                If querie_ok = False Then
                    MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " + calling_routine)
                    querie_ok = True
                Else

                End If
            ' Interest of the previous year, booked against amounts still to be received. The
            ' pattern matches the other branches, and Referentie is left as wijzigen set it.
            Case "1320 - Nog te ontvangen bedragen"
                GBRid = "1320"
                RefBoekstuk = bkstprefix + ":" + TextBoxBoekstuk.Text
                update_GBR()
                check_result()
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                    Exit Sub
                End If
                update_GBK()
                check_result()
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                    Exit Sub
                End If
                GBRid = gbrB
                RefBoekstuk = bkstprefix + "-" + TextBoxBoekstuk.Text
                update_GBR()
                check_result()
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                    Exit Sub
                End If
                update_GBK()
                check_result()
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                    Exit Sub
                End If
                Status = "Verwerkt"
                update_status()
                check_result()
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                    Exit Sub
                End If
                TextBoxVorigSaldo.Text = TextBoxNieuwSaldo.Text
                vorigsaldo = nieuwsaldo
                nieuwsaldo = nieuwsaldo + Bij - Af
                TextBoxNieuwSaldo.Text = Format(nieuwsaldo, "0.00")
                connBoekjaar.Close()
                MsgBox("Het bankafschrift is geboekt en in de administratie verwerkt")
                init_buttons()
                get_bankafschriften()
                If Not aantalafs = 0 Then
                    DataGridViewAfschr.Rows(dgvindex).Cells(0).Selected = True
                End If
                If querie_ok = False Then
                    MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " + calling_routine)
                    querie_ok = True
                Else

                End If
            ' Any other counter-account, such as one chosen in the account dialog or read from the
            ' ini file. The first four characters of the text are taken as the account number, so
            ' the text must start with a four-digit number as the fixed choices do.
            Case Else
                GBRid = TextBoxTegenrekening.Text.Substring(0, 4)
                RefBoekstuk = bkstprefix + ":" + TextBoxBoekstuk.Text
                update_GBR()
                check_result()
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                    Exit Sub
                End If
                update_GBK()
                check_result()
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                    Exit Sub
                End If
                GBRid = gbrB
                RefBoekstuk = bkstprefix + "-" + TextBoxBoekstuk.Text
                update_GBR()
                check_result()
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                    Exit Sub
                End If
                update_GBK()
                check_result()
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                    Exit Sub
                End If
                Status = "Verwerkt"
                Referentie = ""
                update_status()
                check_result()
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                    Exit Sub
                End If
                TextBoxVorigSaldo.Text = TextBoxNieuwSaldo.Text
                vorigsaldo = nieuwsaldo
                nieuwsaldo = nieuwsaldo + TextBoxBij.Text - TextBoxAf.Text
                TextBoxNieuwSaldo.Text = Format(nieuwsaldo, "0.00")
                connBoekjaar.Close()
                MsgBox("Het bankafschrift is geboekt en in de administratie verwerkt")
                init_buttons()
                get_bankafschriften()
                If Not aantalafs = 0 Then
                    DataGridViewAfschr.Rows(dgvindex).Cells(0).Selected = True
                End If
                If querie_ok = False Then
                    MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " + calling_routine)
                    querie_ok = True
                Else

                End If
        End Select
    End Sub
    Private Sub update_factuur()
        calling_routine = "FormBankafschriften-update_factuur"
        FACid = CInt(Referentie.Substring(4))
        If annuleren = True Then
            Status = "Geboekt"
        Else
            Status = "Betaald"
        End If
        sqlcmdtext = "UPDATE Inkoopfacturen SET Status = @8, Betaaldatum = @4 WHERE Boekstuk = @0"
        Betaaldatum = MaskedTextBoxDatum.Text
        Boekstuk = FACid
        insert_update_inkoopfacturen(Boekstuk, Leverancier, Factuurnummer, Factuurdatum, Betaaldatum, Omschrijving, bedrag, Grootboekrekening, Status)
    End Sub
    ''' <summary>
    ''' Writes only Status and Referentie of the line whose key is in the text box; callers set both
    ''' fields first. The other arguments do not occur in the statement.
    ''' </summary>
    Private Sub update_status()
        calling_routine = "FormBankafschriften-update_status"
        sqlcmdtext = "UPDATE Bankafschriften SET Status = @7, Referentie = @8 WHERE Boekstuk = @0"
        Boekstuk = TextBoxBoekstuk.Text
        insert_update_bankafschriften(Boekstuk, Datum, Afschriftnummer, Tegenrekening, Omschrijving, Af, Bij, Status, Referentie, GBR)
    End Sub
    ''' <summary>
    ''' Reads the current totals of account GBRid, adds the current row's amounts or subtracts them
    ''' while annuleren is set, and stores the new totals with Saldo as TotaalDebet minus
    ''' TotaalCredit. Amounts come from cells 5 (Af) and 6 (Bij), so the current row must be the
    ''' line being posted, and GBRid needs at least three characters.
    ''' </summary>
    Private Sub update_GBR()
        calling_routine = "FormBankafschriften-update_GBR"
        ' Empty amount boxes become 0, so the callers' saldo arithmetic on the text boxes can
        ' convert them afterwards.
        If TextBoxAf.Text = "" Then
            TextBoxAf.Text = 0
        End If
        If TextBoxBij.Text = "" Then
            TextBoxBij.Text = 0
        End If
        sqlcmdtext = "SELECT TotaalDebet, TotaalCredit, Saldo FROM GBRekeningen WHERE Rekeningnummer =" + GBRid
        DBtabel = "GBRekeningen"
        select_boekjaar_record()
        If querie_ok = False Then
            MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " + calling_routine)
            querie_ok = True
        Else

            ' Cancelling mirrors booking cell for cell, so subtracting the same amounts returns
            ' the totals to what they were before the line was booked.
            If annuleren = True Then
                If GBRid.Substring(0, 3) = "112" Or GBRid.Substring(0, 3) = "113" Then
                    TotaalDebet = dtGBRekeningen.Rows(0).Item(0) - DataGridViewAfschr.CurrentRow.Cells(6).Value
                    TotaalCredit = dtGBRekeningen.Rows(0).Item(1) - DataGridViewAfschr.CurrentRow.Cells(5).Value
                    Saldo = TotaalDebet - TotaalCredit
                Else
                    TotaalDebet = dtGBRekeningen.Rows(0).Item(0) - DataGridViewAfschr.CurrentRow.Cells(5).Value
                    TotaalCredit = dtGBRekeningen.Rows(0).Item(1) - DataGridViewAfschr.CurrentRow.Cells(6).Value
                    Saldo = TotaalDebet - TotaalCredit
                End If
            Else
                ' For accounts whose number starts with 112 or 113, Af counts as credit and Bij as
                ' debit; for any other account Af is debit and Bij credit. With totals 500 debit
                ' and 200 credit and a line Af 150, Bij 0, another account gets 650, 200, saldo
                ' 450; an account starting 112 gets 500, 350, saldo 150.
                If GBRid.Substring(0, 3) = "112" Or GBRid.Substring(0, 3) = "113" Then
                    TotaalDebet = dtGBRekeningen.Rows(0).Item(0) + DataGridViewAfschr.CurrentRow.Cells(6).Value
                    TotaalCredit = dtGBRekeningen.Rows(0).Item(1) + DataGridViewAfschr.CurrentRow.Cells(5).Value
                    Saldo = TotaalDebet - TotaalCredit
                Else
                    TotaalDebet = dtGBRekeningen.Rows(0).Item(0) + DataGridViewAfschr.CurrentRow.Cells(5).Value
                    TotaalCredit = dtGBRekeningen.Rows(0).Item(1) + DataGridViewAfschr.CurrentRow.Cells(6).Value
                    Saldo = TotaalDebet - TotaalCredit
                End If
            End If
            ' Only @2, @3, @5 and @0 occur in this statement; RekeningNaam and Typerek are passed
            ' but not used by it.
            sqlcmdtext = "UPDATE GBRekeningen SET TotaalDebet = @2, TotaalCredit = @3, Saldo = @5 Where Rekeningnummer = @0"
            RekeningNummer = GBRid
            insert_update_gbrekeningen(RekeningNummer, RekeningNaam, TotaalDebet, TotaalCredit, Typerek, Saldo)
        End If
    End Sub

    ''' <summary>
    ''' Adds one card line for account GBRid with the key in RefBoekstuk, the current row's date and
    ''' description, and its amounts split over debit and credit by the same 112 and 113 rule as
    ''' update_GBR.
    ''' </summary>
    Private Sub update_GBK()
        calling_routine = "FormBankafschriften-update_GBK"
        sqlcmdtext = "INSERT INTO GBKaarten (RefBoekstuk, Datum, Omschrijving, Debet, Credit, Rekeningnummer, Sorteer) VALUES (@0, @1, @2, @3, @4, @5, @6)"
        Datum = DataGridViewAfschr.CurrentRow.Cells(1).Value.ToString
        Omschrijving = DataGridViewAfschr.CurrentRow.Cells(4).Value.ToString
        If GBRid.Substring(0, 3) = "112" Or GBRid.Substring(0, 3) = "113" Then
            Debet = DataGridViewAfschr.CurrentRow.Cells(6).Value
            Credit = DataGridViewAfschr.CurrentRow.Cells(5).Value
        Else
            Debet = DataGridViewAfschr.CurrentRow.Cells(5).Value
            Credit = DataGridViewAfschr.CurrentRow.Cells(6).Value
        End If
        RekeningNummer = GBRid
        ' The date text is day-month-year, so characters 3-4 are the month and 0-1 the day: a date
        ' starting 15-03 gives the key 0315, which sorts card lines by month and then by day.
        Sorteer = DataGridViewAfschr.CurrentRow.Cells(1).Value.ToString.Substring(3, 2) + DataGridViewAfschr.CurrentRow.Cells(1).Value.ToString.Substring(0, 2)
        insert_update_gbkaarten(RefBoekstuk, Datum, Omschrijving, Debet, Credit, RekeningNummer, Sorteer)
    End Sub

    ''' <summary>
    ''' Removes the card lines with exactly this key. The cancel handler calls it once for the ':'
    ''' line and once for the '-' line. The key is pasted between quotes into the statement text.
    ''' </summary>
    Private Sub delete_GBKrecord()
        calling_routine = "FormBankafschriften-delete_GBKrecord"
        sqlcmdtext = "DELETE GBKaarten WHERE RefBoekstuk ='" & RefBoekstuk & "'"
        DBtabel = "GBKaarten"
        delete_boekjaar_record()
    End Sub

    ''' <summary>
    ''' Cancels the current line. A line not yet booked only gets status 'Geannuleerd'; a booked
    ''' line has each posting reversed in the same order as booking and returns to 'Opgeslagen'.
    ''' </summary>
    Private Sub ButtonAnnuleren_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAnnuleren.Click
        annuleren = True
        dgvindex = DataGridViewAfschr.CurrentRow.Index
        If aantalafs - 1 > dgvindex Then
            dgvindex += 1
        End If
        calling_routine = "FormBankafschriften-Annuleren"
        backup_boekjaar()
        backup_vve()
        If bu_ok = False Then
            MsgBox("Er kan geen backup van de bestanden gemaakt worden! Bewerking wordt afgebroken.")
            bu_ok = True
            annuleren = False
            Exit Sub
        End If

        ' The status comes from the text box filled by the row click. set_buttons disables this
        ' button for 'Geannuleerd' lines, so a 'Verwerkt' line goes on to the reversal below.
        If TextBoxStatus.Text = "Opgeslagen" Or TextBoxStatus.Text = "Ingelezen" Then

            ' update_status writes Referentie as read at the row click, so the line keeps its link
            ' next to the new status.
            Status = "Geannuleerd"
            update_status()
            check_result()
            If querie_ok = False Then
                querie_ok = True
                bu_ok = True
                annuleren = False
                init_buttons()
                get_bankafschriften()
                If querie_ok = False Then
                    MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " + calling_routine)
                    querie_ok = True
                Else

                End If

                Exit Sub
            End If
            ' After a plain cancel no saldo or ledger value changes, because the line was never
            ' posted.
            MsgBox("Het bankafschrift is geannuleerd en uit de administratie verwijderd")
            annuleren = False
            init_buttons()
            get_bankafschriften()
            If Not aantalafs = 0 Then
                DataGridViewAfschr.Rows(dgvindex).Cells(0).Selected = True
            End If
            If querie_ok = False Then
                MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " + calling_routine)
                querie_ok = True
            Else

            End If
            Exit Sub
        End If

        ' The branch follows the counter-account stored on the row in cell 3, not the text box, so
        ' an unsaved edit cannot redirect the reversal; Case Else still takes the account number
        ' from the text box.
        Select Case DataGridViewAfschr.CurrentRow.Cells(3).Value.ToString
            Case "1400 - Crediteuren"
                ' update_factuur sets the status itself from annuleren, which gives 'Geboekt'
                ' again.
                Status = "Geboekt"
                update_factuur()
                check_result()
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                    annuleren = False
                    init_buttons()
                    get_bankafschriften()
                    If querie_ok = False Then
                        MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " + calling_routine)
                        querie_ok = True
                    End If

                    Exit Sub
                End If
                GBRid = "1400"
                ' Subtracts the line's amounts from the 1400 totals while annuleren is set.
                update_GBR()
                check_result()
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                    annuleren = False
                    init_buttons()
                    get_bankafschriften()
                    If querie_ok = False Then
                        MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " + calling_routine)
                        querie_ok = True
                    End If

                    Exit Sub
                End If
                ' Deletes the counter-account card line that was written at booking with the ':'
                ' key.
                RefBoekstuk = bkstprefix + ":" + TextBoxBoekstuk.Text
                delete_GBKrecord()
                check_result()
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                    annuleren = False
                    init_buttons()
                    get_bankafschriften()
                    If querie_ok = False Then
                        MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " + calling_routine)
                        querie_ok = True
                    End If

                    Exit Sub
                End If
                ' The bank account totals are reversed next, then its '-' card line is deleted.
                GBRid = gbrB
                update_GBR()
                check_result()
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                    annuleren = False
                    init_buttons()
                    get_bankafschriften()
                    If querie_ok = False Then
                        MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " + calling_routine)
                        querie_ok = True
                    End If

                    Exit Sub
                End If
                RefBoekstuk = bkstprefix + "-" + TextBoxBoekstuk.Text
                delete_GBKrecord()
                check_result()
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                    annuleren = False
                    init_buttons()
                    get_bankafschriften()
                    If querie_ok = False Then
                        MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " + calling_routine)
                        querie_ok = True
                    End If

                    Exit Sub
                End If
                ' Referentie still holds the value read at the click on the row, so an invoice
                ' link stays on the row when it returns to 'Opgeslagen'.
                Status = "Opgeslagen"
                update_status()
                check_result()
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                    annuleren = False
                    init_buttons()
                    get_bankafschriften()
                    If querie_ok = False Then
                        MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " + calling_routine)
                        querie_ok = True
                    End If

                    Exit Sub
                End If
                TextBoxVorigSaldo.Text = TextBoxNieuwSaldo.Text
                vorigsaldo = nieuwsaldo
                ' The saldo moves back by Af minus Bij: a cancelled line with Af 150,00 and Bij 0
                ' turns 850,00 back into 1000,00.
                nieuwsaldo = nieuwsaldo - TextBoxBij.Text + TextBoxAf.Text
                TextBoxNieuwSaldo.Text = Format(nieuwsaldo, "0.00")
                connBoekjaar.Close()
                MsgBox("Het bankafschrift is geannuleerd en heeft nu de status 'Opgeslagen'.")
                annuleren = False
                init_buttons()
                get_bankafschriften()
                If Not aantalafs = 0 Then
                    DataGridViewAfschr.Rows(dgvindex).Cells(0).Selected = True
                End If
                If querie_ok = False Then
                    MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " + calling_routine)
                    querie_ok = True
                Else

                End If
            ' Reverses a previous-year invoice payment on 1400 and the bank account; no invoice is
            ' changed, matching the booking branch.
            Case "1400 - Beginbalans"
                GBRid = "1400"
                update_GBR()
                check_result()
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                    annuleren = False
                    init_buttons()
                    get_bankafschriften()
                    If querie_ok = False Then
                        MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " + calling_routine)
                        querie_ok = True
                    End If

                    Exit Sub
                End If
                RefBoekstuk = bkstprefix + ":" + TextBoxBoekstuk.Text
                delete_GBKrecord()
                check_result()
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                    annuleren = False
                    init_buttons()
                    get_bankafschriften()
                    If querie_ok = False Then
                        MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " + calling_routine)
                        querie_ok = True
                    End If

                    Exit Sub
                End If
                GBRid = gbrB
                update_GBR()
                check_result()
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                    annuleren = False
                    init_buttons()
                    get_bankafschriften()
                    If querie_ok = False Then
                        MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " + calling_routine)
                        querie_ok = True
                    End If

                    Exit Sub
                End If
                RefBoekstuk = bkstprefix + "-" + TextBoxBoekstuk.Text
                delete_GBKrecord()
                check_result()
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                    annuleren = False
                    init_buttons()
                    get_bankafschriften()
                    If querie_ok = False Then
                        MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " + calling_routine)
                        querie_ok = True
                    End If

                    Exit Sub
                End If
                Status = "Opgeslagen"
                update_status()
                check_result()
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                    annuleren = False
                    init_buttons()
                    get_bankafschriften()
                    If querie_ok = False Then
                        MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " + calling_routine)
                        querie_ok = True
                    End If

                    Exit Sub
                End If
                TextBoxVorigSaldo.Text = TextBoxNieuwSaldo.Text
                vorigsaldo = nieuwsaldo
                nieuwsaldo = nieuwsaldo - TextBoxBij.Text + TextBoxAf.Text
                TextBoxNieuwSaldo.Text = Format(nieuwsaldo, "0.00")
                connBoekjaar.Close()
                MsgBox("Het bankafschrift is geannuleerd en heeft nu de status 'Opgeslagen'.")
                annuleren = False
                init_buttons()
                get_bankafschriften()
                If Not aantalafs = 0 Then
                    DataGridViewAfschr.Rows(dgvindex).Cells(0).Selected = True
                End If
                If querie_ok = False Then
                    MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " + calling_routine)
                    querie_ok = True
                Else

                End If
            ' Debtor reversal, with the same order of steps as its booking: totals, then the card
            ' line, first on 1300 and then on the bank account.
            Case "1300 - Debiteuren"
                GBRid = "1300"
                RefBoekstuk = bkstprefix + ":" + TextBoxBoekstuk.Text
                update_GBR()
                check_result()
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                    annuleren = False
                    init_buttons()
                    get_bankafschriften()
                    If querie_ok = False Then
                        MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " + calling_routine)
                        querie_ok = True
                    End If

                    Exit Sub
                End If
                RefBoekstuk = bkstprefix + ":" + TextBoxBoekstuk.Text
                delete_GBKrecord()
                check_result()
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                    annuleren = False
                    init_buttons()
                    get_bankafschriften()
                    If querie_ok = False Then
                        MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " + calling_routine)
                        querie_ok = True
                    End If

                    Exit Sub
                End If
                GBRid = gbrB
                update_GBR()
                check_result()
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                    annuleren = False
                    init_buttons()
                    get_bankafschriften()
                    If querie_ok = False Then
                        MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " + calling_routine)
                        querie_ok = True
                    End If

                    Exit Sub
                End If
                RefBoekstuk = bkstprefix + "-" + TextBoxBoekstuk.Text
                delete_GBKrecord()
                check_result()
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                    annuleren = False
                    init_buttons()
                    get_bankafschriften()
                    If querie_ok = False Then
                        MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " + calling_routine)
                        querie_ok = True
                    End If

                    Exit Sub
                End If
                Status = "Opgeslagen"
                update_status()
                check_result()
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                    annuleren = False
                    init_buttons()
                    get_bankafschriften()
                    If querie_ok = False Then
                        MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " + calling_routine)
                        querie_ok = True
                    End If

                    Exit Sub
                End If
                TextBoxVorigSaldo.Text = TextBoxNieuwSaldo.Text
                vorigsaldo = nieuwsaldo
                nieuwsaldo = nieuwsaldo - TextBoxBij.Text + TextBoxAf.Text
                TextBoxNieuwSaldo.Text = Format(nieuwsaldo, "0.00")
                connBoekjaar.Close()
                MsgBox("Het bankafschrift is geannuleerd en heeft nu de status 'Opgeslagen'.")
                annuleren = False
                init_buttons()
                get_bankafschriften()
                If Not aantalafs = 0 Then
                    DataGridViewAfschr.Rows(dgvindex).Cells(0).Selected = True
                End If
                If querie_ok = False Then
                    MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " + calling_routine)
                    querie_ok = True
                Else

                End If
            ' Kruisposten reversal with the same steps.
            Case "2180 - Kruisposten"
                GBRid = "2180"
                update_GBR()
                check_result()
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                    annuleren = False
                    init_buttons()
                    get_bankafschriften()
                    If querie_ok = False Then
                        MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " + calling_routine)
                        querie_ok = True
                    End If

                    Exit Sub
                End If
                RefBoekstuk = bkstprefix + ":" + TextBoxBoekstuk.Text
                delete_GBKrecord()
                check_result()
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                    annuleren = False
                    init_buttons()
                    get_bankafschriften()
                    If querie_ok = False Then
                        MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " + calling_routine)
                        querie_ok = True
                    End If

                    Exit Sub
                End If
                GBRid = gbrB
                update_GBR()
                check_result()
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                    annuleren = False
                    init_buttons()
                    get_bankafschriften()
                    If querie_ok = False Then
                        MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " + calling_routine)
                        querie_ok = True
                    End If

                    Exit Sub
                End If
                RefBoekstuk = bkstprefix + "-" + TextBoxBoekstuk.Text
                delete_GBKrecord()
                check_result()
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                    annuleren = False
                    init_buttons()
                    get_bankafschriften()
                    If querie_ok = False Then
                        MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " + calling_routine)
                        querie_ok = True
                    End If

                    Exit Sub
                End If
                Status = "Opgeslagen"
                update_status()
                check_result()
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                    annuleren = False
                    init_buttons()
                    get_bankafschriften()
                    If querie_ok = False Then
                        MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " + calling_routine)
                        querie_ok = True
                    End If

                    Exit Sub
                End If
                TextBoxVorigSaldo.Text = TextBoxNieuwSaldo.Text
                vorigsaldo = nieuwsaldo
                nieuwsaldo = nieuwsaldo - TextBoxBij.Text + TextBoxAf.Text
                TextBoxNieuwSaldo.Text = Format(nieuwsaldo, "0.00")
                connBoekjaar.Close()
                MsgBox("Het bankafschrift is geannuleerd en heeft nu de status 'Opgeslagen'.")
                annuleren = False
                init_buttons()
                get_bankafschriften()
                If Not aantalafs = 0 Then
                    DataGridViewAfschr.Rows(dgvindex).Cells(0).Selected = True
                End If
                If querie_ok = False Then
                    MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " + calling_routine)
                    querie_ok = True
                Else

                End If
            ' The account is fixed to 8030 here, while the booking branch took it from the text,
            ' which gives the same number for this case.
            Case "8030 - Rente"
                GBRid = "8030"
                update_GBR()
                check_result()
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                    annuleren = False
                    init_buttons()
                    get_bankafschriften()
                    If querie_ok = False Then
                        MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " + calling_routine)
                        querie_ok = True
                    End If

                    Exit Sub
                End If
                RefBoekstuk = bkstprefix + ":" + TextBoxBoekstuk.Text
                delete_GBKrecord()
                check_result()
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                    annuleren = False
                    init_buttons()
                    get_bankafschriften()
                    If querie_ok = False Then
                        MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " + calling_routine)
                        querie_ok = True
                    End If

                    Exit Sub
                End If
                GBRid = gbrB
                update_GBR()
                check_result()
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                    annuleren = False
                    init_buttons()
                    get_bankafschriften()
                    If querie_ok = False Then
                        MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " + calling_routine)
                        querie_ok = True
                    End If

                    Exit Sub
                End If
                RefBoekstuk = bkstprefix + "-" + TextBoxBoekstuk.Text
                delete_GBKrecord()
                check_result()
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                    annuleren = False
                    init_buttons()
                    get_bankafschriften()
                    If querie_ok = False Then
                        MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " + calling_routine)
                        querie_ok = True
                    End If

                    Exit Sub
                End If
                Status = "Opgeslagen"
                update_status()
                check_result()
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                    annuleren = False
                    init_buttons()
                    get_bankafschriften()
                    If querie_ok = False Then
                        MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " + calling_routine)
                        querie_ok = True
                    End If

                    Exit Sub
                End If
                TextBoxVorigSaldo.Text = TextBoxNieuwSaldo.Text
                vorigsaldo = nieuwsaldo
                nieuwsaldo = nieuwsaldo - TextBoxBij.Text + TextBoxAf.Text
                TextBoxNieuwSaldo.Text = Format(nieuwsaldo, "0.00")
                connBoekjaar.Close()
                MsgBox("Het bankafschrift is geannuleerd en heeft nu de status 'Opgeslagen'.")
                annuleren = False
                init_buttons()
                get_bankafschriften()
                If Not aantalafs = 0 Then
                    DataGridViewAfschr.Rows(dgvindex).Cells(0).Selected = True
                End If
                If querie_ok = False Then
                    MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " + calling_routine)
                    querie_ok = True
                Else

                End If
            ' Reverses a 1320 posting with the same steps as the other branches.
            Case "1320 - Nog te ontvangen bedragen"
                GBRid = "1320"
                update_GBR()
                check_result()
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                    annuleren = False
                    init_buttons()
                    get_bankafschriften()
                    If querie_ok = False Then
                        MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " + calling_routine)
                        querie_ok = True
                    End If

                    Exit Sub
                End If
                RefBoekstuk = bkstprefix + ":" + TextBoxBoekstuk.Text
                delete_GBKrecord()
                check_result()
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                    annuleren = False
                    init_buttons()
                    get_bankafschriften()
                    If querie_ok = False Then
                        MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " + calling_routine)
                        querie_ok = True
                    End If

                    Exit Sub
                End If
                GBRid = gbrB
                update_GBR()
                check_result()
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                    annuleren = False
                    init_buttons()
                    get_bankafschriften()
                    If querie_ok = False Then
                        MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " + calling_routine)
                        querie_ok = True
                    End If

                    Exit Sub
                End If
                RefBoekstuk = bkstprefix + "-" + TextBoxBoekstuk.Text
                delete_GBKrecord()
                check_result()
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                    annuleren = False
                    init_buttons()
                    get_bankafschriften()
                    If querie_ok = False Then
                        MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " + calling_routine)
                        querie_ok = True
                    End If

                    Exit Sub
                End If
                Status = "Opgeslagen"
                update_status()
                check_result()
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                    annuleren = False
                    init_buttons()
                    get_bankafschriften()
                    If querie_ok = False Then
                        MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " + calling_routine)
                        querie_ok = True
                    End If

                    Exit Sub
                End If
                TextBoxVorigSaldo.Text = TextBoxNieuwSaldo.Text
                vorigsaldo = nieuwsaldo
                nieuwsaldo = nieuwsaldo - TextBoxBij.Text + TextBoxAf.Text
                TextBoxNieuwSaldo.Text = Format(nieuwsaldo, "0.00")
                connBoekjaar.Close()
                MsgBox("Het bankafschrift is geannuleerd en heeft nu de status 'Opgeslagen'.")
                annuleren = False
                init_buttons()
                get_bankafschriften()
                If Not aantalafs = 0 Then
                    DataGridViewAfschr.Rows(dgvindex).Cells(0).Selected = True
                End If
                If querie_ok = False Then
                    MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " + calling_routine)
                    querie_ok = True
                Else

                End If
            ' Any other counter-account: the number is again the first four characters of the
            ' text, as in the booking branch.
            Case Else
                GBRid = TextBoxTegenrekening.Text.Substring(0, 4)
                update_GBR()
                check_result()
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                    annuleren = False
                    init_buttons()
                    get_bankafschriften()
                    If querie_ok = False Then
                        MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " + calling_routine)
                        querie_ok = True
                    End If

                    Exit Sub
                End If
                RefBoekstuk = bkstprefix + ":" + TextBoxBoekstuk.Text
                delete_GBKrecord()
                check_result()
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                    annuleren = False
                    init_buttons()
                    get_bankafschriften()
                    If querie_ok = False Then
                        MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " + calling_routine)
                        querie_ok = True
                    End If

                    Exit Sub
                End If
                GBRid = gbrB
                update_GBR()
                check_result()
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                    annuleren = False
                    init_buttons()
                    get_bankafschriften()
                    If querie_ok = False Then
                        MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " + calling_routine)
                        querie_ok = True
                    End If

                    Exit Sub
                End If
                RefBoekstuk = bkstprefix + "-" + TextBoxBoekstuk.Text
                delete_GBKrecord()
                check_result()
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                    annuleren = False
                    init_buttons()
                    get_bankafschriften()
                    If querie_ok = False Then
                        MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " + calling_routine)
                        querie_ok = True
                    End If

                    Exit Sub
                End If
                Status = "Opgeslagen"
                update_status()
                check_result()
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                    annuleren = False
                    init_buttons()
                    get_bankafschriften()
                    If querie_ok = False Then
                        MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " + calling_routine)
                        querie_ok = True
                    End If

                    Exit Sub
                End If
                TextBoxVorigSaldo.Text = TextBoxNieuwSaldo.Text
                vorigsaldo = nieuwsaldo
                nieuwsaldo = nieuwsaldo - TextBoxBij.Text + TextBoxAf.Text
                TextBoxNieuwSaldo.Text = Format(nieuwsaldo, "0.00")
                connBoekjaar.Close()
                MsgBox("Het bankafschrift is geannuleerd en heeft nu de status 'Opgeslagen'.")
                ' annuleren is cleared before the reload, so later bookings add again.
                annuleren = False
                init_buttons()
                get_bankafschriften()
                If Not aantalafs = 0 Then
                    DataGridViewAfschr.Rows(dgvindex).Cells(0).Selected = True
                End If
                If querie_ok = False Then
                    MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " + calling_routine)
                    querie_ok = True
                Else

                End If
        End Select
    End Sub

    ''' <summary>
    ''' Maps a processing choice to the counter-account text that the save, edit and booking code
    ''' branch on, so each text must match its Case label exactly. An empty selection or a cancelled
    ''' dialog leaves the text box unchanged.
    ''' </summary>
    Private Sub ComboBoxVerwerking_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxVerwerking.SelectedIndexChanged
        Select Case Me.ComboBoxVerwerking.Text
            Case "Betaling inkoopfactuur"
                TextBoxTegenrekening.Text = "1400 - Crediteuren"
            Case "Betaling inkoopfact. vorig boekjaar"
                TextBoxTegenrekening.Text = "1400 - Beginbalans"
            Case "Kies zelf een tegenrekening"
                ' The dialog's account text is taken only on OK; ButtonBoeken later cuts its first
                ' four characters as the account number.
                DialogSelectGrootboekrekening.ShowDialog()
                If DialogSelectGrootboekrekening.DialogResult = Windows.Forms.DialogResult.OK Then
                    TextBoxTegenrekening.Text = DialogSelectGrootboekrekening.ComboBoxRekening.Text
                End If
            Case "Ontvangen of gestorneerde bijdrage"
                TextBoxTegenrekening.Text = "1300 - Debiteuren"
            Case "Sparen of opnemen"
                TextBoxTegenrekening.Text = "2180 - Kruisposten"
            Case "Opname/Storting t.b.v. Kas"
                TextBoxTegenrekening.Text = "2180 - Kruisposten"
            Case "Rente vorig boekjaar"
                TextBoxTegenrekening.Text = "1320 - Nog te ontvangen bedragen"
        End Select
    End Sub

    ''' <summary>
    ''' Enables the actions that fit the clicked line's status: unbooked lines can be edited, booked
    ''' or cancelled, booked lines can only be cancelled, and cancelled lines allow no action. Any
    ''' other status leaves the buttons as they were.
    ''' </summary>
    Private Sub set_buttons()
        Select Case TextBoxStatus.Text

            Case "Ingelezen"
                ButtonNieuw.Enabled = True
                ButtonOpslaan.Enabled = False
                ButtonWijzigen.Enabled = True
                ButtonBoeken.Enabled = True
                ButtonAnnuleren.Enabled = True
                LabelWijzigen.Visible = True
                LabelNieuw.Visible = False
                ComboBoxVerwerking.Visible = True
                ' Clears the menu so a fresh choice is needed; the counter-account box keeps the
                ' row's value, because the change handler does nothing for an empty text.
                ComboBoxVerwerking.SelectedIndex = -1
            Case "Opgeslagen"
                ButtonNieuw.Enabled = True
                ButtonOpslaan.Enabled = False
                ButtonWijzigen.Enabled = True
                ButtonBoeken.Enabled = True
                ButtonAnnuleren.Enabled = True
                LabelWijzigen.Visible = True
                LabelNieuw.Visible = False
                ComboBoxVerwerking.Visible = True
                ComboBoxVerwerking.SelectedIndex = -1
            Case "Verwerkt"
                ButtonNieuw.Enabled = True
                ButtonOpslaan.Enabled = False
                ButtonWijzigen.Enabled = False
                ButtonBoeken.Enabled = False
                ButtonAnnuleren.Enabled = True
                LabelWijzigen.Visible = False
                LabelNieuw.Visible = False
                LabelVerwerken.Visible = False
                ComboBoxVerwerking.Visible = False
            Case "Geannuleerd"
                ButtonNieuw.Enabled = True
                ButtonOpslaan.Enabled = False
                ButtonWijzigen.Enabled = False
                ButtonBoeken.Enabled = False
                ButtonAnnuleren.Enabled = False
                LabelWijzigen.Visible = False
                LabelNieuw.Visible = False
                LabelVerwerken.Visible = False
                ComboBoxVerwerking.Visible = False
            Case Else

        End Select
    End Sub

    ''' <summary>
    ''' A click on a row's header or on one of its cells loads that row into the entry fields. The
    ''' cell indexes follow the column order set up in the Load handler.
    ''' </summary>
    Private Sub DataGridViewAfschr_RowHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridViewAfschr.RowHeaderMouseClick, DataGridViewAfschr.CellMouseClick
        ' A click on a column header (RowIndex -1) chooses no row.
        If e.RowIndex < 0 Then Exit Sub
        ' In a closed book year the list is view only, so a click loads nothing.
        If FormMain.boekjaarafgesloten = True Then
            Exit Sub
        Else
            Dim ibanpositie As Integer
            TextBoxBoekstuk.Text = DataGridViewAfschr.CurrentRow.Cells(0).Value.ToString
            MaskedTextBoxDatum.Text = DataGridViewAfschr.CurrentRow.Cells(1).Value.ToString
            TextBoxAfschriftnummer.Text = DataGridViewAfschr.CurrentRow.Cells(2).Value.ToString
            TextBoxTegenrekening.Text = DataGridViewAfschr.CurrentRow.Cells(3).Value.ToString
            TextBoxOmschrijving.Text = DataGridViewAfschr.CurrentRow.Cells(4).Value.ToString
            TextBoxAf.Text = DataGridViewAfschr.CurrentRow.Cells(5).Value.ToString
            TextBoxBij.Text = DataGridViewAfschr.CurrentRow.Cells(6).Value.ToString
            TextBoxStatus.Text = DataGridViewAfschr.CurrentRow.Cells(7).Value.ToString
            ' Referentie is taken from the row so wijzigen, update_status and update_factuur work
            ' with this line's link.
            Referentie = DataGridViewAfschr.CurrentRow.Cells(8).Value.ToString
            set_buttons()
            ' Only a line without counter-account prepares an ini key; iniOK then tells
            ' ButtonBoeken to store the choice made for it.
            If TextBoxTegenrekening.Text = "" Then
                iniOK = False
                If TextBoxOmschrijving.Text.Contains("IBAN") Then
                    ibanpositie = InStr(1, TextBoxOmschrijving.Text, "IBAN")
                    ' InStr is 1-based while Substring is 0-based, so ibanpositie + 4 points one
                    ' character past "IBAN" and skips the separator after it. If "IBAN" starts at
                    ' index 10, InStr returns 11 and the 18 characters, the length of a Dutch
                    ' IBAN, start at index 15. Stored imported text has "IBAN:" where the import
                    ' read "IBAN/", so both use the same offset. If fewer than 18 characters
                    ' follow, Substring throws.
                    tegenrekeningIBAN = TextBoxOmschrijving.Text.Substring(ibanpositie + 4, 18)
                Else
                    ' Without an IBAN the whole description is the key, the same key the import
                    ' uses for such lines.
                    tegenrekeningIBAN = TextBoxOmschrijving.Text
                End If
            Else
                ' A line that already has a counter-account leaves the ini file alone when it is
                ' booked.
                iniOK = True
            End If
        End If

    End Sub


    Private Sub ButtonSluiten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSluiten.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Reads each file of a chosen folder as bank statement XML with ISO 20022 element names (IBAN,
    ''' Bal, Ntry), checks the account and the balance chain, and inserts one 'Ingelezen' line per
    ''' entry with a guessed counter-account. Files read in full are deleted in Finally.
    ''' </summary>
    Private Sub ButtonInlezen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonInlezen.Click
        Dim BedragNtry As Decimal
        Dim CdtDbtInd As String = ""
        Dim BookgDt As String = ""
        Dim AddtlNtryInf As String = ""
        Dim cNode As String = ""
        Dim vAmt As String
        Dim x As String
        Dim xNode As String
        Dim vorigEindsaldo As Decimal
        Dim eindsaldo As Decimal
        Dim beginsaldo As Decimal
        Dim bestandIBAN As String
        Dim aantalBestanden As Integer
        Dim b As Integer
        Dim i As Integer
        Dim n As Integer
        Dim result As Boolean = False
        Dim bestandspad As String
        Dim ibanpositie As Integer
        Dim bestand As IO.FileStream = Nothing
        Dim bestanden As System.Collections.ObjectModel.ReadOnlyCollection(Of String) = Nothing

        Try
            ' The path is cleared first so an empty path after the dialog means no folder was
            ' chosen.
            FolderBrowserDialog1.SelectedPath = ""
            FolderBrowserDialog1.Description = "Kies een map waar de bankafschrift bestanden zijn opgeslagen."
            FolderBrowserDialog1.ShowDialog()
            If FolderBrowserDialog1.SelectedPath.ToString = "" Then
                MessageBox.Show("Er is geen map gekozen! Bewerking wordt afgebroken.")
                Exit Sub
            End If
        Catch ex As System.Exception
            MsgBox(ex.Message)
        End Try

        Try
            ' GetFiles takes every file in the folder, not only XML files; a file that does not
            ' load as XML throws and ends the import in Catch.
            bestanden = My.Computer.FileSystem.GetFiles(FolderBrowserDialog1.SelectedPath.ToString)
            aantalBestanden = bestanden.Count
            If aantalBestanden = 0 Then
                MsgBox("Er staan geen gegevens in de opgegeven map! De bewerking wordt afgebroken.")
                Exit Sub
            End If
            b = 0
            Do While b <= aantalBestanden - 1
                Dim xmlDoc As New XmlDataDocument
                Dim xmlNode As XmlNodeList
                Dim xmlNodeIBAN As XmlNodeList
                Dim xmlNodeNTRY As XmlNodeList
                Dim xmlNodeBAL As XmlNodeList
                ' The stream stays open while the file's entries are stored; it is closed at the
                ' end of the file, on a mismatch, or in Finally.
                bestand = New IO.FileStream(bestanden(b), IO.FileMode.Open, IO.FileAccess.Read)
                ' With no resolver the loader fetches no external DTDs or entities named in the
                ' file.
                xmlDoc.XmlResolver = Nothing
                xmlDoc.Load(bestand)
                xmlNodeIBAN = xmlDoc.GetElementsByTagName("IBAN")
                xmlNodeNTRY = xmlDoc.GetElementsByTagName("Ntry")
                xmlNodeBAL = xmlDoc.GetElementsByTagName("Bal")

                ' The first IBAN element in document order must match the chosen account's IBAN. A
                ' file without an IBAN element fails on this line and ends in Catch.
                If xmlNodeIBAN.Item(0).Name = "IBAN" Then
                    bestandIBAN = xmlNodeIBAN.Item(0).InnerText.Trim
                    If bestandIBAN <> Rekeningnr Then
                        MsgBox("IBAN keuze komt niet overeen met IBAN gegevens van het in te lezen bestand! Bewerking wordt afgebroken.")
                        bestand.Close()
                        Exit Sub
                    End If
                End If

                ' The first Bal element is read as the opening balance and the second as the
                ' closing balance; the amount must be the second child, after the balance type.
                ' Its dot becomes a comma before Decimal.Parse, as in the manual entry code.
                If xmlNodeBAL.Item(0).ChildNodes.Item(1).Name = "Amt" Then
                    vAmt = xmlNodeBAL.Item(0).ChildNodes.Item(1).InnerText.Trim
                    vAmt = vAmt.Replace(".", ",")
                    beginsaldo = Decimal.Parse(vAmt)
                End If

                If xmlNodeBAL.Item(1).ChildNodes.Item(1).Name = "Amt" Then
                    x = xmlNodeBAL.Item(1).ChildNodes.Item(1).InnerText.Trim
                    x = x.Replace(".", ",")
                    eindsaldo = Decimal.Parse(x)
                End If

                ' The first file's opening balance must equal the saldo as held by the form, which
                ' each booking in this session moves (nieuwsaldo). Each later file must open with
                ' the previous file's closing balance; if file 1 closes at 850,00, file 2 must open
                ' at 850,00. A break stops the import, and entries of earlier files are already
                ' stored by then.
                If b = 0 Then
                    If nieuwsaldo <> beginsaldo Then
                        MsgBox("Vorig saldo (€ " & nieuwsaldo & ")in het systeem komt niet overeen met (€ " & beginsaldo & ") gegevens van de bank! Controleer uw boekingen!")
                        vorigEindsaldo = eindsaldo
                        Exit Sub
                    Else
                        vorigEindsaldo = eindsaldo
                    End If
                Else
                    If beginsaldo <> vorigEindsaldo Then
                        MsgBox("Eindsaldo van vorig bestand komt niet overeen met beginsaldo van dit bestand! Controleer uw boekingen!")
                        vorigEindsaldo = eindsaldo
                        Exit Sub
                    Else
                        vorigEindsaldo = eindsaldo
                    End If
                End If

                ' Each Ntry is scanned over its direct children only, and just these four element
                ' names are read from it.
                For i = 0 To xmlNodeNTRY.Count - 1
                    For n = 0 To xmlNodeNTRY(i).ChildNodes.Count - 1
                        If xmlNodeNTRY(i).ChildNodes.Item(n).Name = "Amt" Then
                            cNode = xmlNodeNTRY(i).ChildNodes.Item(n).InnerText.Trim
                            cNode = cNode.Replace(".", ",")
                            BedragNtry = Decimal.Parse(cNode)
                        End If

                        If xmlNodeNTRY(i).ChildNodes.Item(n).Name = "CdtDbtInd" Then
                            xNode = xmlNodeNTRY(i).ChildNodes.Item(n).InnerText.Trim
                            ' CRDT means money came in and gives Bij; any other indicator gives
                            ' Af.
                            If xNode = "CRDT" Then
                                CdtDbtInd = "Bij"
                            Else
                                CdtDbtInd = "Af"
                            End If
                        End If

                        If xmlNodeNTRY(i).ChildNodes.Item(n).Name = "BookgDt" Then
                            xNode = xmlNodeNTRY(i).ChildNodes.Item(n).InnerText.Trim
                            ' The InnerText of BookgDt includes its child date text in
                            ' year-month-day form. Characters 8-9 give the day, 5-6 the month and
                            ' 0-3 the year, joined with dashes into the day-month-year text the
                            ' entry fields and update_GBK expect.
                            BookgDt = xNode.Substring(8, 2) + "-" + xNode.Substring(5, 2) + "-" + xNode.Substring(0, 4)
                        End If

                        If xmlNodeNTRY(i).ChildNodes.Item(n).Name = "AddtlNtryInf" Then
                            AddtlNtryInf = xmlNodeNTRY(i).ChildNodes.Item(n).InnerText.Trim
                        End If
                    Next
                    ' Runs of spaces collapse to one: three spaces become two in the first pass
                    ' and one in the second.
                    Do While AddtlNtryInf.Contains("  ")
                        AddtlNtryInf = AddtlNtryInf.Replace("  ", " ")
                    Loop
                    ' An uppercase copy is used for the keyword tests; the stored description
                    ' keeps its case.
                    x = AddtlNtryInf.ToUpper
                    ' The link and counter-account fields are cleared per entry, so neither
                    ' carries over from the previous entry.
                    Referentie = ""
                    Tegenrekening = ""
                    tegenrekeningGBR = ""
                    tegenrekeningIBAN = ""

                    ' The rules run in this order: an unprocessable direct debit or a direct debit
                    ' batch goes to debtors, a SEPA transfer that mentions a savings account goes
                    ' to Kruisposten, and only other entries are matched against invoices and then
                    ' the ini file.
                    If x.Contains("SEPA INCASSO TRX. ONVERWERKBAAR") Then
                        Tegenrekening = "1300 - Debiteuren"
                    Else
                        If x.Contains("SEPA INCASSO BATCH") Then
                            totaalincasso = True
                            Tegenrekening = "1300 - Debiteuren"
                        Else
                            If x.Contains("SEPA OVERBOEKING") And x.Contains("SPAARREKENING") Then
                                Tegenrekening = "2180 - Kruisposten"
                            Else
                                ' Only invoices with status 'Geboekt' take part here, while
                                ' zoek_factuur also accepts 'In betaling'. The invoice number must
                                ' occur in the original-case text and the invoice amount must
                                ' equal the entry amount.
                                sqlcmdtext = "SELECT * FROM Inkoopfacturen WHERE Status = 'Geboekt'"
                                DBtabel = "Inkoopfacturen"
                                select_boekjaar_record()
                                ' A failed invoice query stops the import; lines stored for
                                ' earlier entries stay.
                                If querie_ok = False Then
                                    querie_ok = True
                                    Exit Sub
                                End If
                                For n = 0 To dtInkoopfacturen.Rows.Count - 1
                                    Factuurnummer = dtInkoopfacturen.Rows(n).Item(2).ToString
                                    If AddtlNtryInf.Contains(Factuurnummer) And BedragNtry = dtInkoopfacturen.Rows(n).Item(6) Then
                                        result = True
                                        Referentie = "IF: " & dtInkoopfacturen.Rows(n).Item(0)
                                        Tegenrekening = "1400 - Crediteuren"
                                        Exit For
                                    End If
                                Next
                                If result = False Then
                                    If AddtlNtryInf.Contains("IBAN") Then
                                        ibanpositie = InStr(1, AddtlNtryInf, "IBAN")
                                        ' Same 18-character key rule as the row click handler, so
                                        ' a choice booked there is found here.
                                        tegenrekeningIBAN = AddtlNtryInf.Substring(ibanpositie + 4, 18)
                                        tegenrekeningGBR = ini.ReadValue("Tegenrekening", tegenrekeningIBAN)
                                        ' An IBAN not yet in the file gets a one-space entry and
                                        ' the line is stored without counter-account, so the user
                                        ' picks one; booking that line writes the choice under the
                                        ' same key.
                                        If tegenrekeningGBR = "" Then
                                            ini.WriteValue("Tegenrekening", tegenrekeningIBAN, " ")
                                            Tegenrekening = ""
                                        Else
                                            Tegenrekening = tegenrekeningGBR
                                        End If
                                    Else
                                        tegenrekeningIBAN = AddtlNtryInf
                                        tegenrekeningGBR = ini.ReadValue("Tegenrekening", tegenrekeningIBAN)
                                        If tegenrekeningGBR = "" Then
                                            ini.WriteValue("Tegenrekening", tegenrekeningIBAN, " ")
                                            Tegenrekening = ""
                                        Else
                                            Tegenrekening = tegenrekeningGBR
                                        End If
                                    End If
                                End If
                                ' result is cleared so the next entry starts without an invoice
                                ' match.
                                result = False
                            End If
                        End If
                    End If
                    ' Text starting with /TRTP/ carries slash-separated field codes. They become
                    ' readable labels and the leading /TRTP/ is removed, so '/TRTP/SEPA
                    ' OVERBOEKING/IBAN/…' becomes 'SEPA OVERBOEKING/IBAN:…'. A text shorter than
                    ' six characters makes Substring throw, which ends the import in Catch.
                    If AddtlNtryInf.Substring(0, 6) = "/TRTP/" Then
                        AddtlNtryInf = AddtlNtryInf.Replace("IBAN/", "IBAN:")
                        AddtlNtryInf = AddtlNtryInf.Replace("BIC/", "BIC:")
                        AddtlNtryInf = AddtlNtryInf.Replace("NAME/", "Naam:")
                        AddtlNtryInf = AddtlNtryInf.Replace("REMI/", "Omschrijving:")
                        AddtlNtryInf = AddtlNtryInf.Replace("/EREF/NOTPROVIDED", "")
                        AddtlNtryInf = AddtlNtryInf.Remove(0, 6)
                    End If
                    ' The description is cut to its first 500 characters before it is stored.
                    If AddtlNtryInf.Length > 500 Then
                        AddtlNtryInf = AddtlNtryInf.Substring(0, 500)
                    End If
                    calling_routine = "FormBankafschriften-Inlezen"
                    ' A backup is made before every inserted entry, not once per import.
                    backup_boekjaar()
                    backup_vve()
                    If bu_ok = False Then
                        MsgBox("Er kan geen backup van de bestanden gemaakt worden! Bewerking wordt afgebroken.")
                        bu_ok = True
                        Exit Sub
                    End If
                    sqlcmdtext = "INSERT INTO Bankafschriften (Datum, Afschriftnummer, Tegenrekening, Omschrijving, Af, Bij, Status, Referentie, GBR) VALUES (@1, @2, @3, @4, @5, @6, @7, @8, @9)"
                    Datum = BookgDt
                    ' Imported lines have no statement number and get status 'Ingelezen', which
                    ' the filter and set_buttons treat as not yet processed.
                    Afschriftnummer = ""
                    If CdtDbtInd = "Af" Then
                        Af = BedragNtry
                        Bij = 0
                    Else
                        Af = 0
                        Bij = BedragNtry
                    End If
                    Status = "Ingelezen"
                    GBR = gbrB
                    ' The reformatted entry text is stored as the description; Boekstuk is passed,
                    ' but the INSERT names no such column.
                    insert_update_bankafschriften(Boekstuk, Datum, Afschriftnummer, Tegenrekening, AddtlNtryInf, Af, Bij, Status, Referentie, GBR)
                    check_result()
                    If querie_ok = False Then
                        querie_ok = True
                        bu_ok = True
                        Exit Sub
                    End If
                Next
                ' The file is closed and counted as read in full; only counted files are deleted
                ' in Finally.
                bestand.Close()
                b = b + 1
            Loop
            MsgBox("De nieuwe bankafschriften zijn ingelezen")
            get_bankafschriften()
            init_buttons()
            ' The last row in key order, the highest key, is selected after the reload.
            dgvindex = aantalafs - 1
            If Not aantalafs = 0 Then
                DataGridViewAfschr.Rows(dgvindex).Cells(0).Selected = True
            End If
            If querie_ok = False Then
                MsgBox("Er is een fout opgetreden bij het ophalen van de nieuwe gegevens. " + calling_routine)
                querie_ok = True
            Else
            End If
        Catch ex As System.Exception
            ' Any exception, such as unreadable XML or a missing element, ends here; Finally still
            ' runs afterwards.
            MsgBox("Fout: FormBankafschriften - Inlezen - " & Err.Number)
            MessageBox.Show("Er is een fout opgetreden bij het inlezen van de bankafschriften!" & vbNewLine & "De nieuwe bankafschriften zijn NIET opgeslagen.")
            MsgBox(ex.Message)
        Finally
            ' Finally also runs after every Exit Sub inside this Try. The file being read is
            ' closed, and only the b files read in full before it are deleted: all of them after a
            ' full import, none after an IBAN or balance mismatch or an exception in the first
            ' file. Rows already inserted for entries of the stopped file stay in Bankafschriften
            ' and its file stays. A cancelled folder choice leaves through the first Try and never
            ' reaches this point. Errors while deleting are swallowed.
            If bestand IsNot Nothing Then bestand.Close()
            Try
                For Each bestandspad In bestanden.Take(b)
                    System.IO.File.Delete(bestandspad)
                Next
            Catch ex As Exception
            End Try
        End Try
    End Sub

End Class
