''' <summary>
''' Maintains the association's payment, bank and savings accounts in a grid with entry fields, and
''' links each account to a general-ledger number kept in its gbrB column. Every database step goes
''' through shared globals: the code sets sqlcmdtext, and DBtabel for selects and deletes, calls a
''' helper, then reads querie_ok. The first failure resets the flags, reloads the view and stops the
''' chain. Adding, changing and deleting each call the backup routines before writing. The first
''' payment and the first savings account rename the fixed ledger numbers 1120 and 1130. Further
''' bank and savings accounts take the lowest free 112x or 113x number from the Grootboektabel pool
''' into Grootboekschema, and deleting such an account returns its number to the pool.
''' </summary>
Public Class FormBankrekeningen
    ''' <summary>
    ''' Counts of existing accounts per type, filled by aantal_rekeningen and read by the save
    ''' rules: at most one payment account, none of the other kinds before it, and a fixed number
    ''' only for the first savings account.
    ''' </summary>
    Dim nBetaalrekening As Integer = 0
    Dim nBankrekening As Integer = 0
    Dim nSpaarrekening As Integer = 0
    Dim Banknaam As String
    Dim Tnv As String
    Dim Plaats As String
    Dim Rekeningnr As String
    Dim SoortRekening As String
    ''' <summary>
    ''' Ledger account number of the clicked row (grid cell 7), or of a new account once
    ''' vvebankrekeningen copies RekeningNummer into it; edit and delete use it as the key into the
    ''' ledger tables.
    ''' </summary>
    Dim gbrB As String
    ''' <summary>
    ''' Never assigned in this class, so every call that receives Saldo passes the Decimal default
    ''' of 0.
    ''' </summary>
    Dim Saldo As Decimal
    Dim ID As Integer
    Dim boekjaar As String = FormMain.boekjaar
    Dim RekeningNummer As String
    Dim RekeningNaam As String
    Dim RekeningSoort As String
    ''' <summary>
    ''' Type of the row last clicked, kept so that edit can compare the new type with the old one
    ''' and delete can refuse some types; a refused edit clears it.
    ''' </summary>
    Dim RekeningSoortSel As String
    Dim Selectie As String

    Private Sub FormBankrekeningen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' calling_routine is appended to the error message so a failure report shows which routine
        ' ran the query.
        calling_routine = "(FormBankrekeningen - FormLoad)"
        sqlcmdtext = "SELECT * FROM VvEBankrekeningen ORDER BY ID"
        DBtabel = "VvEBankrekeningen"
        select_vve_record()
        If Not querie_ok Then
            MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
            ' querie_ok is set back to True after each failure here and throughout the form, so
            ' the next query does not start out failed.
            querie_ok = True
            Me.Close()
        End If
        ' The counts must be filled before any save, because ButtonOpslaan_Click decides on them
        ' without querying again.
        aantal_rekeningen()
        DataGridViewBank.DataSource = dtVvEBankrekeningen
        ' Columns are hidden by position. In the grid's column order, 0 is the bank name, 1 is
        ' Tnv, 2 is the place, 3 is the stored account number, 4 is the type, 5 is the balance, 6
        ' is the ID and 7 is gbrB, so only the type column stays visible.
        DataGridViewBank.Columns(0).Visible = False
        DataGridViewBank.Columns(1).Visible = False
        DataGridViewBank.Columns(2).Visible = False
        DataGridViewBank.Columns(3).Visible = False
        DataGridViewBank.Columns(5).Visible = False
        DataGridViewBank.Columns(6).Visible = False
        DataGridViewBank.Columns(7).Visible = False

        ' Seteer start- en layoutparameters van DataGridViewBank
        With DataGridViewBank
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = False
        End With

        init_buttons()

    End Sub

    ''' <summary>
    ''' Resets and recounts the three totals from column 4 of dtVvEBankrekeningen; any other value
    ''' counts nowhere. For example, rows Betaalrekening, Bankrekening and Bankrekening give 1, 2
    ''' and 0. The reset keeps repeated reloads from adding to earlier totals.
    ''' </summary>
    Private Sub aantal_rekeningen()
        nBetaalrekening = 0
        nBankrekening = 0
        nSpaarrekening = 0
        For k As Integer = 0 To dtVvEBankrekeningen.Rows.Count - 1
            If dtVvEBankrekeningen.Rows(k).Item(4) = "Betaalrekening" Then
                nBetaalrekening = nBetaalrekening + 1
            Else
                If dtVvEBankrekeningen.Rows(k).Item(4) = "Bankrekening" Then
                    nBankrekening = nBankrekening + 1
                Else
                    If dtVvEBankrekeningen.Rows(k).Item(4) = "Spaarrekening" Then
                        nSpaarrekening = nSpaarrekening + 1
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Puts the form in entry mode for a new account: only save is enabled, all fields are empty
    ''' and the "new" label shows. It is called on load, by the Nieuw button and after each
    ''' successful reload. It leaves RekeningSoortSel and gbrB as they were.
    ''' </summary>
    Private Sub init_buttons()
        ButtonNieuw.Enabled = False
        ButtonOpslaan.Enabled = True
        ButtonWijzigen.Enabled = False
        ButtonVerwijderen.Enabled = False
        TextBoxNaam.Clear()
        TextBoxPlaats.Clear()
        TextBoxRekNummer.Clear()
        TextBoxBIC.Clear()
        ComboBoxRekSoort.SelectedIndex = -1
        TextBoxSaldo.Clear()
        TextBoxTNV.Clear()
        LabelNieuw.Visible = True
        LabelWijzigen.Visible = False
    End Sub

    ''' <summary>
    ''' A click on a row's header or on one of its cells loads that row into the fields.
    ''' </summary>
    Private Sub DataGridViewBank_RowHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridViewBank.RowHeaderMouseClick, DataGridViewBank.CellMouseClick

        ' A click on a column header (RowIndex -1) chooses no row.
        If e.RowIndex < 0 Then Exit Sub
        ' Cells are read by the column positions listed at the grid setup; reordering the SELECT
        ' columns would shift every field.
        TextBoxNaam.Text = DataGridViewBank.CurrentRow.Cells(0).Value.ToString
        TextBoxTNV.Text = DataGridViewBank.CurrentRow.Cells(1).Value.ToString
        TextBoxPlaats.Text = DataGridViewBank.CurrentRow.Cells(2).Value.ToString
        ' A value shorter than 26 characters is shown as a plain IBAN with no BIC. Otherwise the
        ' BIC (8 or 11 characters) is split from the IBAN, because saving stores BIC and IBAN
        ' joined in one Rekeningnummer column. The IBAN starts with two letters and two check
        ' digits, so a digit as twelfth character means an 8-character BIC. For example, a
        ' 26-character value with an 8-character BIC leaves an 18-character IBAN.
        If DataGridViewBank.CurrentRow.Cells(3).Value.ToString.Length < 26 Then
            TextBoxRekNummer.Text = DataGridViewBank.CurrentRow.Cells(3).Value.ToString
            TextBoxBIC.Text = ""
        Else
            ' Second case: if a value has a letter at index 11, the BIC takes 11 characters, so a
            ' 29-character value splits into an 11-character BIC and an 18-character IBAN.
            Dim lengteBIC As Integer = If(Char.IsDigit(DataGridViewBank.CurrentRow.Cells(3).Value.ToString, 11), 8, 11)
            TextBoxBIC.Text = DataGridViewBank.CurrentRow.Cells(3).Value.ToString.Substring(0, lengteBIC)
            TextBoxRekNummer.Text = DataGridViewBank.CurrentRow.Cells(3).Value.ToString.Substring(lengteBIC)
        End If

        ComboBoxRekSoort.Text = DataGridViewBank.CurrentRow.Cells(4).Value.ToString
        TextBoxSaldo.Text = DataGridViewBank.CurrentRow.Cells(5).Value.ToString

        ' Switches to edit mode: change, delete and new are enabled, and save stays disabled until
        ' Nieuw returns to entry mode.
        ButtonWijzigen.Enabled = True
        ButtonOpslaan.Enabled = False
        ButtonNieuw.Enabled = True
        ButtonVerwijderen.Enabled = True
        LabelNieuw.Visible = False
        LabelWijzigen.Visible = True

        ' These three values describe the row as loaded, before the user edits anything; edit and
        ' delete rely on them instead of reading the grid again.
        RekeningSoortSel = ComboBoxRekSoort.Text
        Rekeningnr = TextBoxRekNummer.Text
        gbrB = DataGridViewBank.CurrentRow.Cells(7).Value.ToString

    End Sub

    ''' <summary>
    ''' Discards the selected row from the fields and returns to entry mode for a new account.
    ''' </summary>
    Private Sub ButtonNieuw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonNieuw.Click
        init_buttons()
    End Sub

    ''' <summary>
    ''' Runs the same select as the load handler, then rebinds the grid, recounts the types and
    ''' returns to entry mode. On failure it only reports the error and resets querie_ok, so the
    ''' grid and the counts keep their old contents. Every save, edit and delete path ends here.
    ''' </summary>
    Private Sub laad_view()

        calling_routine = "(FormBankrekeningen-Laad_view)"
        sqlcmdtext = "SELECT * FROM VvEBankrekeningen ORDER BY ID"
        DBtabel = "VvEBankrekeningen"
        select_vve_record()
        If Not querie_ok Then
            MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
            querie_ok = True
        Else
            DataGridViewBank.DataSource = dtVvEBankrekeningen
            aantal_rekeningen()
            init_buttons()
        End If

    End Sub

    Private Sub ButtonWijzigen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonWijzigen.Click
        calling_routine = "(FormBankrekeningen - Wijzigen)"

        ' All six fields are required, the BIC included, because the BIC is stored joined to the
        ' IBAN.
        If ComboBoxRekSoort.Text = "" Or TextBoxNaam.Text = "" Or TextBoxPlaats.Text = "" Or TextBoxRekNummer.Text = "" Or TextBoxBIC.Text = "" Or TextBoxTNV.Text = "" Then
            MsgBox("Niet alle gegevens zijn ingevuld! Probeer het opnieuw.")
        Else
            ' Together these cases let a changed row keep only its original type among the three:
            ' every switch between Betaalrekening, Bankrekening and Spaarrekening is refused. A
            ' refusal reloads the view, which throws away the typed changes.
            Select Case ComboBoxRekSoort.Text
                Case "Betaalrekening"
                    If RekeningSoortSel = "Bankrekening" Then
                        MsgBox("Er bestaat al een betaalrekening! Wijziging kan NIET uitgevoerd worden.")
                        RekeningSoortSel = ""
                        laad_view()
                        Exit Sub
                    End If
                    If RekeningSoortSel = "Spaarrekening" Then
                        MsgBox("Spaarrekening kan NIET gewijzigd worden in betaalrekening!")
                        RekeningSoortSel = ""
                        laad_view()
                        Exit Sub
                    End If
                Case "Bankrekening"
                    If RekeningSoortSel = "Spaarrekening" Then
                        MsgBox("Spaarrekening kan NIET gewijzigd worden in bankrekening!")
                        RekeningSoortSel = ""
                        laad_view()
                        Exit Sub
                    End If
                    If RekeningSoortSel = "Betaalrekening" Then
                        MsgBox("Dit is een betaalrekening! Deze wijziging kan NIET uitgevoerd worden.")
                        RekeningSoortSel = ""
                        laad_view()
                        Exit Sub
                    End If
                Case "Spaarrekening"
                    If Not RekeningSoortSel = "Spaarrekening" Then
                        MsgBox("Bankrekening of betaalrekening kunnen NIET gewijzigd worden in spaarrekening!")
                        RekeningSoortSel = ""
                        laad_view()
                        Exit Sub
                    End If
            End Select

            ' Backups run after validation and before the first write; if either fails, bu_ok ends
            ' the edit with nothing written.
            backup_boekjaar()
            backup_vve()

            If Not bu_ok Then
                MsgBox("Er kan geen backup van de bestanden gemaakt worden! Bewerking wordt afgebroken.")
                bu_ok = True
                laad_view()
                Exit Sub
            End If
            ' The placeholders follow the argument positions of insert_update_vvebankrekeningen,
            ' from Banknaam as @0 through Saldo @5 and ID @6 to gbrB @7, so this update uses @0 to
            ' @4 and @6 and leaves the balance and ledger link unchanged.
            sqlcmdtext = "UPDATE VvEBankrekeningen SET Banknaam = @0, Tnv = @1, Plaats = @2, Rekeningnummer = @3, SoortRekening = @4 WHERE ID = @6"
            Banknaam = TextBoxNaam.Text
            Tnv = TextBoxTNV.Text
            Plaats = TextBoxPlaats.Text
            Rekeningnr = TextBoxBIC.Text & TextBoxRekNummer.Text
            SoortRekening = ComboBoxRekSoort.Text
            ' The row is identified by the hidden ID in cell 6, while gbrB keeps the ledger number
            ' from the click, so an edit never moves an account to another ledger number.
            ID = DataGridViewBank.CurrentRow.Cells(6).Value
            insert_update_vvebankrekeningen(Banknaam, Tnv, Plaats, Rekeningnr, SoortRekening, Saldo, ID, gbrB)

            check_result()
            If Not querie_ok Then
                querie_ok = True
                bu_ok = True
                laad_view()
                Exit Sub
            End If

            ' Renames the ledger account to match the edited data, in the form "number - name type
            ' IBAN"; for example, gbrB 1121, name Noord and type Bankrekening give "1121 - Noord
            ' Bankrekening" followed by the IBAN.
            sqlcmdtext = "UPDATE Grootboekschema SET RekeningNaam = @1 WHERE RekeningNummer = @0"
            RekeningNummer = gbrB
            RekeningNaam = gbrB & " - " & TextBoxNaam.Text & " " & ComboBoxRekSoort.Text & " " & TextBoxRekNummer.Text
            RekeningSoort = "Balans"
            Selectie = "nee"
            insert_update_grootboekschema(RekeningNummer, RekeningNaam, RekeningSoort, Selectie)
            check_result()
            If Not querie_ok Then
                querie_ok = True
                bu_ok = True
                laad_view()
                Exit Sub
            End If

            ' Debet and Credit keep their default of 0, but this UPDATE uses only @0 and @1, so
            ' only the number and the new description reach GBRekeningen.
            Dim RekeningSoortHistorie As String = "Balans"
            Dim Debet As Decimal
            Dim Credit As Decimal
            sqlcmdtext = "UPDATE GBRekeningen SET Omschrijving = @1 WHERE Rekeningnummer = @0"
            insert_update_gbrekeningen(RekeningNummer, RekeningNaam, Credit, Debet, RekeningSoortHistorie, Saldo)
            check_result()
            If Not querie_ok Then
                querie_ok = True
                bu_ok = True
                laad_view()
                Exit Sub
            End If

            If Not querie_ok Then querie_ok = True
            MsgBox("Gegevens zijn gewijzigd.")
            laad_view()
        End If
    End Sub

    Private Sub ButtonOpslaan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOpslaan.Click

        calling_routine = "(FormBankrekeningen - Opslaan)"

        If ComboBoxRekSoort.Text = "" Or TextBoxNaam.Text = "" Or TextBoxPlaats.Text = "" Or TextBoxRekNummer.Text = "" Or TextBoxBIC.Text = "" Or TextBoxTNV.Text = "" Then
            MsgBox("Niet alle gegevens zijn ingevuld! Probeer het opnieuw.")
        Else
            ' Here the backup runs before the count checks below, so a save that those checks
            ' refuse has already made a backup.
            backup_boekjaar()
            backup_vve()

            If Not bu_ok Then
                MsgBox("Er kan geen backup van de bestanden gemaakt worden! Bewerking wordt afgebroken.")
                bu_ok = True
                laad_view()
                Exit Sub
            End If

            Select Case ComboBoxRekSoort.Text
                Case "Betaalrekening"
                    ' Only one payment account may exist. The first one takes the fixed number
                    ' 1120, whose rows are renamed by UPDATE, so the 1120 rows must already be in
                    ' Grootboekschema and GBRekeningen; an UPDATE adds no rows.
                    If nBetaalrekening = 1 Then
                        MsgBox("Er bestaat al een betaalrekening! Opdracht kan NIET uitgevoerd worden.")
                        Exit Sub
                    Else
                        RekeningNummer = "1120"
                        sqlcmdtext = "UPDATE Grootboekschema SET RekeningNaam = @1 WHERE RekeningNummer = @0"
                        RekeningNaam = RekeningNummer & " - " & TextBoxNaam.Text & " " & ComboBoxRekSoort.Text & " " & TextBoxRekNummer.Text
                        RekeningSoort = "Balans"
                        Selectie = "nee"
                        insert_update_grootboekschema(RekeningNummer, RekeningNaam, RekeningSoort, Selectie)
                        check_result()
                        If Not querie_ok Then
                            querie_ok = True
                            bu_ok = True
                            laad_view()
                            Exit Sub
                        End If

                        Dim RekeningSoortHistorie As String = "Balans"
                        Dim Debet As Decimal
                        Dim Credit As Decimal
                        sqlcmdtext = "UPDATE GBRekeningen SET Omschrijving = @1 WHERE Rekeningnummer = @0"
                        insert_update_gbrekeningen(RekeningNummer, RekeningNaam, Credit, Debet, RekeningSoortHistorie, Saldo)
                        check_result()
                        If Not querie_ok Then
                            querie_ok = True
                            bu_ok = True
                            laad_view()
                            Exit Sub
                        End If
                        ' Inserts the account row last, with gbrB set from RekeningNummer, so it
                        ' is linked to 1120.
                        vvebankrekeningen()
                        check_result()
                        If Not querie_ok Then
                            querie_ok = True
                            bu_ok = True
                            laad_view()
                            Exit Sub
                        End If
                    End If
                Case "Bankrekening"
                    ' A bank account can only be added once a payment account exists; the count
                    ' comes from the last reload.
                    If nBetaalrekening = 0 Then
                        MsgBox("Voer eerst een betaalrekening op! Daarna kunnen extra bankrekeningen toegevoegd worden.")
                        Exit Sub
                    Else
                        ' Haal eerste nummer uit Grootboektabel
                        sqlcmdtext = "SELECT * FROM Grootboektabel WHERE Rekeningnummer LIKE '112%' ORDER BY Rekeningnummer ASC"
                        DBtabel = "Grootboektabel"
                        select_vve_record()
                        check_result()
                        If Not querie_ok Then
                            querie_ok = True
                            bu_ok = True
                            laad_view()
                            Exit Sub
                        End If

                        ' An empty result means the 112x pool is used up. The message gives ten as
                        ' the limit, which depends on how many numbers the pool table holds.
                        If dtGrootboektabel.Rows.Count = 0 Then
                            MsgBox("Er zijn geen grootboekrekeningen meer beschikbaar. Het max. aantal van 10 bankrekeningen is bereikt!")
                            Exit Sub
                        End If

                        ' The first row in the ordering is the lowest free number; its type and
                        ' selection flag go into Grootboekschema as stored in the pool. For
                        ' example, with 1123 and 1125 free, 1123 is taken.
                        RekeningNummer = dtGrootboektabel.Rows(0).Item(0)
                        RekeningNaam = dtGrootboektabel.Rows(0).Item(0) & " - " & TextBoxNaam.Text & " " & ComboBoxRekSoort.Text & " " & TextBoxRekNummer.Text
                        RekeningSoort = dtGrootboektabel.Rows(0).Item(2)
                        Selectie = dtGrootboektabel.Rows(0).Item(3)

                        ' Insert first, then delete from the pool: the number moves from the free
                        ' pool Grootboektabel into the active Grootboekschema, so the next new
                        ' account gets the next free number.
                        sqlcmdtext = "INSERT INTO Grootboekschema (RekeningNummer, RekeningNaam, RekeningSoort, Selectie) VALUES (@0, @1, @2, @3)"
                        insert_update_grootboekschema(RekeningNummer, RekeningNaam, RekeningSoort, Selectie)
                        check_result()
                        If Not querie_ok Then
                            querie_ok = True
                            bu_ok = True
                            laad_view()
                            Exit Sub
                        End If

                        sqlcmdtext = "DELETE Grootboektabel WHERE RekeningNummer =" & RekeningNummer
                        DBtabel = "Grootboektabel"
                        delete_vve_record()
                        check_result()

                        If Not querie_ok Then
                            querie_ok = True
                            bu_ok = True
                            laad_view()
                            Exit Sub
                        End If

                        ' Looks in the year file for an existing GBRekeningen row with this
                        ' number; the result decides below whether gbrekeningen must add one.
                        sqlcmdtext = "SELECT * FROM GBRekeningen WHERE Rekeningnummer =" & RekeningNummer
                        DBtabel = "GBRekeningen"
                        select_boekjaar_record()
                        check_result()

                        If Not querie_ok Then
                            querie_ok = True
                            bu_ok = True
                            laad_view()
                            Exit Sub
                        End If

                        ' The GBRekeningen row is only inserted when this number has no
                        ' GBRekeningen row yet; the bank account row is inserted either way.
                        If dtGBRekeningen.Rows.Count = 0 Then
                            gbrekeningen()
                            check_result()

                            If Not querie_ok Then
                                querie_ok = True
                                bu_ok = True
                                laad_view()
                                Exit Sub
                            End If
                        End If

                        vvebankrekeningen()
                        check_result()

                        If Not querie_ok Then
                            querie_ok = True
                            bu_ok = True
                            laad_view()
                            Exit Sub
                        End If
                    End If
                Case "Spaarrekening"
                    ' The first savings account takes the fixed number 1130 and, like 1120, only
                    ' renames existing rows; each further one follows the same pool steps as a
                    ' bank account, using the 113x numbers.
                    If nSpaarrekening < 1 Then
                        RekeningNummer = "1130"
                        sqlcmdtext = "UPDATE Grootboekschema SET RekeningNaam = @1 WHERE RekeningNummer = @0"
                        RekeningNaam = RekeningNummer & " - " & TextBoxNaam.Text & " " & ComboBoxRekSoort.Text & " " & TextBoxRekNummer.Text
                        RekeningSoort = "Balans"
                        Selectie = "nee"
                        insert_update_grootboekschema(RekeningNummer, RekeningNaam, RekeningSoort, Selectie)
                        check_result()
                        If Not querie_ok Then
                            querie_ok = True
                            bu_ok = True
                            laad_view()
                            Exit Sub
                        End If

                        Dim RekeningSoortHistorie As String = "Balans"
                        Dim Debet As Decimal
                        Dim Credit As Decimal
                        sqlcmdtext = "UPDATE GBRekeningen SET Omschrijving = @1 WHERE Rekeningnummer = @0"
                        insert_update_gbrekeningen(RekeningNummer, RekeningNaam, Credit, Debet, RekeningSoortHistorie, Saldo)
                        check_result()
                        If Not querie_ok Then
                            querie_ok = True
                            bu_ok = True
                            laad_view()
                            Exit Sub
                        End If
                        vvebankrekeningen()
                        check_result()
                        If Not querie_ok Then
                            querie_ok = True
                            bu_ok = True
                            laad_view()
                            Exit Sub
                        End If
                    Else
                        ' Haal eerste nummer uit Grootboektabel
                        sqlcmdtext = "SELECT * FROM Grootboektabel WHERE Rekeningnummer LIKE '113%' ORDER BY Rekeningnummer ASC"
                        DBtabel = "Grootboektabel"
                        select_vve_record()
                        check_result()
                        If Not querie_ok Then
                            querie_ok = True
                            bu_ok = True
                            laad_view()
                            Exit Sub
                        End If

                        ' No free 113x number is left, so nothing has been written for this
                        ' savings account.
                        If dtGrootboektabel.Rows.Count = 0 Then
                            MsgBox("Er zijn geen grootboekrekeningen meer beschikbaar. Het max. aantal van 10 spaarrekeningen is bereikt!")
                            Exit Sub
                        End If

                        RekeningNummer = dtGrootboektabel.Rows(0).Item(0)
                        RekeningNaam = dtGrootboektabel.Rows(0).Item(0) & " - " & TextBoxNaam.Text & " " & ComboBoxRekSoort.Text & " " & TextBoxRekNummer.Text
                        RekeningSoort = dtGrootboektabel.Rows(0).Item(2)
                        Selectie = dtGrootboektabel.Rows(0).Item(3)

                        sqlcmdtext = "INSERT INTO Grootboekschema (RekeningNummer, RekeningNaam, RekeningSoort, Selectie) VALUES (@0, @1, @2, @3)"
                        insert_update_grootboekschema(RekeningNummer, RekeningNaam, RekeningSoort, Selectie)
                        check_result()
                        If Not querie_ok Then
                            querie_ok = True
                            bu_ok = True
                            laad_view()
                            Exit Sub
                        End If

                        sqlcmdtext = "DELETE Grootboektabel WHERE RekeningNummer =" & RekeningNummer
                        DBtabel = "Grootboektabel"
                        delete_vve_record()
                        check_result()
                        If Not querie_ok Then
                            querie_ok = True
                            bu_ok = True
                            laad_view()
                            Exit Sub
                        End If

                        sqlcmdtext = "SELECT * FROM GBRekeningen WHERE Rekeningnummer =" & RekeningNummer
                        DBtabel = "GBRekeningen"
                        select_boekjaar_record()
                        check_result()
                        If Not querie_ok Then
                            querie_ok = True
                            bu_ok = True
                            laad_view()
                            Exit Sub
                        End If

                        If dtGBRekeningen.Rows.Count = 0 Then
                            gbrekeningen()
                            check_result()
                            If Not querie_ok Then
                                querie_ok = True
                                bu_ok = True
                                laad_view()
                                Exit Sub
                            End If
                        End If

                        vvebankrekeningen()
                        check_result()
                        If Not querie_ok Then
                            querie_ok = True
                            bu_ok = True
                            laad_view()
                            Exit Sub
                        End If
                    End If
            End Select

            ' laad_view sets querie_ok back to True on failure itself, so the check below never finds
            ' it False.
            MsgBox("Nieuwe " & ComboBoxRekSoort.Text & " gegevens zijn opgeslagen en verwerkt.")
            laad_view()

            If Not querie_ok Then
                MsgBox("Bankrekening gegevens zijn niet beschikbaar.")
                querie_ok = True
            End If

        End If
    End Sub

    Private Sub vvebankrekeningen()
        calling_routine = "(FormBankrekeningen - OpslaanVvEBankrekeningen)"
        sqlcmdtext = "INSERT INTO VvEBankrekeningen (Banknaam, Tnv, Plaats, Rekeningnummer, SoortRekening, gbrB) VALUES (@0, @1, @2, @3, @4, @7)"
        Banknaam = TextBoxNaam.Text
        Tnv = TextBoxTNV.Text
        Plaats = TextBoxPlaats.Text
        ' BIC and IBAN are stored joined, with the BIC first. The row click handler splits them
        ' again after the 8 or 11 characters of the BIC.
        Rekeningnr = TextBoxBIC.Text & TextBoxRekNummer.Text
        SoortRekening = ComboBoxRekSoort.Text
        gbrB = RekeningNummer
        insert_update_vvebankrekeningen(Banknaam, Tnv, Plaats, Rekeningnr, SoortRekening, Saldo, ID, gbrB)
    End Sub

    ''' <summary>
    ''' Adds a year-file ledger row for RekeningNummer with RekeningNaam as description, the type
    ''' Balans and zero totals and balance; the caller sets both fields first.
    ''' </summary>
    Private Sub gbrekeningen()
        calling_routine = "(FormBankrekeningen - OpslaanGBRekeningen)"
        Dim Bruto As Decimal
        Dim Debet As Decimal
        Dim Credit As Decimal
        Credit = 0.0
        Debet = 0.0
        Bruto = 0.0
        Dim RekeningSoortHistorie As String = "Balans"
        sqlcmdtext = "INSERT INTO GBRekeningen (Rekeningnummer, Omschrijving, TotaalDebet, TotaalCredit, SoortRekening, Saldo) VALUES (@0, @1, @2, @3, @4, @5)"
        insert_update_gbrekeningen(RekeningNummer, RekeningNaam, Credit, Debet, RekeningSoortHistorie, Bruto)
    End Sub

    Private Sub ButtonVerwijderen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonVerwijderen.Click

        calling_routine = "(FormBankrekeningen - Verwijderen)"

        ' Relies on RekeningSoortSel and gbrB from the last row click. A payment account is never
        ' deleted, and a savings account is refused only when it holds the fixed number 1130; bank
        ' accounts and further savings accounts go on.
        If RekeningSoortSel = "Betaalrekening" Then
            MsgBox("Een betaalrekening mag niet verwijderd worden!")
            Exit Sub
        End If

        If RekeningSoortSel = "Spaarrekening" And gbrB = "1130" Then
            MsgBox("Deze spaarrekening is gekoppeld aan een verplichte grootboekrekening en kan niet verwijderd worden!")
            Exit Sub
        End If

        ' Backups are made before the confirmation, so answering No still leaves a fresh backup.
        backup_boekjaar()
        backup_vve()

        If Not bu_ok Then
            MsgBox("Er kan geen backup van de bestanden gemaakt worden! Bewerking wordt afgebroken.")
            bu_ok = True
            Exit Sub
        End If

        ' Stopping here does not reload, so the selected row stays in the fields.
        If MessageBox.Show("U staat op het punt deze " & ComboBoxRekSoort.Text & " te verwijderen. Doorgaan?", "Verwijderen", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.No Then
            MsgBox("Verwijderen gestopt.")
            Exit Sub
        End If

        ' Loads the ledger rows for gbrB from both the year file and Grootboekschema; the branches
        ' below decide on them.
        sqlcmdtext = "SELECT * FROM GBRekeningen WHERE Rekeningnummer =" & gbrB
        DBtabel = "GBRekeningen"
        select_boekjaar_record()
        check_result()

        If Not querie_ok Then
            querie_ok = True
            bu_ok = True
            laad_view()
            Exit Sub
        End If

        sqlcmdtext = "SELECT * FROM Grootboekschema WHERE RekeningNummer =" & gbrB
        DBtabel = "Grootboekschema"
        select_vve_record()
        check_result()

        If Not querie_ok Then
            querie_ok = True
            bu_ok = True
            laad_view()
            Exit Sub
        End If

        ' If the number is not in Grootboekschema, only the account row is deleted and no ledger
        ' table is touched.
        If dtGrootboekschema.Rows.Count = 0 Then
            sqlcmdtext = "DELETE VvEBankrekeningen WHERE gbrB =" & gbrB
            DBtabel = "VvEBankrekeningen"
            delete_vve_record()
            check_result()
            If Not querie_ok Then
                querie_ok = True
                bu_ok = True
                laad_view()
                Exit Sub
            End If
            MsgBox("De " & ComboBoxRekSoort.Text & " is verwijderd uit het bestand.")
        Else
            ' The row can only be removed when columns 2 and 3 of its GBRekeningen row are both 0;
            ' any other value counts as entries booked on the account, and nothing is deleted.
            If dtGBRekeningen.Rows(0).Item(2) = 0 And dtGBRekeningen.Rows(0).Item(3) = 0 Then
                sqlcmdtext = "DELETE VvEBankrekeningen WHERE gbrB =" & gbrB
                DBtabel = "VvEBankrekeningen"
                delete_vve_record()
                check_result()
                If Not querie_ok Then
                    querie_ok = True
                    bu_ok = True
                    laad_view()
                    Exit Sub
                End If

                ' After the account row, the year-file ledger row goes too, so a later reuse of
                ' the number starts with no GBRekeningen row and gets a new one from gbrekeningen.
                sqlcmdtext = "DELETE GBRekeningen WHERE Rekeningnummer =" & gbrB
                DBtabel = "GBRekeningen"
                delete_boekjaar_record()
                check_result()
                If Not querie_ok Then
                    querie_ok = True
                    bu_ok = True
                    laad_view()
                    Exit Sub
                End If

                ' Returns the number to the pool with a generic name. For example, deleting a bank
                ' account with gbrB 1123 stores "1123 - Bankrekening", and the next new bank
                ' account takes 1123 again if it is the lowest free number.
                sqlcmdtext = "INSERT INTO Grootboektabel (RekeningNummer, RekeningNaam, RekeningSoort, Selectie) VALUES (@0, @1, @2, @3)"
                RekeningNaam = gbrB & " - " & ComboBoxRekSoort.Text
                RekeningNummer = gbrB
                RekeningSoort = "Balans"
                Selectie = "nee"
                insert_update_grootboektabel(RekeningNummer, RekeningNaam, RekeningSoort, Selectie)
                check_result()
                If Not querie_ok Then
                    querie_ok = True
                    bu_ok = True
                    laad_view()
                    Exit Sub
                End If

                ' Removing the number from Grootboekschema last completes its move back from the
                ' active schema to the free pool.
                sqlcmdtext = "DELETE Grootboekschema WHERE RekeningNummer =" & gbrB
                DBtabel = "Grootboekschema"
                delete_vve_record()
                check_result()
                If Not querie_ok Then
                    querie_ok = True
                    bu_ok = True
                    laad_view()
                    Exit Sub
                End If
                MsgBox("De " & ComboBoxRekSoort.Text & " is verwijderd uit het bestand.")
            Else
                MsgBox("Verwijderen is niet mogelijk omdat er boekingen verricht zijn op de grootboekrekening van deze " & ComboBoxRekSoort.Text & "!")
                Exit Sub
            End If
        End If

        ' Only a completed delete or a confirmed deletion without a ledger link reaches this
        ' reload; a refusal exits above and keeps the fields filled.
        laad_view()
    End Sub

    Private Sub ButtonSluiten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSluiten.Click
        Me.Close()
    End Sub

End Class
