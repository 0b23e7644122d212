Public Class FormRelatieOverzicht : Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set just before FormRelatieWijzigen opens: True from Details (view only), False from
    ''' Wijzigen.
    ''' </summary>
    Public Inzien As Boolean

    Private recordcount As Integer

    Private Sub FormRelatieOverzicht_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'start van scherm

        'opmaak datagridview.
        With RelatiesDataGridView
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            ' No empty new-entry row: every row is a stored relation the buttons can act on.
            .AllowUserToAddRows = False
            ' Single row selection keeps CurrentRow as the one relation every button acts on.
            .MultiSelect = False
        End With

        ' These buttons stay off until a row is clicked, because their handlers read
        ' CurrentRow.
        ButtonWijzigen.Enabled = False
        ButtonVerwijderen.Enabled = False
        ButtonDetails.Enabled = False


        'haal de gegevens op uit de relaties tabel en toon ze in het datagridview.
        getRelaties()

        ' querie_ok goes back to True after the message so later checks start from success.
        If querie_ok = False Then
            MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
            querie_ok = True
            Exit Sub
        End If

    End Sub

    Private Sub getRelaties()
        'lees de gegevens in van de relaties.
        calling_routine = "FormRelatieOverzicht-getRelaties"

        Try
            'haal de gegevens op uit de relaties tabel en toon ze in het datagridview.
            sqlcmdtext = "SELECT * FROM Relaties"

            GetConnectionVVE()
            dtRelaties = data.GetTableVVE(sqlcmdtext, Nothing)

            'sorteren op naam
            dtRelaties.DefaultView.Sort = dtRelaties.Columns(1).ToString()
            RelatiesDataGridView.DataSource = dtRelaties

        Catch ex As Exception
            MsgBox("Fout: - " & Err.Number)
            MsgBox(ex.Message)
            querie_ok = False
        Finally
            ' Runs on both success and failure, so the connection never stays open.
            connVVE.Close()
        End Try
    End Sub

    Private Sub ButtonNieuw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonNieuw.Click
        'Toon scherm om nieuwe relatie toe te voegen.
        FormRelatiesToevoegen.ShowDialog()
        getRelaties()
    End Sub

    Private Sub ButtonWijzigen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonWijzigen.Click
        'geselecteerde relatie wijzigen.
        Inzien = False
        Dim row As Integer
        ' Take the row index before the dialog, because getRelaties replaces the data source and
        ' the current row with it.
        row = RelatiesDataGridView.CurrentRow.Index
        FormRelatieWijzigen.ShowDialog()
        getRelaties()
        ' The current row is restored by position after the reload, not by relatienummer.
        RelatiesDataGridView.CurrentCell = RelatiesDataGridView.Rows(row).Cells(0)

    End Sub

    Private Sub ButtonSluiten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSluiten.Click
        'sluit het scherm en keer terug in het vorige scherm.
        Me.Close()
    End Sub

    Private Sub ButtonVerwijderen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonVerwijderen.Click
        'verwijder de geselecteerde relatie.

        calling_routine = "FormRelatieOverzicht-ButtonVerwijderen"

        If MessageBox.Show("U staat op het punt relatienummer: " + RelatiesDataGridView.CurrentRow.Cells(0).Value.ToString & ", uit het bestand te verwijderen! Doorgaan?", "Verwijderen", _
                   MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.No Then
            MsgBox("Verwijderen gestopt.")
        Else
            'backup maken van eventueel huidig boekjaar en vve bestanden
            backup_boekjaar()
            backup_vve()

            ' bu_ok is set back to True so the next delete attempt starts clean; nothing is
            ' deleted without both backups.
            If bu_ok = False Then
                MsgBox("Er kan geen backup van de bestanden gemaakt worden! Bewerking wordt afgebroken.")
                bu_ok = True
                Exit Sub
            End If

            Try
                'queries uitvoeren
                sqlcmdtext = "DELETE Relaties WHERE Relatienummer = @0"
                Dim params(0) As Object
                params(0) = RelatiesDataGridView.CurrentRow.Cells(0).Value


                GetConnectionVVE()
                'bepaal hoeveel records er verwijderd zijn (dit aantal wordt niet gecontroleerd)
                recordcount = data.UpdateTableVVE(sqlcmdtext, params)

                ' The list is read anew by getRelaties below. Removing the row from the bound
                ' table first leaves Mono's grid on a row that is gone.

                MsgBox("Relatie is verwijderd uit het bestand.")

            Catch ex As Exception
                MsgBox("Fout: - " & Err.Number & " - " & calling_routine)
                MsgBox(ex.Message)
                querie_ok = False
            Finally
                'sluit de connectie
                connVVE.Close()
                'controle resultaat van de query
                check_result()

                ' Reset both flags before reloading, so the check after getRelaties reports only a
                ' failure of the reload itself.
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                End If

                'Toon de data in het datagridview.
                getRelaties()
                ' With the last relation gone there is no row left to act on.
                If dtRelaties.Rows.Count = 0 Then
                    ButtonWijzigen.Enabled = False
                    ButtonVerwijderen.Enabled = False
                    ButtonDetails.Enabled = False
                End If

                If querie_ok = False Then
                    MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
                    querie_ok = True
                End If

            End Try

        End If

    End Sub

    Private Sub ButtonDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDetails.Click
        'toon de gegevens van de geselecteerde relatie. (View only)
        Inzien = True
        FormRelatieWijzigen.ShowDialog()
    End Sub

    Private Sub RelatiesDataGridView_RowHeaderMouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles RelatiesDataGridView.RowHeaderMouseClick, RelatiesDataGridView.CellMouseClick
        ' A click on a column header (RowIndex -1) chooses no row.
        If e.RowIndex < 0 Then Exit Sub
        'na een muisklik laat de knopen juist staan

        ' With an empty table there is no row to act on, so the buttons stay disabled.
        If dtRelaties.Rows.Count <> 0 Then
            ButtonWijzigen.Enabled = True
            ButtonVerwijderen.Enabled = True
            ButtonDetails.Enabled = True
        End If

    End Sub

End Class
