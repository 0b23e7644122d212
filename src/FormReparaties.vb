' Shows the Reparaties table in a grid, loads a clicked row into the edit fields, and inserts a
' new record or updates the loaded one before reloading the grid and clearing the fields.
' init_controls puts the form in insert mode (Opslaan on, Nieuw and Wijzigen off), and a row click
' switches it to edit mode. Failures are reported through the shared flags querie_ok and bu_ok
' rather than exceptions, and each is set back to True once handled. calling_routine is set at the
' start of a routine so error messages can name it. Print writes every loaded row to a temporary
' text file and opens it in WordPad.
Imports System.Text
Imports System.IO

Public Class FormReparaties
    Private Sub FormReparaties_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' get_reparaties signals failure only by setting querie_ok to False. The flag is reset
        ' here so later checks start from True.
        get_reparaties()
        If querie_ok = False Then
            MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
            querie_ok = True
            Exit Sub
        End If
        ' Column indexes follow the column order returned by SELECT *. Column 4 is hidden; it is
        ' the one the row click loads into the description box. Columns without a header set here
        ' keep their database names.
        With DataGridViewReparaties
            ' Without the blank new row, every grid row is a stored record.
            .AllowUserToAddRows = False
            .Columns(0).HeaderText = "Nr."
            .Columns(1).HeaderText = "Gemeld"
            .Columns(2).HeaderText = "Soort"
            .Columns(4).Visible = False
            .Columns(9).HeaderText = "In Behandeling"
            .Columns(10).HeaderText = "Afspraak"
            .Columns(11).HeaderText = "Afgehandeld"
            ' Full-row single selection makes the clicked row the CurrentRow that the click
            ' handler reads.
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = False
        End With
        init_controls()
    End Sub

    ''' <summary>
    ''' Clears every edit field and returns the form to insert mode. It runs on load, after each
    ''' insert or update, and from Nieuw.
    ''' </summary>
    Private Sub init_controls()
        MaskedTextBoxAfgehandeld.Clear()
        MaskedTextboxAfspraak.Clear()
        TextBoxContactLeverancier.Clear()
        TextBoxContactVvE.Clear()
        TextBoxReparatieNummer.Clear()
        TextBoxGemeldDoor.Clear()
        MaskedTextBoxInBehandeling.Clear()
        TextBoxKorteOmschrijving.Clear()
        TextBoxLocatie.Clear()
        MaskedTextBoxDatumMelding.Clear()
        TextBoxUitvoeringDoor.Clear()
        ComboBoxSoortReparatie.SelectedIndex = -1
        ComboBoxStatus.SelectedIndex = -1
        ButtonOpslaan.Enabled = True
        ButtonNieuw.Enabled = False
        ButtonWijzigen.Enabled = False
    End Sub

    ''' <summary>
    ''' Reloads the whole table into dtReparaties and rebinds the grid. On error it shows the
    ''' message and sets querie_ok to False instead of throwing, so callers must check the flag.
    ''' Finally closes connVVE whether the query worked or not.
    ''' </summary>
    Private Sub get_reparaties()
        calling_routine = "FormReparaties-get_reparaties"
        Try
            ' ORDER BY ID fixes the row order for both the grid and the printout.
            sqlcmdtext = "SELECT * FROM Reparaties ORDER BY ID"
            GetConnectionVVE()

            dtReparaties = data.GetTableVVE(sqlcmdtext, Nothing)
            DataGridViewReparaties.DataSource = dtReparaties
            DataGridViewReparaties.AutoResizeColumns()
        Catch ex As Exception
            MsgBox("Fout: - " & Err.Number)
            MsgBox(ex.Message)
            querie_ok = False
        Finally
            connVVE.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Reads dtReparaties.Rows, not the grid, so the report keeps the table's loaded order even if
    ''' the grid has been sorted by a column header.
    ''' </summary>
    Private Sub ButtonPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonPrint.Click
        calling_routine = "FormReparaties-ButtonPrint"
        Dim sb As New StringBuilder
        Dim bestand As String
        Dim row As DataRow

        Try
            sb.Append("========== Reparatie activiteiten. ==========")
            sb.Append(Environment.NewLine)
            sb.Append("=============================================")
            sb.Append(Environment.NewLine)

            ' Each record becomes one block of label lines. The labels are padded so their colons
            ' line up, and each block ends with a separator line.
            For Each row In dtReparaties.Rows


                sb.Append("    Reparatienummer: " & row.Item(0).ToString)
                sb.Append(Environment.NewLine)
                sb.Append("      Datum melding: " & row.Item(1).ToString)
                sb.Append(Environment.NewLine)
                sb.Append("    Soort reparatie: " & row.Item(2).ToString)
                sb.Append(Environment.NewLine)
                sb.Append("             Status: " & row.Item(3).ToString)
                sb.Append(Environment.NewLine)
                sb.Append("       Omschrijving: " & row.Item(4).ToString)
                sb.Append(Environment.NewLine)
                sb.Append("        Gemeld door: " & row.Item(5).ToString)
                sb.Append(Environment.NewLine)
                sb.Append("    Uitvoering door: " & row.Item(6).ToString)
                sb.Append(Environment.NewLine)
                sb.Append("   Locatie/bouwdeel: " & row.Item(7).ToString)
                sb.Append(Environment.NewLine)
                sb.Append("Contact Leverancier: " & row.Item(8).ToString)
                sb.Append(Environment.NewLine)
                ' Column 12 is printed here, ahead of columns 9 to 11, so the two contact fields
                ' sit together before the three dates.
                sb.Append("        Contact VvE: " & row.Item(12).ToString)
                sb.Append(Environment.NewLine)
                sb.Append("     In behandeling: " & row.Item(9).ToString)
                sb.Append(Environment.NewLine)
                sb.Append("           Afspraak: " & row.Item(10).ToString)
                sb.Append(Environment.NewLine)
                sb.Append("        Afgehandeld: " & row.Item(11).ToString)
                sb.Append(Environment.NewLine)
                sb.Append("=============================================")
                sb.Append(Environment.NewLine)
            Next

            ' The file name is fixed, and WriteAllText replaces any earlier content, so each print
            ' overwrites the last report.
            bestand = Path.Combine(Path.GetTempPath(), "reparaties.txt")
            File.WriteAllText(bestand, sb.ToString)
            ' If WordPad cannot be started, the exception lands in the Catch below and is reported
            ' with calling_routine.
            System.Diagnostics.Process.Start("wordpad.exe", bestand)

        Catch ex As Exception
            MsgBox("Fout: - " & Err.Number & " - " & calling_routine)
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Nieuw is enabled only after a row click. Clearing the fields turns Opslaan back on for
    ''' entering a new record.
    ''' </summary>
    Private Sub ButtonNieuw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonNieuw.Click
        init_controls()
    End Sub

    Private Sub ButtonWijzigen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonWijzigen.Click

        calling_routine = "FormReparaties-ButtonWijzigen"

        ' Both backups run before anything is written. If bu_ok is False, the routine stops before
        ' the database is touched, and the flag is reset so the next attempt checks again.
        backup_boekjaar()
        backup_vve()
        If bu_ok = False Then
            MsgBox("Er kan geen backup van de bestanden gemaakt worden! Bewerking wordt afgebroken.")
            bu_ok = True
            Exit Sub
        End If

        Try
            Dim result As Integer
            sqlcmdtext = "UPDATE Reparaties SET DatumMelding = @0, SoortReparatie = @1, Status = @2, Omschrijving = @3, Melder = @4, Uitvoerende = @5, Locatie = @6, Leverancier = @7, DatumInBehandeling = @8, DatumAfspraak = @9, DatumAfgehandeld = @10, VVEcontact = @11 WHERE ID = @12"
            ' Thirteen elements (indexes 0 to 12), one per placeholder @0 to @12. Each index must
            ' stay in step with the SET list order.
            Dim parameters(12) As Object
            'Parameters voor update
            parameters(0) = MaskedTextBoxDatumMelding.Text
            parameters(1) = ComboBoxSoortReparatie.Text
            parameters(2) = ComboBoxStatus.Text
            parameters(3) = TextBoxKorteOmschrijving.Text
            parameters(4) = TextBoxGemeldDoor.Text
            parameters(5) = TextBoxUitvoeringDoor.Text
            parameters(6) = TextBoxLocatie.Text
            parameters(7) = TextBoxContactLeverancier.Text
            parameters(8) = MaskedTextBoxInBehandeling.Text
            parameters(9) = MaskedTextboxAfspraak.Text
            parameters(10) = MaskedTextBoxAfgehandeld.Text
            parameters(11) = TextBoxContactVvE.Text
            ' The key is the loaded record's number in TextBoxReparatieNummer, not the grid's
            ' current row, which the arrow keys move without loading that row.
            parameters(12) = TextBoxReparatieNummer.Text
            GetConnectionVVE()
            ' The same UpdateTableVVE call serves both this UPDATE and the INSERT in Opslaan.
            result = data.UpdateTableVVE(sqlcmdtext, parameters)
            MsgBox("De wijziging is opgeslagen.")
        Catch ex As Exception
            MsgBox("Fout: F27S6 - " & Err.Number)
            MsgBox(ex.Message)
            querie_ok = False
        Finally
            ' Runs after success or failure alike. It closes the connection, calls check_result,
            ' reloads the grid and clears the fields, so the form always returns to insert mode.
            connVVE.Close()
            check_result()
            ' A failure from the Catch has already been shown, so both flags are reset here.
            If querie_ok = False Then
                querie_ok = True
                bu_ok = True
            End If
            get_reparaties()
            init_controls()
            ' Because querie_ok was reset above, a False value here can only come from the reload
            ' in get_reparaties.
            If querie_ok = False Then
                MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
                querie_ok = True
            End If
        End Try

    End Sub

    Private Sub ButtonOpslaan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOpslaan.Click

        calling_routine = "FormReparaties-ButtonOpslaan"
        ' Type, status and description are required; every other field may be empty. For example,
        ' with the description empty the message appears and no backup or insert happens.
        If (((ComboBoxSoortReparatie.Text = "") Or (ComboBoxStatus.Text = "") Or (TextBoxKorteOmschrijving.Text = ""))) Then
            MsgBox("Er zijn onvoldoende gegevens ingevord.")
            Exit Sub
        End If

        backup_boekjaar()
        backup_vve()
        If bu_ok = False Then
            MsgBox("Er kan geen backup van de bestanden gemaakt worden! Bewerking wordt afgebroken.")
            bu_ok = True
            Exit Sub
        End If

        Try
            Dim records_nw As Integer
            ' ID is left out of the column list, so the database assigns it; the reload below then
            ' shows the new number in the grid.
            sqlcmdtext = "INSERT INTO Reparaties (DatumMelding, SoortReparatie, Status, Omschrijving, Melder, Uitvoerende, Locatie, Leverancier, DatumInBehandeling, DatumAfspraak, DatumAfgehandeld, VVEcontact)VALUES (@0, @1, @2, @3, @4, @5, @6, @7, @8, @9, @10, @11)"
            ' Twelve elements for @0 to @11, in the same order as the column list.
            Dim parameters(11) As Object
            'Parameters voor insert
            parameters(0) = MaskedTextBoxDatumMelding.Text
            parameters(1) = ComboBoxSoortReparatie.Text
            parameters(2) = ComboBoxStatus.Text
            parameters(3) = TextBoxKorteOmschrijving.Text
            parameters(4) = TextBoxGemeldDoor.Text
            parameters(5) = TextBoxUitvoeringDoor.Text
            parameters(6) = TextBoxLocatie.Text
            parameters(7) = TextBoxContactLeverancier.Text
            parameters(8) = MaskedTextBoxInBehandeling.Text
            parameters(9) = MaskedTextboxAfspraak.Text
            parameters(10) = MaskedTextBoxAfgehandeld.Text
            parameters(11) = TextBoxContactVvE.Text

            GetConnectionVVE()

            records_nw = data.UpdateTableVVE(sqlcmdtext, parameters)

            MsgBox("Nieuwe reparatie is toegevoegd aan het bestand")

        Catch ex As Exception
            MsgBox("Fout: F27S7 - " & Err.Number)
            MsgBox(ex.Message)
            querie_ok = False
        Finally
            connVVE.Close()
            ' Same cleanup as in Wijzigen: the flags are reset after a failure, and a later False
            ' value reports only a reload failure.
            check_result()
            If querie_ok = False Then
                querie_ok = True
                bu_ok = True
            End If
            get_reparaties()
            init_controls()
            If querie_ok = False Then
                MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
                querie_ok = True
            End If
        End Try
    End Sub

    ''' <summary>
    ''' A click on a row loads its record. Opslaan is disabled so the loaded record cannot be
    ''' inserted again as a new row. Nieuw returns the form to insert mode.
    ''' </summary>
    Private Sub DataGridViewReparaties_RowHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridViewReparaties.RowHeaderMouseClick, DataGridViewReparaties.CellMouseClick
        ' A click on a column header (RowIndex -1) chooses no row.
        If e.RowIndex < 0 Then Exit Sub
        ' One handler serves both row-header and cell clicks. Disabling Opslaan keeps the loaded
        ' record from being inserted a second time.
        ButtonWijzigen.Enabled = True
        ButtonNieuw.Enabled = True
        ButtonOpslaan.Enabled = False

        ' A NULL column gives DBNull.Value, whose ToString is an empty string, so a NULL loads as
        ' an empty box instead of raising an error.
        MaskedTextBoxDatumMelding.Text = DataGridViewReparaties.CurrentRow.Cells(1).Value.ToString
        ' Column 0 holds the record number. Wijzigen uses this text box as the WHERE key.
        TextBoxReparatieNummer.Text = DataGridViewReparaties.CurrentRow.Cells(0).Value.ToString
        ComboBoxSoortReparatie.Text = DataGridViewReparaties.CurrentRow.Cells(2).Value.ToString
        ComboBoxStatus.Text = DataGridViewReparaties.CurrentRow.Cells(3).Value.ToString
        TextBoxKorteOmschrijving.Text = DataGridViewReparaties.CurrentRow.Cells(4).Value.ToString
        TextBoxGemeldDoor.Text = DataGridViewReparaties.CurrentRow.Cells(5).Value.ToString
        TextBoxUitvoeringDoor.Text = DataGridViewReparaties.CurrentRow.Cells(6).Value.ToString
        TextBoxLocatie.Text = DataGridViewReparaties.CurrentRow.Cells(7).Value.ToString
        TextBoxContactLeverancier.Text = DataGridViewReparaties.CurrentRow.Cells(8).Value.ToString

        ' Columns 9 to 11 are the three dates. They are loaded into masked boxes, so text that
        ' does not fit the mask may be shown only in part.
        MaskedTextBoxInBehandeling.Text = DataGridViewReparaties.CurrentRow.Cells(9).Value.ToString
        MaskedTextboxAfspraak.Text = DataGridViewReparaties.CurrentRow.Cells(10).Value.ToString
        MaskedTextBoxAfgehandeld.Text = DataGridViewReparaties.CurrentRow.Cells(11).Value.ToString
        ' Column 12 goes into the VvE contact box, which the update writes back as VVEcontact via
        ' @11.
        TextBoxContactVvE.Text = DataGridViewReparaties.CurrentRow.Cells(12).Value.ToString
    End Sub

    Private Sub ButtonSluiten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSluiten.Click
        Close()
    End Sub

End Class
