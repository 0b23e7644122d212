' Maintains the Onderhoud table through a single form. The table is read into the shared
' dtOnderhoud and bound to the grid. A clicked row is copied into the input fields, and Wijzigen
' or Opslaan writes the fields back as an UPDATE keyed on the record number or as an INSERT. After
' each write the table is reloaded and the fields are cleared. Errors travel between routines
' through the shared flag querie_ok and the text calling_routine: each routine sets the text
' first, and callers check and reset the flag afterwards. Print writes the loaded table to a text
' file and opens it in WordPad.
Imports System.Text
Imports System.Data.SqlServerCe
Public Class FormOnderhoud

    Private Sub FormOnderhoud_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        'Ophalen data uit database.
        get_onderhoud()
        'Nagaan uitvoering query's.
        If querie_ok = False Then
            ' get_onderhoud sets querie_ok to False on failure, so it is reset here to keep a
            ' later routine from seeing a stale failure.
            MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
            querie_ok = True
        End If

        'DataGridView aanpassen.
        DataGridViewOnderhoud.AllowUserToAddRows = False
        ' The column indexes follow the column order returned by SELECT * on Onderhoud, the same
        ' order the print routine and the row click handler use. Column 4 is hidden here, but a
        ' click still copies its value into TextBoxOmschrijving. With AllowUserToAddRows set to
        ' False, the grid holds only loaded records and no empty new row.
        With DataGridViewOnderhoud
            .Columns(0).HeaderText = "Nr."
            .Columns(1).HeaderText = "Plan"
            .Columns(2).HeaderText = "Soort"
            .Columns(4).Visible = False
            .Columns(9).HeaderText = "Opgevoerd"
            .Columns(10).HeaderText = "Afspraak"
            .Columns(11).HeaderText = "Uitgevoerd"
            ' Full-row, single selection keeps exactly one CurrentRow, which is the row the click
            ' handler copies from.
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = False
        End With

        'Besturingselementen initialiseren.
        init_controls()

    End Sub

    ''' <summary>
    ''' Puts the form in insert mode: Opslaan is enabled, and Nieuw and Wijzigen stay disabled until
    ''' a row is clicked.
    ''' </summary>
    Private Sub init_controls()

        'Besturingselementen initialiseren.
        MaskedTextBoxAfspraak.Clear()
        MaskedTextBoxPlanDatum.Clear()
        TextBoxContactLeverancier.Clear()
        TextBoxContactVvE.Clear()
        TextBoxLocatie.Clear()
        TextBoxOmschrijving.Clear()
        MaskedTextBoxOpgevoerd.Clear()
        TextBoxVolgnummer.Clear()
        MaskedTextBoxUitgevoerd.Clear()
        TextBoxUitvoeringDoor.Clear()
        ComboBoxSoortWerk.SelectedIndex = -1
        ComboBoxStatus.SelectedIndex = -1
        ButtonOpslaan.Enabled = True
        ButtonNieuw.Enabled = False
        ButtonWijzigen.Enabled = False

    End Sub

    ''' <summary>
    ''' Reloads all Onderhoud rows, ordered by ID, into the shared dtOnderhoud and binds that table
    ''' to the grid, replacing the earlier binding. On an exception it shows the error and sets
    ''' querie_ok to False instead of raising, so each caller checks that flag. The connection is
    ''' closed in both cases.
    ''' </summary>
    Private Sub get_onderhoud()

        'Ophalen van de data
        calling_routine = "FormOnderhoud-get_onderhoud"
        Try
            Dim sQuery As String
            'Query aanmaken.
            sQuery = "SELECT * FROM Onderhoud ORDER BY ID"
            'Verbinding met database verzorgen.
            GetConnectionVVE()
            'Query uitvoeren en deze opvangen in dataset.
            dtOnderhoud = data.GetTableVVE(sQuery)
            'DataGridView vullen via binding.
            DataGridViewOnderhoud.DataSource = dtOnderhoud
            ' Columns are sized to their content only after the new data is bound.
            DataGridViewOnderhoud.AutoResizeColumns()

        Catch ex As Exception
            'Fouten opvangen.
            MsgBox("Fout: - " & Err.Number)
            MsgBox(ex.Message)
            querie_ok = False
        Finally
            'Verbinding sluiten.
            connVVE.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Writes each record of dtOnderhoud as a block of twelve labelled lines, in grid column order,
    ''' after a two-line banner. It prints what was last loaded, not what is in the input fields.
    ''' The text replaces onderhoud.txt in the user's temp folder, and WordPad is then started on
    ''' that file. Any exception, including one from a dtOnderhoud that was never filled, is caught
    ''' and shown with calling_routine.
    ''' </summary>
    Private Sub ButtonPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonPrint.Click

        'Functie output geven naar wordpad.
        calling_routine = "FormOnderhoud-ButtonPrint"
        Dim output As New StringBuilder
        Dim path As String
        Try

            'Bestand vullen met gegevens uit datatable.
            output.Append("=========== Onderhoud planning. =============")
            output.Append(Environment.NewLine)
            output.Append("=============================================")
            output.Append(Environment.NewLine)

            ' Values are written with ToString, so a database null prints as an empty field; for
            ' example, a record with no appointment date gives a line that ends right after
            ' "Afspraak: ".
            For Each row As DataRow In dtOnderhoud.Rows

                output.Append("         Volgnummer: " & row(0).ToString())
                output.Append(Environment.NewLine)
                output.Append("         Plan datum: " & row(1).ToString())
                output.Append(Environment.NewLine)
                output.Append("         Soort werk: " & row(2).ToString())
                output.Append(Environment.NewLine)
                output.Append("             Status: " & row(3).ToString())
                output.Append(Environment.NewLine)
                output.Append("       Omschrijving: " & row(4).ToString())
                output.Append(Environment.NewLine)
                output.Append("    Uitvoering door: " & row(5).ToString())
                output.Append(Environment.NewLine)
                output.Append("   Locatie/bouwdeel: " & row(6).ToString())
                output.Append(Environment.NewLine)
                output.Append("Contact Leverancier: " & row(7).ToString())
                output.Append(Environment.NewLine)
                output.Append("        Contact VvE: " & row(8).ToString())
                output.Append(Environment.NewLine)
                output.Append("          Opgevoerd: " & row(9).ToString())
                output.Append(Environment.NewLine)
                output.Append("           Afspraak: " & row(10).ToString())
                output.Append(Environment.NewLine)
                output.Append("         Uitgevoerd: " & row(11).ToString())
                output.Append(Environment.NewLine)
                output.Append("=============================================")
                output.Append(Environment.NewLine)

            Next

            'Bestandsnaam instellen.
            path = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "onderhoud.txt")
            'Bestand vullen en wegschrijven naar directory.
            System.IO.File.WriteAllText(path, output.ToString())
            'Wordpad openen met onderhoud.txt.
            Process.Start("wordpad.exe", path)

        Catch ex As Exception
            'Fouten opvangen.
            MsgBox("Fout: - " & Err.Number & " - " & calling_routine)
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Nieuw only resets the form to insert mode; nothing is written until Opslaan is clicked.
    ''' </summary>
    Private Sub ButtonNieuw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonNieuw.Click

        'Besturingselementen initialiseren.
        init_controls()

    End Sub

    Private Sub ButtonWijzigen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonWijzigen.Click

        'Wijzigingen opgeven.
        calling_routine = "FormOnderhoud-ButtonWijzigen"
        Dim parameters() As Object
        Dim sQuery As String
        Dim result As Integer
        Try
            'Query aanmaken.
            sQuery = "UPDATE Onderhoud SET Plandatum = @0, SoortWerk = @1, Status = @2, " &
                "Omschrijving = @3, Uitvoerende = @4, Locatie = @5, Leverancier = @6, VveContact = @7, " &
                "DatumOpgevoerd = @8, DatumAfspraak = @9, DatumUitgevoerd = @10 WHERE ID = @11"

            ' ReDim with upper bound 11 gives twelve slots, indexes 0 to 11, matching parameters
            ' @0 to @11.
            ReDim parameters(11)
            'Gegevens uit invoervelden ophalen.
            parameters(0) = MaskedTextBoxPlanDatum.Text
            parameters(1) = ComboBoxSoortWerk.Text
            parameters(2) = ComboBoxStatus.Text
            parameters(3) = TextBoxOmschrijving.Text
            parameters(4) = TextBoxUitvoeringDoor.Text
            parameters(5) = TextBoxLocatie.Text
            parameters(6) = TextBoxContactLeverancier.Text
            parameters(7) = TextBoxContactVvE.Text
            parameters(8) = MaskedTextBoxOpgevoerd.Text
            parameters(9) = MaskedTextBoxAfspraak.Text
            parameters(10) = MaskedTextBoxUitgevoerd.Text
            ' The key is the loaded record's number in TextBoxVolgnummer, not the grid's current
            ' row, which the arrow keys move without loading that row.
            parameters(11) = TextBoxVolgnummer.Text
            'Verbinding met database verzorgen.
            GetConnectionVVE()
            'Query uitvoeren.
            result = data.UpdateTableVVE(sQuery, parameters)
            ' Shown as soon as UpdateTableVVE returns without raising an exception.
            MsgBox("De wijziging is opgeslagen.")

        Catch ex As Exception
            'Fouten opvangen.
            MsgBox("Fout: - " & Err.Number & " - " & calling_routine)
            MsgBox(ex.Message)
            querie_ok = False
        Finally
            'Verbinding sluiten.
            connVVE.Close()
            'Resultaat uitvoering controleren.
            check_result()
            'Foutinstelling(en) corrigeren.
            If querie_ok = False Then
                ' Both flags are reset before the reload, so the check after get_onderhoud reports
                ' only a failure of that reload, not one from the update.
                querie_ok = True
                bu_ok = True
            End If
            'Ophalen data uit database.
            get_onderhoud()
            'Besturingselementen initialiseren.
            init_controls()

            ' get_onderhoud replaces calling_routine with its own name, so this message names the
            ' load routine, not Wijzigen.
            If querie_ok = False Then
                MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
                querie_ok = True
            End If

        End Try

    End Sub

    Private Sub ButtonOpslaan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOpslaan.Click

        'Nieuw record toevoegen aan Onderhoud.
        calling_routine = "FormOnderhoud-ButtonOpslaan"
        Dim parameters() As Object
        Dim sQuery As String
        Dim result As Integer
        If ComboBoxSoortWerk.Text = "" Or ComboBoxStatus.Text = "" Or TextBoxOmschrijving.Text = "" Then
            'Niet alle velden zijn ingevuld.
            MsgBox("Er zijn onvoldoende gegevens ingevoerd.")
        Else
            Try
                'Query aanmaken.
                sQuery = "INSERT INTO Onderhoud " &
                   "(Plandatum, SoortWerk, Status, Omschrijving, " &
                   "Uitvoerende, Locatie, Leverancier, VveContact, " &
                   "DatumOpgevoerd, DatumAfspraak, DatumUitgevoerd)" &
                   "VALUES (@0, @1, @2, @3, @4, @5, @6, @7, @8, @9, @10)"
                ReDim parameters(11)
                'Gegevens uit invoervelden ophalen.
                parameters(0) = MaskedTextBoxPlanDatum.Text
                parameters(1) = ComboBoxSoortWerk.Text
                parameters(2) = ComboBoxStatus.Text
                parameters(3) = TextBoxOmschrijving.Text
                parameters(4) = TextBoxUitvoeringDoor.Text
                parameters(5) = TextBoxLocatie.Text
                parameters(6) = TextBoxContactLeverancier.Text
                parameters(7) = TextBoxContactVvE.Text
                parameters(8) = MaskedTextBoxOpgevoerd.Text
                parameters(9) = MaskedTextBoxAfspraak.Text
                parameters(10) = MaskedTextBoxUitgevoerd.Text
                'Verbinding met database verzorgen.
                GetConnectionVVE()
                'Query uitvoeren.
                result = data.UpdateTableVVE(sQuery, parameters)
                'Aanpassingen wegschrijven.
                MsgBox("Nieuwe onderhoudsplanning is toegevoegd aan het bestand")

            Catch ex As Exception
                'Fouten opvangen.
                MsgBox("Fout: - " & Err.Number & " - " & calling_routine)
                MsgBox(ex.Message)
                querie_ok = False
            Finally
                'Verbinding sluiten.
                connVVE.Close()
                'Resultaat uitvoering controleren.
                check_result()
                'Foutinstelling(en) corrigeren.
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                End If
                'Ophalen data uit database.
                get_onderhoud()
                'Besturingselementen initialiseren.
                init_controls()
                ' As in Wijzigen, calling_routine now holds get_onderhoud's name, so this message
                ' refers to the reload.
                If querie_ok = False Then
                    MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
                    querie_ok = True
                End If
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Handles both row header clicks and cell clicks. It copies the twelve cells of the current
    ''' row into the input fields by column index, the reverse of the mapping Wijzigen reads back.
    ''' The buttons switch to edit mode, with Wijzigen and Nieuw on and Opslaan off, so a loaded
    ''' record can be changed or the form reset but not inserted a second time.
    ''' </summary>
    Private Sub DataGridViewOnderhoud_RowHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridViewOnderhoud.RowHeaderMouseClick, DataGridViewOnderhoud.CellMouseClick

        ' A click on a column header (RowIndex -1) chooses no row.
        If e.RowIndex < 0 Then Exit Sub
        'Gegevens uiterst links weergeven in invoervelden.
        ButtonWijzigen.Enabled = True
        ButtonNieuw.Enabled = True
        ButtonOpslaan.Enabled = False
        ' Each cell value is turned into text with ToString, so a null field gives an empty box.
        MaskedTextBoxPlanDatum.Text = DataGridViewOnderhoud.CurrentRow.Cells(1).Value.ToString
        ' The ID from column 0 goes into TextBoxVolgnummer, and Wijzigen later uses it as the
        ' WHERE key of the UPDATE.
        TextBoxVolgnummer.Text = DataGridViewOnderhoud.CurrentRow.Cells(0).Value.ToString
        ComboBoxSoortWerk.Text = DataGridViewOnderhoud.CurrentRow.Cells(2).Value.ToString
        ComboBoxStatus.Text = DataGridViewOnderhoud.CurrentRow.Cells(3).Value.ToString
        TextBoxOmschrijving.Text = DataGridViewOnderhoud.CurrentRow.Cells(4).Value.ToString
        TextBoxUitvoeringDoor.Text = DataGridViewOnderhoud.CurrentRow.Cells(5).Value.ToString
        TextBoxLocatie.Text = DataGridViewOnderhoud.CurrentRow.Cells(6).Value.ToString
        TextBoxContactLeverancier.Text = DataGridViewOnderhoud.CurrentRow.Cells(7).Value.ToString
        TextBoxContactVvE.Text = DataGridViewOnderhoud.CurrentRow.Cells(8).Value.ToString
        MaskedTextBoxOpgevoerd.Text = DataGridViewOnderhoud.CurrentRow.Cells(9).Value.ToString
        MaskedTextBoxAfspraak.Text = DataGridViewOnderhoud.CurrentRow.Cells(10).Value.ToString
        MaskedTextBoxUitgevoerd.Text = DataGridViewOnderhoud.CurrentRow.Cells(11).Value.ToString

    End Sub

    ''' <summary>
    ''' Closes only this form; the shared table and error flags it used are left as they are.
    ''' </summary>
    Private Sub ButtonSluiten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSluiten.Click

        'Scherm sluiten.
        Me.Close()

    End Sub

End Class
