''' <summary>
''' Shows the rows of the Memoriaal table in a grid and lets the user save, change, post and cancel
''' one of them, writing posted amounts into GBKaarten and GBRekeningen. Each button handler
''' validates the inputs, calls backup_boekjaar and backup_vve, then runs one database step at a
''' time; after each step check_result is called and querie_ok decides whether to go on. The posting
''' helpers take no parameters: callers first set the shared fields GBRid, refBkst, datum, debet and
''' credit, and boek_GBK also reads the grid's current row. After a change, get_memoriaal reloads
''' the grid, init_controls resets the buttons and dgvindex reselects a row.
''' </summary>
Public Class FormMemoriaal

    ''' <summary>
    ''' Rekeningnummer used by boek_GBK and boek_GBR; the caller sets it before each call, either to
    ''' "2500" or to the first four characters of the Van or Naar text.
    ''' </summary>
    Dim GBRid As String
    ''' <summary>
    ''' RefBoekstuk value for GBKaarten rows: a prefix (MEMO; MEMO= MEMO: or MEMO-) plus the
    ''' Boekstuk number from cell 0, so delete_GBK can find each posting line of one row again.
    ''' </summary>
    Dim refBkst As String
    ''' <summary>
    ''' Date text of the selected row, copied from cell 1 on a grid click; boek_GBK writes it as
    ''' Datum and derives Sorteer from it, so a row must have been clicked before posting.
    ''' </summary>
    Dim datum As String
    ''' <summary>
    ''' Amounts for the next boek_GBK or boek_GBR call; negative values undo an earlier posting.
    ''' </summary>
    Dim debet As Decimal
    Dim credit As Decimal
    ''' <summary>
    ''' Working totals used only inside boek_GBR: the stored total plus the current debet or credit.
    ''' </summary>
    Dim totaaldebet As Decimal
    Dim totaalcredit As Decimal
    ''' <summary>
    ''' Amount of the row being saved, changed, posted or cancelled.
    ''' </summary>
    Dim bedrag As Decimal
    Dim saldo As Decimal
    Dim status As String
    Dim subfout As Boolean = False
    ''' <summary>
    ''' Status literal, already wrapped in single quotes, that is appended to the WHERE clause in
    ''' get_memoriaal; it keeps its old value when the filter text matches none of the three cases.
    ''' </summary>
    Dim Filstatus As String
    ''' <summary>
    ''' Row count after the latest get_memoriaal; used to pick the last row after a save and to skip
    ''' reselection when the grid is empty.
    ''' </summary>
    Dim aantalmemo As Integer
    ''' <summary>
    ''' Grid position remembered before a reload so the same position can be selected again
    ''' afterwards.
    ''' </summary>
    Dim dgvindex As Integer


    ''' <summary>
    ''' Loads the account lists first and the grid second; if the first load fails, the error is
    ''' shown and the grid is not loaded, and querie_ok is set back to True so the next action
    ''' starts without the old error.
    ''' </summary>
    Private Sub FormMemoriaal_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        get_GBRschema()
        If querie_ok = False Then
            MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
            querie_ok = True
        Else
            get_memoriaal()
            If querie_ok = False Then
                MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
                querie_ok = True
            Else
                ' Cells 5 and 6 hold the Van and Naar account texts; they stay visible through the
                ' combo boxes and the posting code still reads them.
                DataGridViewMemoriaal.Columns(5).Visible() = False
                DataGridViewMemoriaal.Columns(6).Visible() = False
                ' Single full-row selection keeps CurrentRow as the one row that every later
                ' button acts on.
                With Me.DataGridViewMemoriaal
                    .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                    .MultiSelect = False
                End With
                init_controls()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Changing the filter reloads the grid at once; index 0 shows all rows because get_memoriaal
    ''' treats it the same as no choice.
    ''' </summary>
    Private Sub ComboBoxFilter_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxFilter.SelectedIndexChanged

        Select Case ComboBoxFilter.Text
            Case "Opgeslagen"
                Filstatus = "'Opgeslagen'"
            Case "Geboekt"
                Filstatus = "'Geboekt'"
            Case "Geannuleerd"
                Filstatus = "'Geannuleerd'"
        End Select

        get_memoriaal()
        If querie_ok = False Then
            MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
            querie_ok = True
        Else
        End If

    End Sub

    ''' <summary>
    ''' Called after every change and by ButtonNieuw. With a closed year all five buttons are off;
    ''' otherwise only Opslaan is on and the inputs are emptied, so a new row can be entered.
    ''' </summary>
    Private Sub init_controls()
        ' subprocedure selecteer de velden die gevuld moeten zijn en de knoppen die geactiveerd moeten worden
        If FormMain.boekjaarafgesloten = True Then
            ButtonAnnuleren.Enabled = False
            ButtonBoeken.Enabled = False
            ButtonNieuw.Enabled = False
            ButtonOpslaan.Enabled = False
            ButtonWijzigen.Enabled = False

        Else
            ButtonAnnuleren.Enabled = False
            ButtonBoeken.Enabled = False
            ButtonNieuw.Enabled = False
            ButtonOpslaan.Enabled = True
            ButtonWijzigen.Enabled = False
            ComboBoxNaar.SelectedIndex = -1
            ComboBoxVan.SelectedIndex = -1
            TextBoxBedrag.Clear()
            TextBoxOmschrijving.Clear()

        End If
    End Sub

    ''' <summary>
    ''' Fills both account combo boxes from column 1 of Grootboekschema over the VVE connection and
    ''' sorts them; the posting code later takes the first four characters of the chosen text as
    ''' Rekeningnummer.
    ''' </summary>
    Private Sub get_GBRschema()
        calling_routine = "FormMemoriaal-get_GBRschema"
        Try
            ComboBoxVan.Items.Clear()
            ComboBoxNaar.Items.Clear()

            'Recordset vullen 
            sqlcmdtext = "SELECT * FROM Grootboekschema"
            GetConnectionVVE()
            dtGrootboekschema = data.GetTableVVE(sqlcmdtext, Nothing)

            ' Each row's second column goes into both lists, so Van and Naar offer the same
            ' accounts.
            For i As Integer = 0 To dtGrootboekschema.Rows.Count - 1

                ComboBoxVan.Items.Add(dtGrootboekschema.Rows(i).Item(1))
                ComboBoxNaar.Items.Add(dtGrootboekschema.Rows(i).Item(1))
            Next
            ComboBoxVan.Sorted = True
            ComboBoxNaar.Sorted = True

        Catch ex As Exception
            'Foutafhandeling
            MsgBox("Fout: - " & Err.Number)
            MsgBox(ex.Message)
            querie_ok = False
        Finally

            ' Verbinding opruimen
            connVVE.Close()

        End Try
    End Sub

    ''' <summary>
    ''' Index -1 (nothing chosen) and index 0 both load every row; any other index filters on Status
    ''' through Filstatus. aantalmemo is updated here, so a caller that reselects a row must call
    ''' this first.
    ''' </summary>
    Private Sub get_memoriaal()
        calling_routine = "FormMemoriaal-get_memoriaal"

        Try
            ' DataGridViewMemoriaal vullen

            If ComboBoxFilter.SelectedIndex = -1 Or ComboBoxFilter.SelectedIndex = 0 Then
                sqlcmdtext = "SELECT * FROM Memoriaal"
            Else
                ' With Filstatus set to 'Geboekt' the query becomes SELECT * FROM Memoriaal WHERE
                ' Status ='Geboekt'.
                sqlcmdtext = "SELECT * FROM Memoriaal WHERE Status =" & Filstatus
            End If
            GetConnectionBoekjaar()
            dtMemoriaal = data.GetTableBoekjaar(sqlcmdtext, Nothing)
            DataGridViewMemoriaal.DataSource = dtMemoriaal
            aantalmemo = dtMemoriaal.Rows.Count

        Catch ex As Exception
            'Foutafhandeling
            MsgBox("Fout: - " & Err.Number)
            MsgBox(ex.Message)
            querie_ok = False
        Finally

            ' Verbinding opruimen
            connBoekjaar.Close()

        End Try
    End Sub

    ''' <summary>
    ''' Handles both row-header clicks and cell clicks. The buttons follow the row's status in cell
    ''' 4: Opgeslagen allows change, cancel and post, Geboekt allows only cancel, and any other
    ''' status allows none. In a closed year all buttons stay off, but the row's values are still
    ''' copied into the inputs.
    ''' </summary>
    Private Sub DataGridViewMemoriaal_RowHeaderMouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridViewMemoriaal.RowHeaderMouseClick, DataGridViewMemoriaal.CellMouseClick

        ' A click on a column header (RowIndex -1) chooses no row.
        If e.RowIndex < 0 Then Exit Sub
        If FormMain.boekjaarafgesloten = True Then
            ButtonAnnuleren.Enabled = False
            ButtonBoeken.Enabled = False
            ButtonNieuw.Enabled = False
            ButtonOpslaan.Enabled = False
            ButtonWijzigen.Enabled = False
        Else
            ' toon de buttons 
            ButtonNieuw.Enabled = True
            ButtonOpslaan.Enabled = False
            If Me.DataGridViewMemoriaal.CurrentRow.Cells(4).Value.ToString = "Opgeslagen" Then
                ButtonWijzigen.Enabled = True
                ButtonAnnuleren.Enabled = True
                ButtonBoeken.Enabled = True
            Else
                If Me.DataGridViewMemoriaal.CurrentRow.Cells(4).Value.ToString = "Geboekt" Then
                    ButtonWijzigen.Enabled = False
                    ButtonAnnuleren.Enabled = True
                    ButtonBoeken.Enabled = False
                Else
                    ButtonWijzigen.Enabled = False
                    ButtonAnnuleren.Enabled = False
                    ButtonBoeken.Enabled = False
                End If
            End If

        End If

        ' Cells 6, 5, 3 and 2 fill the inputs so that ButtonBoeken can compare them with the
        ' stored row.
        ComboBoxNaar.Text = Me.DataGridViewMemoriaal.CurrentRow.Cells(6).Value.ToString
        ComboBoxVan.Text = Me.DataGridViewMemoriaal.CurrentRow.Cells(5).Value.ToString
        TextBoxBedrag.Text = Me.DataGridViewMemoriaal.CurrentRow.Cells(3).Value.ToString
        TextBoxOmschrijving.Text = Me.DataGridViewMemoriaal.CurrentRow.Cells(2).Value.ToString
        datum = Me.DataGridViewMemoriaal.CurrentRow.Cells(1).Value.ToString
        ' bewaar de datum

    End Sub

    ''' <summary>
    ''' Only resets the inputs and buttons; nothing is written until Opslaan is pressed.
    ''' </summary>
    Private Sub ButtonNieuw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonNieuw.Click
        init_controls()
    End Sub

    ''' <summary>
    ''' Checks that all four inputs are filled and that the amount is numeric, makes both backups,
    ''' then inserts a new row with today's date and status Opgeslagen. A failed check stops the
    ''' handler before any backup or database call.
    ''' </summary>
    Private Sub ButtonOpslaan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOpslaan.Click

        calling_routine = "FormMemoriaal-Opslaan"
        If ComboBoxVan.Text = "" Then
            MsgBox("Grootboekrekening Van: is niet ingevuld!")
            Exit Sub
        End If

        If ComboBoxNaar.Text = "" Then
            MsgBox("Grootboekrekening Naar: is niet ingevuld!")
            Exit Sub
        End If

        If TextBoxOmschrijving.Text = "" Then
            MsgBox("Omschrijving is niet ingevuld!")
            Exit Sub
        End If

        If TextBoxBedrag.Text = "" Then
            MsgBox("Bedrag is niet ingevuld!")
            Exit Sub
        End If

        If IsNumeric(TextBoxBedrag.Text) = False Then
            MsgBox("Er is geen correct bedrag ingevuld!")
            Exit Sub
        End If

        ' punt omzetten naar komma voor database
        If TextBoxBedrag.Text.Contains(".") = True Then
            ' Example: "12.50" becomes "12,50"; CDec follows the current culture, so where that
            ' culture uses a decimal comma the result is 12.50.
            TextBoxBedrag.Text = Replace(TextBoxBedrag.Text, ".", ",")
        End If
        bedrag = CDec(TextBoxBedrag.Text)

        ' maak backup voor er iets verandert wordt.
        backup_boekjaar()
        backup_vve()
        ' Both backups run before the flag is read; a failed backup stops the handler, and bu_ok
        ' is reset for the next try.
        If bu_ok = False Then
            MsgBox("Er kan geen backup van de bestanden gemaakt worden! Bewerking wordt afgebroken.")
            bu_ok = True
            Exit Sub
        End If

        Try

            GetConnectionBoekjaar()

            'DataAdapter aanmaken voor het wegschrijven van gegevens in de database
            sqlcmdtext = "INSERT INTO Memoriaal (Datum, Omschrijving, Bedrag, Status, GBRvan, GBRnaar) VALUES (@0, @1, @2, @3, @4, @5)"
            Dim para_memoriaal(5) As Object
            ' Datum is stored as dd-MM-yyyy text, for example 15-03-2024; boek_GBK later cuts
            ' Sorteer from fixed positions in this text.
            para_memoriaal(0) = Format(Today, "dd-MM-yyyy")
            para_memoriaal(1) = TextBoxOmschrijving.Text
            para_memoriaal(2) = bedrag
            para_memoriaal(3) = "Opgeslagen"
            para_memoriaal(4) = ComboBoxVan.Text
            para_memoriaal(5) = ComboBoxNaar.Text
            ' Parameters @0 to @5 are filled by position from the six array slots.
            Dim records = data.UpdateTableBoekjaar(sqlcmdtext, para_memoriaal)
            MsgBox("De gegevens zijn opgeslagen")

        Catch ex As Exception
            'Foutafhandeling
            MsgBox("Fout: - " & Err.Number & " - " & calling_routine)
            MsgBox(ex.Message)
            querie_ok = False
        Finally

            ' Verbinding opruimen
            connBoekjaar.Close()

            ' Runs whether or not the insert failed; afterwards the grid is reloaded and its last
            ' row selected, so 5 rows give index 4.
            check_result()
            If querie_ok = False Then
                querie_ok = True
                bu_ok = True
            End If
            get_memoriaal()
            init_controls()
            dgvindex = aantalmemo - 1
            ' An empty grid has no row to select, and aantalmemo - 1 would be -1.
            If aantalmemo <> 0 Then
                Me.DataGridViewMemoriaal.Rows(dgvindex).Cells(0).Selected = True
            End If
            If querie_ok = False Then
                MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
                querie_ok = True
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Same checks and backups as Opslaan, then updates the current row by its Boekstuk key from
    ''' cell 0. Datum is left unchanged, and Status is written back as it stands in cell 4.
    ''' </summary>
    Private Sub ButtonWijzigen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonWijzigen.Click

        calling_routine = "FormMemoriaal-Wijzigen"
        If ComboBoxVan.Text = "" Then
            MsgBox("Grootboekrekening Van: is niet ingevuld!")
            Exit Sub
        End If

        If ComboBoxNaar.Text = "" Then
            MsgBox("Grootboekrekening Naar: is niet ingevuld!")
            Exit Sub
        End If

        If TextBoxOmschrijving.Text = "" Then
            MsgBox("Omschrijving is niet ingevuld!")
            Exit Sub
        End If

        If TextBoxBedrag.Text = "" Then
            MsgBox("Bedrag is niet ingevuld!")
            Exit Sub
        End If

        If IsNumeric(TextBoxBedrag.Text) = False Then
            MsgBox("Er is geen correct bedrag ingevuld!")
            Exit Sub
        End If

        ' punt omzetten naar komma voor database
        If TextBoxBedrag.Text.Contains(".") = True Then
            TextBoxBedrag.Text = Replace(TextBoxBedrag.Text, ".", ",")
        End If
        bedrag = CDec(TextBoxBedrag.Text)

        ' maak backup voor er iets verandert wordt.
        backup_boekjaar()
        backup_vve()
        If bu_ok = False Then
            MsgBox("Er kan geen backup van de bestanden gemaakt worden! Bewerking wordt afgebroken.")
            bu_ok = True
            Exit Sub
        End If
        ' Taken before the update because get_memoriaal rebinds the grid, which loses the current
        ' row.
        dgvindex = Me.DataGridViewMemoriaal.CurrentRow.Index()

        Try

            GetConnectionBoekjaar()
            bedrag = TextBoxBedrag.Text

            'DataAdapter aanmaken voor het updaten van gegevens in database
            sqlcmdtext = "UPDATE Memoriaal SET Omschrijving = @0, Bedrag = @1, Status = @2, GBRvan = @3, GBRnaar = @4 WHERE Boekstuk = @5"
            Dim para_memoriaal(5) As Object
            para_memoriaal(0) = TextBoxOmschrijving.Text
            para_memoriaal(1) = bedrag
            para_memoriaal(2) = Me.DataGridViewMemoriaal.CurrentRow.Cells(4).Value.ToString
            para_memoriaal(3) = ComboBoxVan.Text
            para_memoriaal(4) = ComboBoxNaar.Text
            para_memoriaal(5) = CInt(Me.DataGridViewMemoriaal.CurrentRow.Cells(0).Value)
            Dim records = data.UpdateTableBoekjaar(sqlcmdtext, para_memoriaal)
            MsgBox("De wijzigingen zijn opgeslagen")

        Catch ex As Exception
            'Foutafhandeling
            MsgBox("Fout: - " & Err.Number & " - " & calling_routine)
            MsgBox(ex.Message)
            querie_ok = False
        Finally

            connBoekjaar.Close()
            check_result()
            If querie_ok = False Then
                querie_ok = True
                bu_ok = True
            End If
            get_memoriaal()
            init_controls()
            Me.DataGridViewMemoriaal.Rows(dgvindex).Cells(0).Selected = True
            If querie_ok = False Then
                MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
                querie_ok = True
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Posts an Opgeslagen row in a fixed series of steps, each followed by check_result, and stops
    ''' at the first failure. It first refuses when the inputs differ from the stored row, so only
    ''' saved values are posted; for example, an amount typed as 120 on a row stored as 100 stops
    ''' here.
    ''' </summary>
    Private Sub ButtonBoeken_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonBoeken.Click

        If ComboBoxNaar.Text <> Me.DataGridViewMemoriaal.CurrentRow.Cells(6).Value.ToString _
             Or ComboBoxVan.Text <> Me.DataGridViewMemoriaal.CurrentRow.Cells(5).Value.ToString _
             Or TextBoxBedrag.Text <> Me.DataGridViewMemoriaal.CurrentRow.Cells(3).Value.ToString _
             Or TextBoxOmschrijving.Text <> Me.DataGridViewMemoriaal.CurrentRow.Cells(2).Value.ToString Then
            MsgBox("Gewijzigde gegevens zijn niet opgeslagen! Druk eerst op wijzigen en daarna op boeken.")
            Exit Sub
        End If

        ' maak backup voor er iets verandert wordt.
        backup_boekjaar()
        backup_vve()
        If bu_ok = False Then
            MsgBox("Er kan geen backup van de bestanden gemaakt worden! Bewerking wordt afgebroken.")
            bu_ok = True
            Exit Sub
        End If

        ' Values are read from the grid, not from the inputs, so the posting uses exactly what is
        ' stored.
        dgvindex = Me.DataGridViewMemoriaal.CurrentRow.Index
        bedrag = CDec(Me.DataGridViewMemoriaal.CurrentRow.Cells(3).Value)
        ' Account 2500 gets two GBKaarten lines: MEMO; with the amount as debet and MEMO= with the
        ' amount as credit.
        GBRid = "2500"
        refBkst = "MEMO;" + Me.DataGridViewMemoriaal.CurrentRow.Cells(0).Value.ToString
        debet = bedrag
        credit = 0
        boek_GBK()
        ' A failing step has its files put back by check_result and stops the posting.
        check_result()
        If querie_ok = False Then
            querie_ok = True
            bu_ok = True
            Exit Sub
        End If

        refBkst = "MEMO=" + Me.DataGridViewMemoriaal.CurrentRow.Cells(0).Value.ToString
        debet = 0
        credit = bedrag
        boek_GBK()
        check_result()
        If querie_ok = False Then
            querie_ok = True
            bu_ok = True
            Exit Sub
        End If

        ' Both totals of account 2500 rise by the amount, so its Saldo does not change: with 500
        ' debet, 200 credit and an amount of 100, the totals become 600 and 300 and Saldo stays
        ' 300.
        debet = bedrag ' tegengestelde waardes omdat 2500 debet staat
        credit = bedrag
        boek_GBR()
        check_result()
        If querie_ok = False Then
            querie_ok = True
            bu_ok = True
            Exit Sub
        End If

        ' The Van account is the first four characters of cell 5. It gets a MEMO: line as debet,
        ' and boek_GBR then adds the same debet because debet and credit are still set.
        GBRid = Me.DataGridViewMemoriaal.CurrentRow.Cells(5).Value.ToString.Substring(0, 4)
        refBkst = "MEMO:" + Me.DataGridViewMemoriaal.CurrentRow.Cells(0).Value.ToString
        debet = bedrag
        credit = 0
        boek_GBK()
        check_result()
        If querie_ok = False Then
            querie_ok = True
            bu_ok = True
            Exit Sub
        End If

        boek_GBR()
        check_result()
        If querie_ok = False Then
            querie_ok = True
            bu_ok = True
            Exit Sub
        End If

        ' The Naar account from cell 6 gets a MEMO- line as credit, and its TotaalCredit rises.
        ' With an amount of 100, the Van Saldo goes up by 100 and the Naar Saldo goes down by 100.
        GBRid = Me.DataGridViewMemoriaal.CurrentRow.Cells(6).Value.ToString.Substring(0, 4)
        refBkst = "MEMO-" + Me.DataGridViewMemoriaal.CurrentRow.Cells(0).Value.ToString
        debet = 0
        credit = bedrag
        boek_GBK()
        check_result()
        If querie_ok = False Then
            querie_ok = True
            bu_ok = True
            Exit Sub
        End If

        boek_GBR()
        check_result()
        If querie_ok = False Then
            querie_ok = True
            bu_ok = True
            Exit Sub
        End If

        ' change status
        status = "Geboekt"
        ' Geboekt is set last, so a row is marked as posted only after every ledger step has
        ' returned without error.
        update_status()
        check_result()
        If querie_ok = False Then
            querie_ok = True
            bu_ok = True
            Exit Sub
        End If

        MsgBox("De gegevens zijn geboekt in de administratie.")
        get_memoriaal()
        init_controls()
        ' dgvindex is the position from before the reload, and the row at that position is
        ' selected again.
        If aantalmemo <> 0 Then
            Me.DataGridViewMemoriaal.Rows(dgvindex).Cells(0).Selected = True
        End If
        If querie_ok = False Then
            MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
            querie_ok = True
        End If

    End Sub

    ''' <summary>
    ''' Reads the account's stored totals, adds debet and credit, and writes back the totals and
    ''' Saldo = TotaalDebet - TotaalCredit. Example: TotaalDebet 500, TotaalCredit 200, debet 100
    ''' and credit 0 give 600, 200 and Saldo 400. Negative amounts reduce the totals. If no row
    ''' matches GBRid, Rows(0) throws, the error is shown and querie_ok becomes False.
    ''' </summary>
    Private Sub boek_GBR()
        calling_routine = "FormMemoriaal-boek_GBR"
        'Recordset vullen 
        GetConnectionBoekjaar()
        Try
            sqlcmdtext = "SELECT TotaalDebet, TotaalCredit, Saldo FROM GBRekeningen WHERE Rekeningnummer = @0"
            Dim para_select(0) As Object
            para_select(0) = GBRid
            dtGBRekeningen = data.GetTableBoekjaar(sqlcmdtext, para_select)

            totaaldebet = dtGBRekeningen.Rows(0).Item(0) + debet
            totaalcredit = dtGBRekeningen.Rows(0).Item(1) + credit
            saldo = totaaldebet - totaalcredit

            'DataAdapter aanmaken voor het updaten van gegevens in database
            sqlcmdtext = "UPDATE GBRekeningen SET TotaalDebet = @0, TotaalCredit = @1, Saldo = @2 WHERE Rekeningnummer = @3"
            Dim para_GBRekeningen(3) As Object
            para_GBRekeningen(0) = totaaldebet
            para_GBRekeningen(1) = totaalcredit
            para_GBRekeningen(2) = saldo
            para_GBRekeningen(3) = GBRid
            Dim records = data.UpdateTableBoekjaar(sqlcmdtext, para_GBRekeningen)

        Catch ex As Exception
            'Foutafhandeling
            MsgBox("Fout: - " & Err.Number & " - " & calling_routine)
            MsgBox(ex.Message)
            querie_ok = False
        Finally

            'verbinding opruimen
            connBoekjaar.Close()

        End Try
    End Sub
    ''' <summary>
    ''' Inserts one GBKaarten line from the shared fields. The description comes from cell 2 of the
    ''' current row, so the grid must still point at the row being posted.
    ''' </summary>
    Private Sub boek_GBK()
        calling_routine = "FormMemoriaal-boek_GBK"
        GetConnectionBoekjaar()
        Try

            'DataAdapter aanmaken voor het wegschrijven van gegevens in database
            sqlcmdtext = "INSERT INTO GBKaarten (RefBoekstuk, Datum, Omschrijving, Debet, Credit, Rekeningnummer, Sorteer) VALUES (@0, @1, @2, @3, @4, @5, @6)"
            Dim para_GBKaarten(6) As Object
            para_GBKaarten(0) = refBkst
            para_GBKaarten(1) = datum
            para_GBKaarten(2) = Me.DataGridViewMemoriaal.CurrentRow.Cells(2).Value.ToString
            para_GBKaarten(3) = debet
            para_GBKaarten(4) = credit
            para_GBKaarten(5) = GBRid
            ' Sorteer is month then day: for datum 15-03-2024 it is "03" + "15" = "0315". A datum
            ' shorter than five characters makes Substring throw, which is caught and sets
            ' querie_ok to False.
            para_GBKaarten(6) = datum.Substring(3, 2) + datum.Substring(0, 2)

            Dim records = data.UpdateTableBoekjaar(sqlcmdtext, para_GBKaarten)

        Catch ex As Exception
            'Foutafhandeling
            MsgBox("Fout: - " & Err.Number & " - " & calling_routine)
            MsgBox(ex.Message)
            querie_ok = False
        Finally

            'verbinding opruimen
            connBoekjaar.Close()

        End Try
    End Sub

    ''' <summary>
    ''' Writes the shared status field to the current row, found by its Boekstuk key in cell 0.
    ''' </summary>
    Private Sub update_status()

        calling_routine = "FormMemoriaal-update_status"

        'DataAdapter aanmaken voor het updaten van gegevens in database
        GetConnectionBoekjaar()
        Try
            Dim para_memoriaal(1) As Object
            para_memoriaal(0) = status
            para_memoriaal(1) = CInt(Me.DataGridViewMemoriaal.CurrentRow.Cells(0).Value)
            Dim records = data.UpdateTableBoekjaar("UPDATE Memoriaal SET Status = @0 WHERE Boekstuk = @1", para_memoriaal)

        Catch ex As Exception
            'Foutafhandeling
            MsgBox("Fout: - " & Err.Number & " - " & calling_routine)
            MsgBox(ex.Message)
            querie_ok = False
        Finally

            'verbinding opruimen
            connBoekjaar.Close()

        End Try
    End Sub


    ''' <summary>
    ''' Acts on the status of the current row. Opgeslagen becomes Geannuleerd with no ledger change;
    ''' Geboekt has its postings removed and goes back to Opgeslagen; any other status does nothing
    ''' after the backups.
    ''' </summary>
    Private Sub ButtonAnnuleren_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAnnuleren.Click

        ' maak backup voor er iets verandert wordt.
        backup_boekjaar()
        backup_vve()
        If bu_ok = False Then
            MsgBox("Er kan geen backup van de bestanden gemaakt worden! Bewerking wordt afgebroken.")
            bu_ok = True
            Exit Sub
        End If

        dgvindex = Me.DataGridViewMemoriaal.CurrentRow.Index
        status = Me.DataGridViewMemoriaal.CurrentRow.Cells(4).Value.ToString

        If status = "Opgeslagen" Then
            status = "Geannuleerd"
            update_status()
            check_result()
            If querie_ok = False Then
                querie_ok = True
                bu_ok = True
                Exit Sub
            End If
            MsgBox("De boeking is geannuleerd.")
            get_memoriaal()
            init_controls()
            Me.DataGridViewMemoriaal.Rows(dgvindex).Cells(0).Selected = True

        ElseIf status = "Geboekt" Then

            ' Undoes ButtonBoeken in the same order: for each account, the GBKaarten lines are
            ' deleted by their RefBoekstuk and boek_GBR is called with the negated amounts.
            bedrag = CDec(Me.DataGridViewMemoriaal.CurrentRow.Cells(3).Value)
            GBRid = "2500"
            refBkst = "MEMO;" + Me.DataGridViewMemoriaal.CurrentRow.Cells(0).Value.ToString
            delete_GBK()
            check_result()
            If querie_ok = False Then
                querie_ok = True
                bu_ok = True
                Exit Sub
            End If

            refBkst = "MEMO=" + Me.DataGridViewMemoriaal.CurrentRow.Cells(0).Value.ToString
            delete_GBK()
            check_result()
            If querie_ok = False Then
                querie_ok = True
                bu_ok = True
                Exit Sub
            End If

            ' Both totals of account 2500 drop by the amount, undoing the equal rise made when
            ' posting; for example, 600 and 300 go back to 500 and 200.
            debet = -bedrag
            credit = -bedrag
            boek_GBR()
            check_result()
            If querie_ok = False Then
                querie_ok = True
                bu_ok = True
                Exit Sub
            End If

            GBRid = Me.DataGridViewMemoriaal.CurrentRow.Cells(5).Value.ToString.Substring(0, 4)
            refBkst = "MEMO:" + Me.DataGridViewMemoriaal.CurrentRow.Cells(0).Value.ToString
            ' debet is set here but read only by boek_GBR below; delete_GBK uses only refBkst.
            debet = -bedrag
            credit = 0
            delete_GBK()
            check_result()
            If querie_ok = False Then
                querie_ok = True
                bu_ok = True
                Exit Sub
            End If

            boek_GBR()
            check_result()
            If querie_ok = False Then
                querie_ok = True
                bu_ok = True
                Exit Sub
            End If

            GBRid = Me.DataGridViewMemoriaal.CurrentRow.Cells(6).Value.ToString.Substring(0, 4)
            refBkst = "MEMO-" + Me.DataGridViewMemoriaal.CurrentRow.Cells(0).Value.ToString
            debet = 0
            ' A negative credit lowers the TotaalCredit of the Naar account by the posted amount.
            credit = -bedrag
            delete_GBK()
            check_result()
            If querie_ok = False Then
                querie_ok = True
                bu_ok = True
                Exit Sub
            End If

            boek_GBR()
            check_result()
            If querie_ok = False Then
                querie_ok = True
                bu_ok = True
                Exit Sub
            End If

            ' change status
            status = "Opgeslagen"
            ' The status goes back to Opgeslagen, not Geannuleerd, so the grid handler again
            ' enables change and post for this row.
            update_status()
            check_result()
            If querie_ok = False Then
                querie_ok = True
                bu_ok = True
                Exit Sub
            End If
            MsgBox("De boeking is geannuleerd en uit de administratie verwijderd.")
            get_memoriaal()
            init_controls()
            If aantalmemo <> 0 Then
                Me.DataGridViewMemoriaal.Rows(dgvindex).Cells(0).Selected = True
            End If
            If querie_ok = False Then
                MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
                querie_ok = True
            Else
            End If
        Else
        End If

    End Sub

    ''' <summary>
    ''' Deletes every GBKaarten line whose RefBoekstuk equals refBkst. The matching rows are first
    ''' read into dtGBKaarten; after the SQL delete, the first of them is removed from that local
    ''' table.
    ''' </summary>
    Private Sub delete_GBK()
        ' daar waar memoriaal een tegengestelde boeking vraagt, moeten de resultaten in de administratie verdwijnen
        calling_routine = "FormMemoriaal-delete_GBK"
        Dim aantalrecords As Integer

        GetConnectionBoekjaar()
        Try

            Dim para_GBKaarten(0) As Object
            para_GBKaarten(0) = refBkst
            sqlcmdtext = "SELECT * FROM GBKaarten WHERE RefBoekstuk = @0"
            dtGBKaarten = data.GetTableBoekjaar(sqlcmdtext, para_GBKaarten)

            sqlcmdtext = "DELETE GBKaarten WHERE RefBoekstuk = @0"
            aantalrecords = data.UpdateTableBoekjaar(sqlcmdtext, para_GBKaarten)

            ' When no line matched, Rows(0) throws after the SQL delete has run; the error is
            ' shown and querie_ok becomes False, which makes the caller stop.
            dtGBKaarten.Rows(0).Delete()
            dtGBKaarten.AcceptChanges()

        Catch ex As Exception
            'Fout afhandeling
            MsgBox("Fout: - " & Err.Number & " - " & calling_routine)
            MsgBox(ex.Message)
            querie_ok = False
        Finally

            'verbinding opruimen
            connBoekjaar.Close()

        End Try
    End Sub

    ''' <summary>
    ''' Closes the form; nothing is written here.
    ''' </summary>
    Private Sub ButtonSluiten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSluiten.Click
        Me.Close()
    End Sub

End Class
