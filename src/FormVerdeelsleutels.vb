''' <summary>
''' Shows the distribution keys from the VvEVerdeelsleutels table in a grid and opens dialogs to add
''' or change one. Loading the form and closing either dialog refill the grid through
''' get_verdeelsleutels, which also sets evCode from the row count. Failures pass back through the
''' shared querie_ok flag and calling_routine text; callers show a message and reset the flag to
''' True. Clicking a row copies its first three cells into the text boxes and enables
''' ButtonWijzigen, and adding or changing a key clears them and disables it again.
''' </summary>
Public Class FormVerdeelsleutels

    ''' <summary>
    ''' Letter taken from the row count: with 3 rows, Chr(65 + 3) gives "D", and an empty table
    ''' gives "A".
    ''' </summary>
    Public evCode As String

    Private Sub FormVerdeelsleutels_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        get_verdeelsleutels()
        If querie_ok = False Then
            MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
            ' get_verdeelsleutels only ever sets the flag to False, so it is put back here for the
            ' next query.
            querie_ok = True
        Else
            'NIEUWE NOG GEEN WIJZIGING MOGELIJK
            ButtonWijzigen.Enabled = False

            'OPMAAK DATAGRID
            Dim columnV0 As DataGridViewColumn = DataGridViewVs.Columns(0)
            Dim columnV1 As DataGridViewColumn = DataGridViewVs.Columns(1)
            Dim columnV2 As DataGridViewColumn = DataGridViewVs.Columns(2)
            Dim columnV3 As DataGridViewColumn = DataGridViewVs.Columns(3)
            ' Indexes 0 to 3 follow the SELECT column order: Code, Omschrijving, Breukdelen,
            ' AppIndex.
            columnV0.Width = 45
            columnV1.Width = 235
            columnV2.Width = 100
            columnV3.Width = 100
            With DataGridViewVs
                ' With one full row selected, CurrentRow is the row whose cells the click handler
                ' copies.
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                .MultiSelect = False
            End With

        End If

    End Sub

    Private Sub get_verdeelsleutels()

        ' Set first so every error message below names this routine.
        calling_routine = "FormVerdeelsleutels-get_verdeelsleutels"

        Try

            sqlcmdtext = "SELECT Code, Omschrijving, Breukdelen, AppIndex FROM VvEVerdeelsleutels"

            GetConnectionVVE()
            dtVvEVerdeelsleutels = data.GetTableVVE(sqlcmdtext, Nothing)
            DataGridViewVs.DataSource = dtVvEVerdeelsleutels

            Dim x As Short
            x = CShort(dtVvEVerdeelsleutels.Rows.Count)
            evCode = Chr(65 + x)

        Catch ex As Exception
            MsgBox("Fout: - " & Err.Number & " - " & calling_routine)
            MsgBox(ex.Message())
            ' The caller checks this flag, shows its own message and resets it.
            querie_ok = False
        Finally
            ' Runs whether the query succeeds or throws.
            connVVE.Close()
        End Try

    End Sub

    Private Sub ButtonSluiten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSluiten.Click
        Close()
    End Sub

    Private Sub ButtonNieuw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonNieuw.Click

        ' Wijzigen stays off until a row is clicked again.
        ButtonWijzigen.Enabled = False
        TextBoxCode.Clear()
        TextBoxOmschrijving.Clear()
        TextBoxBreukdeel.Clear()

        My.Forms.DialogVerdeelsleutelsNieuw.ShowDialog()
        ' Refilling the grid makes a key added in the dialog visible and recomputes evCode.
        get_verdeelsleutels()

        If querie_ok = False Then
            MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
            querie_ok = True
        Else

        End If

    End Sub

    Private Sub ButtonWijzigen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonWijzigen.Click

        My.Forms.DialogVerdeelsleutelsWijzigen.ShowDialog()
        get_verdeelsleutels()
        ' The reload selects the first row, so the boxes wait for a click on a row again.
        ButtonWijzigen.Enabled = False
        TextBoxCode.Clear()
        TextBoxOmschrijving.Clear()
        TextBoxBreukdeel.Clear()
        If querie_ok = False Then
            MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
            querie_ok = True
        Else

        End If

    End Sub

    Private Sub DataGridViewVs_RowHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridViewVs.RowHeaderMouseClick, DataGridViewVs.CellMouseClick

        ' A click on a column header (RowIndex -1) chooses no row.
        If e.RowIndex < 0 Then Exit Sub
        ' Cells 0 to 2 are Code, Omschrijving and Breukdelen; AppIndex is not copied.
        TextBoxCode.Text = DataGridViewVs.CurrentRow.Cells(0).Value.ToString()
        TextBoxOmschrijving.Text = DataGridViewVs.CurrentRow.Cells(1).Value.ToString()
        TextBoxBreukdeel.Text = DataGridViewVs.CurrentRow.Cells(2).Value.ToString()

        ButtonWijzigen.Enabled = True
    End Sub
End Class
