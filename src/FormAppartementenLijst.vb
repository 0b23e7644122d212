Imports WindowsApplication1.ModuleQueries
Imports WindowsApplication1.ModuleBackUp
Public Class FormAppartementenLijst

    Private Sub FormAppartementenLijst_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Load scherm formulier

        With DataGridView1
            ' With single full-row selection, CurrentRow is the one row the user picked for edit
            ' or delete.
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = False
        End With

        'Enable / disable de knoppen Wijzigen en Verwijderen
        ButtonWijzigen.Enabled = False
        ' These buttons only become active through a click on a row, and only when the table has
        ' rows.
        ButtonVerwijderen.Enabled = False

        '*** Haal de gegevens op ***

        getAppartementen()

        ' querie_ok is a shared flag. It is reset after the message so the next query is not
        ' reported as failed.
        If querie_ok = False Then
            MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
            querie_ok = True
        Else

            'bind de database aan de datagrid
            DataGridView1.DataSource = dtVvEAppartementen
            ' The columns are resized after each rebind so they fit the reloaded data.
            DataGridView1.AutoResizeColumns()
        End If
    End Sub
    '-------procedure to get Appartementen --------------------
    Private Sub getAppartementen()

        ' calling_routine is shown in the error message. Setting it here replaces the value set by
        ' the delete routine.
        calling_routine = "FormAppartementenLijst-getAppartementen"
        sqlcmdtext = "SELECT * FROM VvEAppartementen ORDER BY Indexnummer"
        DBtabel = "VvEAppartementen"
        select_vve_record()
    End Sub

    Private Sub Toevoegen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonToevoegen.Click

        'ga naar scherm toevoegen
        My.Forms.FormAppartementenToevoegen.ShowDialog()

        ' Haal de gegevens daarna opnieuw op
        getAppartementen()

        If querie_ok = False Then
            MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
            querie_ok = True
        Else

            'bind de database aan de datagrid
            DataGridView1.DataSource = dtVvEAppartementen
            DataGridView1.AutoResizeColumns()
        End If

    End Sub

    Private Sub ButtonWijzigen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonWijzigen.Click

        'ga naar scherm wijzigen
        My.Forms.FormAppartementenWijzigen.ShowDialog()

        ' Haal de gegevens daarna opnieuw op
        getAppartementen()

        If querie_ok = False Then
            MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
            querie_ok = True
        Else

            'bind de database aan de datagrid
            DataGridView1.DataSource = dtVvEAppartementen
            DataGridView1.AutoResizeColumns()
        End If
    End Sub

    Private Sub SluitenButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SluitenButton.Click

        ' Sluit dit scherm

        Close()

    End Sub

    ''' <summary>
    ''' Asks for confirmation, backs up the data files, then deletes the apartment whose Indexnummer
    ''' is in the first column of the current row.
    ''' </summary>
    Private Sub Verwijderen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonVerwijderen.Click

        Dim indexnummer As String

        calling_routine = "FormAppartementenLijst-Verwijderen"

        If MessageBox.Show("U staat op het punt dit indexnummer uit het bestand te verwijderen. Doorgaan?", "Verwijderen", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.No Then
            MsgBox("Verwijderen gestopt.")
            Exit Sub
        End If

        '*** Maak eerst een backup *** 

        backup_boekjaar()
        backup_vve()

        ' The delete goes ahead only if bu_ok is still True after both backups. The flag is reset
        ' so the next action does not see an old failure.
        If bu_ok = False Then
            MsgBox("Er kan geen backup van de bestanden gemaakt worden! Bewerking wordt afgebroken.")
            bu_ok = True
            Exit Sub
        End If

        'haal gegevens uit scherm
        indexnummer = DataGridView1.CurrentRow.Cells(0).Value.ToString


        '*** Geef gegevens door aan de delete procedure voor VvEAppartementen ***

        sqlcmdtext = "DELETE VvEAppartementen " & _
                    "WHERE Indexnummer ='" & indexnummer.Replace("'", "''") & "'"

        ' delete_vve_record takes no arguments, so sqlcmdtext and DBtabel are set just before
        ' calling it.
        DBtabel = "VvEAppartementen"

        'uitvoeren
        delete_vve_record()

        'controleer resultaat
        check_result()

        ' A failed delete resets both shared flags so later actions start clean, and skips the
        ' reload.
        If querie_ok = False Then
            querie_ok = True
            bu_ok = True
            Exit Sub
        End If

        MsgBox("Appartement index is verwijderd")

        '*** haal de gegevens opnieuw op **

        getAppartementen()

        If querie_ok = False Then
            MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
            querie_ok = True
        Else

            'bind de database aan de datagrid
            DataGridView1.DataSource = dtVvEAppartementen
            DataGridView1.AutoResizeColumns()
            ' With the last apartment gone there is no row left to change or delete.
            If dtVvEAppartementen.Rows.Count = 0 Then
                ButtonWijzigen.Enabled = False
                ButtonVerwijderen.Enabled = False
            End If
        End If
    End Sub

    Private Sub DataGridView1_RowHeaderMouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridView1.RowHeaderMouseClick, DataGridView1.CellMouseClick
        ' A click on a column header (RowIndex -1) chooses no row.
        If e.RowIndex < 0 Then Exit Sub
        ' Als er minimaal 1 record is, dan knoppen wijzigen en verwijderen enablen

        If dtVvEAppartementen.Rows.Count <> 0 Then
            ButtonWijzigen.Enabled = True
            ButtonVerwijderen.Enabled = True
        End If
    End Sub

End Class
