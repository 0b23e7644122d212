''' <summary>
''' Maintains the Contracten table through a grid plus an edit panel, with suppliers taken from
''' relations marked as creditor. Load fills the grid and the supplier list, then clears the panel
''' into new-entry mode; clicking a row copies its eight cells into the panel and switches to edit
''' mode. Insert, update and delete each back up first, run a parameterised statement through
''' data.UpdateTableVVE, then reload the grid and clear the panel in a Finally block. Errors travel
''' through the shared flags querie_ok and bu_ok, which each handler checks and sets back to True
''' itself.
''' </summary>
Public Class FormContracten

    ''' <summary>
    ''' Holds the value returned by data.UpdateTableVVE for the most recent insert, update or
    ''' delete, kept as a field rather than a local.
    ''' </summary>
    Dim recordcount As Integer

    Private Sub FormContracten_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With DataGridViewContracten
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = False
        End With

        'Toon de gegevens op het formulier
        Call get_contracten()
        ' The contracts are loaded before the suppliers; if either load fails, init_controls is
        ' skipped. The flag is set back to True so the next action does not see an old failure.
        If querie_ok = False Then
            MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
            querie_ok = True
            Exit Sub
        End If

        'Toon de gegevens op het formulier
        Call get_leverancier()
        If querie_ok = False Then
            MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
            querie_ok = True
            Exit Sub
        End If
        'Schermelementen initialiseren
        Call init_controls()
    End Sub

    Private Sub get_leverancier()
        calling_routine = "FormContracten-get_leverancier"
        Try
            ' Clearing first keeps a repeated call from adding every supplier twice.
            ComboBoxLeverancier.Items.Clear()
            Dim dv As New DataTable
            ' Only relations whose Crediteur column holds exactly 'ja' become choices, so other
            ' spellings are left out.
            sqlcmdtext = "SELECT CompositNaam FROM Relaties WHERE Crediteur = 'ja'"
            GetConnectionVVE()
            dv = data.GetTableVVE(sqlcmdtext)
            For i As Integer = 0 To dv.Rows.Count - 1
                ' Column 0 is the only column selected, so each item is a CompositNaam value.
                ComboBoxLeverancier.Items.Add(dv.Rows(i)(0))
            Next
            ' Setting Sorted after the loop still sorts the items that are already in the list.
            ComboBoxLeverancier.Sorted = True
        Catch ex As Exception
            MsgBox("Fout: - " & Err.Number)
            MsgBox(ex.Message)
            querie_ok = False
            Exit Sub
        Finally
            ' Runs on success and on failure, because Exit Sub in the Catch still passes through
            ' Finally.
            connVVE.Close()
        End Try
    End Sub


    ''' <summary>
    ''' Puts the form in new-entry mode: only Opslaan and Inzien are usable until a grid row is
    ''' clicked.
    ''' </summary>
    Private Sub init_controls()
        'Schermelementen initialiseren
        ButtonNieuw.Enabled = False
        ButtonWijzigen.Enabled = False
        ButtonOpslaan.Enabled = True
        ButtonVerwijder.Enabled = False
        ButtonInzien.Enabled = True

        'Invoervelden leegmaken
        TextBoxVolgnummer.Clear()
        TextBoxMap.Clear()
        TextBoxBijzonderheden.Clear()
        TextBoxContractnummer.Clear()
        MaskedTextBoxEind.Clear()
        MaskedTextBoxStart.Clear()
        MaskedTextBoxVerlenging.Clear()
        ' An index of -1 leaves the supplier box with no selection.
        ComboBoxLeverancier.SelectedIndex = -1
    End Sub
   
    Private Sub get_contracten()
        calling_routine = "FormContracten-get_contracten"
        Try
            Dim sqlquery As String = "SELECT * FROM Contracten"
            GetConnectionVVE()
            ' The table is kept in dtContracten so the delete handler can remove a row from it.
            dtContracten = data.GetTableVVE(sqlquery)
            DataGridViewContracten.DataSource = dtContracten
            ' Column widths are refitted on each reload to match the new contents.
            DataGridViewContracten.AutoResizeColumns()
        Catch ex As Exception
            MsgBox("Fout: - " & Err.Number)
            MsgBox(ex.Message)
            querie_ok = False
            Exit Sub
        Finally
            connVVE.Close()
        End Try
    End Sub

    Private Sub ButtonInzien_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonInzien.Click
        calling_routine = "FormContracten-ButtonInzien"
        Try
            ' Builds the path as folder, backslash, contract number and .pdf; with Map
            ' "C:\Contracten" and number "123" it opens "C:\Contracten\123.pdf" in the program
            ' associated with PDF files.
            Process.Start(TextBoxMap.Text & "\" & TextBoxContractnummer.Text & ".pdf")
        Catch
            ' Error number 5 gets its own message about the folder; any other error shows its
            ' number, the routine name and the description.
            If Err.Number = 5 Then
                MsgBox("Kan de map met de contracten niet vinden!")
            Else
                MsgBox("Fout: - " & Err.Number & " - " & calling_routine)
                MsgBox(Err.Description)
                querie_ok = False
                Exit Sub
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Clears the panel and returns to new-entry mode, so the next save inserts instead of
    ''' updating.
    ''' </summary>
    Private Sub ButtonNieuw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonNieuw.Click
        'Schermelementen initialiseren
        Call init_controls()
    End Sub

    Private Sub ButtonWijzigen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonWijzigen.Click
        calling_routine = "FormContracten-ButtonWijzigen"
        ' Both backups run before anything is written; if bu_ok comes back False the update is not
        ' attempted.
        Call backup_boekjaar()
        Call backup_vve()
        If bu_ok = False Then
            MsgBox("Er kan geen backup van de bestanden gemaakt worden! Bewerking wordt afgebroken.")
            bu_ok = True
            Exit Sub
        End If
        Try

            sqlcmdtext = "UPDATE Contracten SET Leverancier = @0, Bijzonderheden = @1, Contractnummer = @2, Start = @3, Eind = @4, Verlenging = @5, Map = @6" & _
                         " WHERE ID = @7"
            ' Dim params(7) gives indexes 0 to 7, eight values matching @0 to @7 in the statement.
            Dim params(7) As Object
            params(0) = ComboBoxLeverancier.Text
            params(1) = TextBoxBijzonderheden.Text
            params(2) = TextBoxContractnummer.Text
            ' The date fields are passed as the masked box text, not as converted dates.
            params(3) = MaskedTextBoxStart.Text
            params(4) = MaskedTextBoxEind.Text
            params(5) = MaskedTextBoxVerlenging.Text
            params(6) = TextBoxMap.Text
            ' The loaded contract's number in TextBoxVolgnummer, not the grid's current row, which
            ' the arrow keys move without loading that row.
            params(7) = TextBoxVolgnummer.Text

            GetConnectionVVE()
            recordcount = data.UpdateTableVVE(sqlcmdtext, params)
            MsgBox("De wijzigingen zijn opgeslagen")
        Catch ex As Exception
            MsgBox("Fout: - " & Err.Number)
            MsgBox(ex.Message)
            querie_ok = False
            Exit Sub
        Finally
            connVVE.Close()
            ' Finally runs even after the Catch's Exit Sub, so the result check, the flag reset,
            ' the grid reload and the panel reset happen whether or not the update succeeded.
            check_result()
            If querie_ok = False Then 'Fout met SQL voorkomen
                querie_ok = True    'SQL foutstatus weer terugzetten
                bu_ok = True        'Backup status weer terugzetten
            End If

            'Toon de gegevens op het formulier
            Call get_contracten()
            'Schermelementen initialiseren
            Call init_controls()
            If querie_ok = False Then
                MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
                querie_ok = True
            End If
        End Try
    End Sub

    Private Sub ButtonOpslaan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOpslaan.Click
        calling_routine = "FormContracten-ButtonOpslaan"
        Call backup_boekjaar()
        Call backup_vve()
        If bu_ok = False Then
            MsgBox("Er kan geen backup van de bestanden gemaakt worden! Bewerking wordt afgebroken.")
            bu_ok = True
            Exit Sub
        End If
        ' Checked after the backups, so a rejected entry has still triggered both backups.
        ' Supplier and contract number are the only required fields.
        If ComboBoxLeverancier.Text = "" Or TextBoxContractnummer.Text = "" Then
            MsgBox("Er zijn onvoldoede gegevens ingevuld.")
            Exit Sub
        End If

        Try
            ' No ID is given; the statement lists seven columns and leaves ID out.
            sqlcmdtext = "INSERT INTO Contracten (Leverancier, Bijzonderheden, Contractnummer, Start, Eind, Verlenging, Map) " & _
                         "VALUES (@0, @1, @2, @3, @4, @5, @6)"
            ' Seven elements, indexes 0 to 6, for @0 to @6.
            Dim params(6) As Object
            params(0) = ComboBoxLeverancier.Text
            params(1) = TextBoxBijzonderheden.Text
            params(2) = TextBoxContractnummer.Text
            params(3) = MaskedTextBoxStart.Text
            params(4) = MaskedTextBoxEind.Text
            params(5) = MaskedTextBoxVerlenging.Text
            params(6) = TextBoxMap.Text


            GetConnectionVVE()
            recordcount = data.UpdateTableVVE(sqlcmdtext, params)
            MsgBox("De nieuwe gegevens zijn opgeslagen")
        Catch ex As Exception
            MsgBox("Fout: - " & Err.Number)
            MsgBox(ex.Message)
            querie_ok = False
            Exit Sub
        Finally
            connVVE.Close()
            check_result()
            If querie_ok = False Then 'Fout met SQL voorkomen
                querie_ok = True    'SQL foutstatus weer terugzetten
                bu_ok = True        'Backup status weer terugzetten
            End If

            'Toon de gegevens op het formulier
            Call get_contracten()
            'Schermelementen initialiseren
            Call init_controls()
            If querie_ok = False Then
                MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
                querie_ok = True
            End If
        End Try
    End Sub

    Private Sub ButtonVerwijder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonVerwijder.Click
        calling_routine = "FormContracten-ButtonVerwijder"
        'Waarschuwing voor verwijderen gegevens
        If MessageBox.Show("U staat op het punt om dit contract uit het bestand te verwijderen. Doorgaan?", _
            "Verwijderen", _
            MessageBoxButtons.YesNo, _
            MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.No Then

            MsgBox("Verwijderen gestopt.")
            Exit Sub
        End If
        Call backup_boekjaar()
        Call backup_vve()
        If bu_ok = False Then
            MsgBox("Er kan geen backup van de bestanden gemaakt worden! Bewerking wordt afgebroken.")
            bu_ok = True
            Exit Sub
        End If

        Try
            sqlcmdtext = "DELETE Contracten WHERE ID = @0"
            Dim params(0) As Object
            ' The ID comes from cell 0 of the grid's current row, which the row click also copies
            ' into TextBoxVolgnummer.
            params(0) = DataGridViewContracten.CurrentRow.Cells(0).Value
            GetConnectionVVE()
            recordcount = data.UpdateTableVVE(sqlcmdtext, params)
            ' Removes the row at the grid's current index from the local table as well.
            ' AcceptChanges then drops it outright instead of leaving it marked Deleted, before
            ' the Finally block reloads the whole table anyway.
            dtContracten.Rows(DataGridViewContracten.CurrentRow.Index).Delete()
            dtContracten.AcceptChanges()
            MsgBox("Contract is verwijderd uit het bestand.")
        Catch ex As Exception
            MsgBox("Fout: - " & Err.Number)
            MsgBox(ex.Message)
            querie_ok = False
            Exit Sub
        Finally
            connVVE.Close()
            check_result()
            If querie_ok = False Then 'Fout met SQL voorkomen
                querie_ok = True    'SQL foutstatus weer terugzetten
                bu_ok = True        'Backup status weer terugzetten
            End If

            'Toon de gegevens op het formulier
            Call get_contracten()
            'Schermelementen initialiseren
            Call init_controls()
            If querie_ok = False Then
                MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
                querie_ok = True
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Only closes the form; unsaved panel edits are not saved.
    ''' </summary>
    Private Sub ButtonSluiten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSluiten.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Handles both row-header clicks and cell clicks, so clicking anywhere in a data row loads
    ''' that row.
    ''' </summary>
    Private Sub DataGridViewContracten_RowHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridViewContracten.RowHeaderMouseClick, DataGridViewContracten.CellMouseClick
        ' A click on a column header (RowIndex -1) chooses no row.
        If e.RowIndex < 0 Then Exit Sub
        'Schermelementen initialiseren
        ButtonWijzigen.Enabled = True
        ' Switches to edit mode: Opslaan is disabled so a loaded contract is changed through
        ' Wijzigen and not inserted a second time.
        ButtonNieuw.Enabled = True
        ButtonOpslaan.Enabled = False
        ButtonInzien.Enabled = True
        ButtonVerwijder.Enabled = True
        ' Cells 0 to 7 are read by position, so they follow the column order that SELECT * returns
        ' for Contracten: ID first and Map last.
        TextBoxVolgnummer.Text = DataGridViewContracten.CurrentRow.Cells(0).Value
        ComboBoxLeverancier.Text = DataGridViewContracten.CurrentRow.Cells(1).Value.ToString
        TextBoxBijzonderheden.Text = DataGridViewContracten.CurrentRow.Cells(2).Value.ToString
        TextBoxContractnummer.Text = DataGridViewContracten.CurrentRow.Cells(3).Value.ToString
        MaskedTextBoxStart.Text = DataGridViewContracten.CurrentRow.Cells(4).Value.ToString
        MaskedTextBoxEind.Text = DataGridViewContracten.CurrentRow.Cells(5).Value.ToString
        MaskedTextBoxVerlenging.Text = DataGridViewContracten.CurrentRow.Cells(6).Value.ToString
        TextBoxMap.Text = DataGridViewContracten.CurrentRow.Cells(7).Value.ToString
    End Sub
End Class
