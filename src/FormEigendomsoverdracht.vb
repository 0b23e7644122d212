''' <summary>
''' Records apartment ownership transfers from seller to buyer and, once the deed has passed,
''' carries them into the owner register, the bookkeeping year files and the relation categories.
''' Loading fills the grid and the three name lists; a seller choice lists the apartments that
''' seller still owns, and Opslaan stores a new transfer as Ingevoerd with an AppIndex string of
''' index numbers. A grid click loads a transfer back and rebuilds the list from its AppIndex;
''' Wijzigen rewrites it, and CheckBox1 unlocks Verwerken. Queries run through shared sqlcmdtext,
''' DBtabel and querie_ok, with results in shared tables that the next query replaces.
''' </summary>
Public Class FormEigendomsoverdracht

    ''' <summary>
    ''' Starts as "nee". CheckBox1 and ButtonVerwerken set it to "ja", and every insert or update
    ''' call passes it along as its last argument.
    ''' </summary>
    Dim AkteGepasseerd As String = "nee"
    Dim DatumOverdracht As String
    ''' <summary>
    ''' Set from the seller combo box; laad_listbox builds its query for that seller's apartments
    ''' from this value.
    ''' </summary>
    Dim Verkoper As String
    Dim Koper As String
    Dim Notaris As String
    Dim Status As String
    ''' <summary>
    ''' The AppIndex text stored with a transfer: each apartment's first IndexLengte characters,
    ''' separated by ";" and ended by ":". For example, with IndexLengte 3 and items starting "101"
    ''' and "205", it is "101;205:".
    ''' </summary>
    Dim appIndex As String
    ''' <summary>
    ''' Key of the transfer loaded by a grid click. Wijzigen uses it in its WHERE clause, and
    ''' ButtonVerwerken reloads it from the current row before writing.
    ''' </summary>
    Dim ID As Integer
    Dim overdrachten As Integer
    ''' <summary>
    ''' Holds the AppIndex being built by Opslaan and Wijzigen, and during a grid click the single
    ''' index number that get_appartementen looks up.
    ''' </summary>
    Dim appartement As String
    ''' <summary>
    ''' Set only by laad_listbox, from the length of the first Indexnummer in VvEAppartementen.
    ''' Every list item is cut to this many leading characters to get its index number, so all index
    ''' numbers are taken to share that length.
    ''' </summary>
    Dim IndexLengte As Short
    ''' <summary>
    ''' True only after ButtonIndex has reloaded the list for a new choice. Wijzigen then rewrites
    ''' AppIndex from the selection, and ButtonVerwerken refuses to run.
    ''' </summary>
    Dim ListboxSelectieChanged As Boolean = False
    ''' <summary>
    ''' Set by laad_listbox when the chosen seller owns no open apartment; the load handler checks
    ''' it after init_buttons and closes the form.
    ''' </summary>
    Dim listboxleeg As Boolean = False
    ''' <summary>
    ''' Set by update_servicekosten when next year's data file exists, and read and cleared by
    ''' update_voorschotten, so those two must run in that order.
    ''' </summary>
    Dim nieuwbj As Boolean = False
    ''' <summary>
    ''' Name of next year's data file, boekjaar plus one, computed in update_servicekosten and
    ''' reused by update_voorschotten.
    ''' </summary>
    Dim nieuwboekjaar As String

    Private Sub FormEigendomsoverdracht_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim ColID As DataGridViewColumn
        Dim ColDatum As DataGridViewColumn
        Dim ColVerkoper As DataGridViewColumn
        Dim ColKoper As DataGridViewColumn
        Dim ColNotaris As DataGridViewColumn
        Dim j As Integer
        Dim k As Integer
        Dim l As Integer

        listboxleeg = False


        ' Any failed query stops the load here, leaving the later lists unfilled and the column
        ' layout unset.
        get_overdrachten()
        If querie_ok = False Then
            MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
            Exit Sub
        End If

        get_koper()
        If querie_ok = False Then
            MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
            Exit Sub
        End If
        ' get_koper, get_notaris and get_verkoper all return their rows in dtRelaties, so each
        ' list is copied right after its own query, before the next one replaces the table.
        For j = 0 To dtRelaties.Rows.Count - 1
            ComboBoxKoper.Items.Add(dtRelaties.Rows(j).Item(0))
        Next
        ' Sorted also orders the notary list, whose query has no ORDER BY.
        ComboBoxKoper.Sorted = True

        get_notaris()
        If querie_ok = False Then
            MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
            Exit Sub
        End If
        For k = 0 To dtRelaties.Rows.Count - 1
            ComboBoxNotaris.Items.Add(dtRelaties.Rows(k).Item(0))
        Next
        ComboBoxNotaris.Sorted = True

        get_verkoper()
        If querie_ok = False Then
            MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
            Exit Sub
        End If
        For l = 0 To dtRelaties.Rows.Count - 1
            ComboBoxVerkoper.Items.Add(dtRelaties.Rows(l).Item(0))
        Next
        ComboBoxVerkoper.Sorted = True


        ' Columns are addressed by position: 0 ID, 1 date, 2 seller, 3 buyer, 4 notary, and
        ' elsewhere 5 status and 6 AppIndex. Because the grid is bound to SELECT *, these must
        ' follow the table's column order.
        ColID = DataGridViewOverdracht.Columns(0)
        ColDatum = DataGridViewOverdracht.Columns(1)
        ColVerkoper = DataGridViewOverdracht.Columns(2)
        ColKoper = DataGridViewOverdracht.Columns(3)
        ColNotaris = DataGridViewOverdracht.Columns(4)

        With ColID
            .Width = 25
        End With

        With ColDatum
            .Width = 70
            .HeaderText = "Datum"
        End With

        With ColVerkoper
            .Width = 100
        End With

        With ColKoper
            .Width = 100
        End With

        With ColNotaris
            .Width = 100
        End With

        With DataGridViewOverdracht
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = False
        End With

        init_buttons()
        ' If a seller choice found no apartments while the form was loading, the flag is cleared
        ' and the form is closed.
        If listboxleeg = True Then
            listboxleeg = False
            Me.Close()

        End If

    End Sub

    ''' <summary>
    ''' Returns the form to the blank state for a new transfer: no row loaded, fields and list
    ''' cleared, the list-changed flag reset, and the list label in red asking for a choice.
    ''' </summary>
    Private Sub init_buttons()

        ButtonNieuw.Enabled = False
        ButtonWijzigen.Enabled = False
        ' Only Opslaan is enabled in this blank state; the other buttons come on when a row is
        ' selected, and the checkbox with them.
        ButtonOpslaan.Enabled = True
        ButtonVerwerken.Enabled = False
        ButtonIndex.Enabled = False
        MaskedTextBoxDatum.Clear()
        TextBoxStatus.Clear()
        CheckBox1.Checked = False
        CheckBox1.Enabled = False
        ListboxSelectieChanged = False
        ListBox1.Items.Clear()
        ' MultiSimple lets each click toggle an apartment, so several can be chosen without Ctrl.
        ListBox1.SelectionMode = SelectionMode.MultiSimple
        LabelListbox.Text = "Selecteer de App. rechten die overgedragen worden!"
        LabelListbox.ForeColor = Color.Red

        ComboBoxKoper.SelectedIndex = -1
        ComboBoxKoper.Text = ""
        ComboBoxVerkoper.Text = ""
        ComboBoxNotaris.SelectedIndex = -1
        ComboBoxNotaris.Text = ""

    End Sub

    ''' <summary>
    ''' Reloads every transfer into the grid; callers check querie_ok afterwards.
    ''' </summary>
    Private Sub get_overdrachten()

        calling_routine = "FormEigendomsoverdracht-get_overdrachten"
        sqlcmdtext = "SELECT * FROM Eigendomsoverdracht"
        DBtabel = "Eigendomsoverdracht"
        select_vve_record()
        DataGridViewOverdracht.DataSource = dtEigendomsoverdracht

    End Sub

    ''' <summary>
    ''' Each seller selection refills the list with the apartments that seller currently owns.
    ''' </summary>
    Private Sub ComboBoxVerkoper_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxVerkoper.SelectedIndexChanged

        Verkoper = ComboBoxVerkoper.Text

        laad_listbox()

    End Sub

    ''' <summary>
    ''' Runs two queries. The first lists the seller's open ownerships, marked by Einddatum
    ''' "00-00-0000", into ListBox1; the second reads VvEAppartementen only to learn IndexLengte. It
    ''' leaves dtEigenaarregister holding just this seller's rows.
    ''' </summary>
    Private Sub laad_listbox()

        Dim regels As Integer
        Dim i As Integer

        calling_routine = "FormEigendomsoverdracht-laad_listbox"
        ' Apostrophes are doubled so a name such as O'Neil stays inside the SQL literal.
        sqlcmdtext = "SELECT Appartement FROM Eigenaarregister WHERE Eigenaar ='" & Replace(Verkoper, "'", "''") & "' AND Einddatum = '00-00-0000'"
        DBtabel = "Eigenaarregister"
        select_vve_record()
        If querie_ok = False Then
            MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
            Exit Sub
        End If

        regels = dtEigenaarregister.Rows.Count
        ' A seller who owns no apartment now closes the whole form, not only the list.
        If regels = 0 Then
            MsgBox("Het appartementen bestand is leeg.")
            listboxleeg = True
            Me.Close()
            Exit Sub
        Else
            ListBox1.Items.Clear()
            For i = 0 To regels - 1
                ListBox1.Items.Add(dtEigenaarregister.Rows(i).Item(0))
            Next
        End If

        sqlcmdtext = "SELECT Indexnummer, Registernaam FROM VvEAppartementen"
        DBtabel = "VvEAppartementen"
        select_vve_record()
        If querie_ok = False Then
            MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
            Exit Sub
        End If

        ' The first row's index number sets the cut length; an Indexnummer "101" gives IndexLengte
        ' 3, so a list item starting "101" yields "101".
        IndexLengte = dtVvEAppartementen.Rows(0).Item(0).ToString.Length

    End Sub

    ''' <summary>
    ''' Looks up the Registernaam for the index number in appartement and appends it to the list;
    ''' the grid click calls it once per index in AppIndex.
    ''' </summary>
    Private Sub get_appartementen()

        Dim appartementNaam As String

        calling_routine = "FormEigendomsoverdracht-get_appartementen"
        sqlcmdtext = "SELECT Registernaam FROM VvEAppartementen WHERE Indexnummer ='" & Replace(appartement, "'", "''") & "'"
        DBtabel = "VvEAppartementen"
        select_vve_record()
        If querie_ok = False Then
            MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
            Exit Sub
        End If

        ' Only the first matching row is used.
        appartementNaam = dtVvEAppartementen.Rows(0).Item(0)
        ListBox1.Items.Add(appartementNaam)

    End Sub

    ''' <summary>
    ''' Clears the notary list and loads the names of relations in category Notaris into dtRelaties
    ''' for the load handler to copy.
    ''' </summary>
    Private Sub get_notaris()

        calling_routine = "FormEigendomsoverdracht-get_notaris"
        ComboBoxNotaris.Items.Clear()
        sqlcmdtext = "SELECT CompositNaam FROM Relaties WHERE Categorie = 'Notaris'"
        DBtabel = "Relaties"
        select_vve_record()

    End Sub

    ''' <summary>
    ''' Loads every relation name, in name order, as a possible buyer.
    ''' </summary>
    Private Sub get_koper()

        calling_routine = "FormEigendomsoverdracht-get_koper"
        ComboBoxKoper.Items.Clear()
        sqlcmdtext = "SELECT CompositNaam FROM Relaties ORDER BY CompositNaam"
        DBtabel = "Relaties"
        select_vve_record()

    End Sub

    ''' <summary>
    ''' Loads the relations in category "App. Eigenaar" as possible sellers.
    ''' </summary>
    Private Sub get_verkoper()

        calling_routine = "FormEigendomsoverdracht-get_verkoper"
        ComboBoxVerkoper.Items.Clear()
        sqlcmdtext = "SELECT CompositNaam FROM Relaties WHERE Categorie = 'App. Eigenaar' ORDER BY CompositNaam"
        DBtabel = "Relaties"
        select_vve_record()

    End Sub

    ''' <summary>
    ''' Reloads all open ownerships into dtEigenaarregister, replacing the seller-only rows of
    ''' laad_listbox. ButtonVerwerken calls it after the register is rewritten so that
    ''' update_relaties sees the new owners.
    ''' </summary>
    Private Sub get_eigenaren()

        calling_routine = "FormEigendomsoverdracht-get_eigenaren"
        sqlcmdtext = "SELECT * FROM Eigenaarregister WHERE Einddatum = '00-00-0000' ORDER BY Eigenaar"
        DBtabel = "Eigenaarregister"
        select_vve_record()

    End Sub

    Private Sub ButtonNieuw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonNieuw.Click

        init_buttons()

    End Sub

    Private Sub ButtonWijzigen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonWijzigen.Click
        Dim aantal As Integer
        Dim i As Integer
        Dim id_overdracht As Integer
        Dim datum_overdracht As String
        Dim koper_overdracht As String
        Dim verkoper_overdracht As String
        Dim notaris_overdracht As String
        Dim status_overdracht As String

        calling_routine = "FormEigendomsoverdracht-ButtonWijzigen"
        ' Both backups are taken before any write. If either fails, bu_ok aborts the edit with
        ' nothing written, and the flag is reset for the next attempt.
        backup_boekjaar()
        backup_vve()
        If bu_ok = False Then
            MsgBox("Er kan geen backup van de bestanden gemaakt worden! Bewerking wordt afgebroken.")
            bu_ok = True
            get_overdrachten()
            init_buttons()
            If querie_ok = False Then
                MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
                Exit Sub
            End If
            Exit Sub
        End If

        ' The transfer loaded into the fields, not the grid's current row, which the arrow keys
        ' move without loading that row.
        id_overdracht = ID
        datum_overdracht = MaskedTextBoxDatum.Text
        verkoper_overdracht = ComboBoxVerkoper.Text
        koper_overdracht = ComboBoxKoper.Text
        notaris_overdracht = ComboBoxNotaris.Text
        status_overdracht = TextBoxStatus.Text

        ' Only after ButtonIndex has reloaded the list is the apartment set rebuilt and written;
        ' otherwise the UPDATE leaves AppIndex out, even though appIndex is still passed.
        If ListboxSelectieChanged = True Then
            aantal = ListBox1.SelectedItems.Count
            If aantal = 0 Then
                MsgBox("Er zijn geen appartementen gekozen voor deze overdracht!")
                Exit Sub
            End If

            appartement = ""
            ' Items are joined with ";" and the last one ends with ":". The single-item branch
            ' gives the same result as the last-item branch. Three items starting "101", "102" and
            ' "205" give "101;102;205:".
            For i = 0 To aantal - 1

                If aantal = 1 Then
                    appartement = appartement & ListBox1.SelectedItems(i).Substring(0, IndexLengte) & ":"
                    Exit For
                ElseIf i = aantal - 1 Then
                    appartement = appartement & ListBox1.SelectedItems(i).Substring(0, IndexLengte) & ":"
                    Exit For
                Else
                    appartement = appartement & ListBox1.SelectedItems(i).Substring(0, IndexLengte) & ";"
                End If

            Next

            ' Parameters follow the argument order of insert_update_eigendomsoverdracht: @0 ID, @1
            ' date, @2 seller, @3 buyer, @4 notary, @5 status, @6 AppIndex, @7 deed flag.
            sqlcmdtext = "UPDATE Eigendomsoverdracht SET DatumOverdracht = @1, Verkoper = @2, Koper = @3, Notaris = @4, Status = @5, AppIndex = @6 WHERE ID = @0"
            appIndex = appartement
            insert_update_eigendomsoverdracht(id_overdracht, datum_overdracht, verkoper_overdracht, koper_overdracht, notaris_overdracht, status_overdracht, appIndex, AkteGepasseerd)

            ' check_result settles querie_ok for the write. On failure both flags are reset so the
            ' next action starts clean, and the grid and fields are reloaded.
            check_result()
            If querie_ok = False Then
                querie_ok = True
                bu_ok = True
                get_overdrachten()
                init_buttons()
                If querie_ok = False Then
                    MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
                End If
                Exit Sub
            End If

            MsgBox("De wijzigingen zijn opgeslagen.")
            get_overdrachten()
            init_buttons()
        Else
            ' The status is written from TextBoxStatus as it stands, so text typed there is
            ' stored.
            sqlcmdtext = "UPDATE Eigendomsoverdracht SET DatumOverdracht = @1, Verkoper = @2, Koper = @3, Notaris = @4, Status = @5 WHERE ID = @0"
            appIndex = appartement
            insert_update_eigendomsoverdracht(id_overdracht, datum_overdracht, verkoper_overdracht, koper_overdracht, notaris_overdracht, status_overdracht, appIndex, AkteGepasseerd)

            check_result()
            If querie_ok = False Then
                querie_ok = True
                bu_ok = True
                get_overdrachten()
                init_buttons()
                If querie_ok = False Then
                    MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
                    Exit Sub
                End If
                Exit Sub
            End If

            MsgBox("De wijzigingen zijn opgeslagen.")
            get_overdrachten()
            init_buttons()
            If querie_ok = False Then
                MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
                Exit Sub
            End If

        End If

    End Sub

    ''' <summary>
    ''' Validates the blank form, takes backups, then inserts a new transfer with status Ingevoerd
    ''' and the chosen apartments as AppIndex.
    ''' </summary>
    Private Sub ButtonOpslaan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOpslaan.Click
        Dim aantal As Integer
        Dim i As Integer
        Dim id_overdracht As Integer
        Dim datum_overdracht As String
        Dim koper_overdracht As String
        Dim verkoper_overdracht As String
        Dim notaris_overdracht As String
        Dim status_overdracht As String

        calling_routine = "FormEigendomsoverdracht-ButtonOpslaan"
        ' AppIndex is built before the empty-selection check; with nothing selected it stays empty
        ' and the check below exits.
        aantal = ListBox1.SelectedItems.Count

        appartement = ""
        For i = 0 To aantal - 1
            If aantal = 1 Then
                appartement = appartement & ListBox1.SelectedItems(i).Substring(0, IndexLengte) & ":"
                Exit For
            ElseIf i = aantal - 1 Then
                appartement = appartement & ListBox1.SelectedItems(i).Substring(0, IndexLengte) & ":"
                Exit For
            Else
                appartement = appartement & ListBox1.SelectedItems(i).Substring(0, IndexLengte) & ";"
            End If
        Next

        If aantal = 0 Then
            MsgBox("Er zijn geen appartementen gekozen voor deze overdracht!")
            Exit Sub
        End If

        ' The masked date counts as missing when its first two positions are blank; the rest of
        ' the date is not checked here.
        If MaskedTextBoxDatum.Text.Substring(0, 2) = "  " Then
            MsgBox("Er is geen overdrachtsdatum ingevuld voor deze overdracht!")
            Exit Sub
        End If

        If ComboBoxVerkoper.Text = "" Then
            MsgBox("Er is geen verkoper gekozen voor deze overdracht!")
            Exit Sub
        End If

        If ComboBoxKoper.Text = "" Then
            MsgBox("Er is geen koper gekozen voor deze overdracht!")
            Exit Sub
        End If

        If ComboBoxNotaris.Text = "" Then
            MsgBox("Er is geen notaris gekozen voor deze overdracht!")
            Exit Sub
        End If

        ' Backups are taken only after validation passes, so rejected input causes no backup.
        backup_boekjaar()
        backup_vve()
        If bu_ok = False Then
            MsgBox("Er kan geen backup van de bestanden gemaakt worden! Bewerking wordt afgebroken.")
            bu_ok = True
            get_overdrachten()
            init_buttons()
            If querie_ok = False Then
                MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
                Exit Sub
            End If
            Exit Sub
        End If

        ' The ID column is not inserted. id_overdracht stays 0 and only fills the @0 slot, which
        ' this statement does not use.
        sqlcmdtext = "INSERT INTO Eigendomsoverdracht (DatumOverdracht, Verkoper, Koper, Notaris, Status, AppIndex) VALUES (@1, @2, @3, @4, @5, @6)"


        datum_overdracht = MaskedTextBoxDatum.Text
        verkoper_overdracht = ComboBoxVerkoper.Text
        koper_overdracht = ComboBoxKoper.Text
        notaris_overdracht = ComboBoxNotaris.Text
        ' New transfers always start as Ingevoerd, the status that a grid click treats as still
        ' editable.
        status_overdracht = "Ingevoerd"
        appIndex = appartement
        insert_update_eigendomsoverdracht(id_overdracht, datum_overdracht, verkoper_overdracht, koper_overdracht, notaris_overdracht, status_overdracht, appIndex, AkteGepasseerd)

        check_result()
        If querie_ok = False Then
            querie_ok = True
            bu_ok = True
            get_overdrachten()
            init_buttons()
            If querie_ok = False Then
                MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
                Exit Sub
            End If
            Exit Sub
        End If

        MsgBox("De nieuwe overdracht gegevens zijn opgeslagen." & vbNewLine & " Via Administratief beheer - Correspondentie," & vbNewLine & "kunt u een brief aan de notaris maken.")
        get_overdrachten()
        init_buttons()

    End Sub

    Private Sub ButtonVerwerken_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonVerwerken.Click

        calling_routine = "FormEigendomsoverdracht-ButtonVerwerken"

        ' Processing uses the stored row, not the form fields, so edits to date, seller, buyer,
        ' notary or a list reloaded with ButtonIndex must be saved with Wijzigen first. The status
        ' is not compared.
        If MaskedTextBoxDatum.Text <> Me.DataGridViewOverdracht.CurrentRow.Cells(1).Value.ToString _
            Or ComboBoxVerkoper.Text <> Me.DataGridViewOverdracht.CurrentRow.Cells(2).Value.ToString _
            Or ComboBoxKoper.Text <> Me.DataGridViewOverdracht.CurrentRow.Cells(3).Value.ToString _
            Or ComboBoxNotaris.Text <> Me.DataGridViewOverdracht.CurrentRow.Cells(4).Value.ToString _
            Or ListboxSelectieChanged = True Then

            MsgBox("Gewijzigde gegevens zijn niet opgeslagen! Druk eerst op wijzigen en daarna op verwerken.")
            Exit Sub
        End If

        ' ID comes from the grid row just compared, not from the value kept since the last click.
        ID = Me.DataGridViewOverdracht.CurrentRow.Cells(0).Value

        backup_boekjaar()
        backup_vve()
        If bu_ok = False Then
            MsgBox("Er kan geen backup van de bestanden gemaakt worden! Bewerking wordt afgebroken.")
            bu_ok = True
            get_overdrachten()
            init_buttons()
            If querie_ok = False Then
                MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
                Exit Sub
            End If
            Exit Sub
        End If

        ' Only status and the deed flag are written. DatumOverdracht, Verkoper, Koper, Notaris and
        ' appIndex just fill the other argument slots, which this statement does not use.
        sqlcmdtext = "UPDATE Eigendomsoverdracht SET Status = @5, AkteGepasseerd = @7 WHERE ID = @0"
        ' Once Verwerkt, a grid click shows the transfer with CheckBox1 ticked and locked and
        ' ButtonIndex off.
        Status = "Verwerkt"
        AkteGepasseerd = "ja"
        insert_update_eigendomsoverdracht(ID, DatumOverdracht, Verkoper, Koper, Notaris, Status, appIndex, AkteGepasseerd)

        check_result()
        If querie_ok = False Then
            querie_ok = True
            bu_ok = True
            get_overdrachten()
            init_buttons()
            If querie_ok = False Then
                MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
                Exit Sub
            End If
            Exit Sub
        End If


        ' The steps run in this order and each one stops the rest on failure. check_result then
        ' puts back the backups above, taken before the first write, which undoes the earlier
        ' steps too; the next year's file written by the two update_ steps has no backup.
        oude_eigenaar()
        check_result()
        If querie_ok = False Then
            querie_ok = True
            bu_ok = True
            get_overdrachten()
            init_buttons()
            If querie_ok = False Then
                MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
                Exit Sub
            End If
            Exit Sub
        End If

        ' Inserted after oude_eigenaar has ended the old ownerships, so each apartment again has
        ' one open row, now for the buyer.
        nieuwe_eigenaar()
        check_result()
        If querie_ok = False Then
            querie_ok = True
            bu_ok = True
            get_overdrachten()
            init_buttons()
            If querie_ok = False Then
                MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
                Exit Sub
            End If
            Exit Sub
        End If


        ' Also decides nieuwbj and nieuwboekjaar, which update_voorschotten needs next.
        update_servicekosten()
        check_result()
        If querie_ok = False Then
            querie_ok = True
            bu_ok = True
            get_overdrachten()
            init_buttons()
            If querie_ok = False Then
                MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
                Exit Sub
            End If
            Exit Sub
        End If

        update_voorschotten()
        check_result()
        If querie_ok = False Then
            querie_ok = True
            bu_ok = True
            get_overdrachten()
            init_buttons()
            If querie_ok = False Then
                MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
                Exit Sub
            End If
            Exit Sub
        End If

        ' Reloads all open ownerships so update_relaties can tell whether the seller still owns
        ' another apartment.
        get_eigenaren()
        check_result()
        If querie_ok = False Then
            querie_ok = True
            bu_ok = True
            get_overdrachten()
            init_buttons()
            If querie_ok = False Then
                MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
                Exit Sub
            End If
            Exit Sub
        End If

        update_relaties()
        check_result()
        If querie_ok = False Then
            querie_ok = True
            bu_ok = True
            get_overdrachten()
            init_buttons()
            If querie_ok = False Then
                MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
                Exit Sub
            End If
            Exit Sub
        End If

        MsgBox("De verwerking van deze overdracht is voltooid." & vbNewLine & " Via Administratief beheer - Correspondentie," & vbNewLine & "kunt u een welkomstbrief aan de nieuwe eigenaar maken.")
        get_overdrachten()
        init_buttons()
        If querie_ok = False Then
            MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Updates the Relaties categories after the register change. The seller becomes "Overig" and
    ''' non-debtor only if no open ownership in dtEigenaarregister still names them; the buyer
    ''' always becomes "App. Eigenaar" with Debiteur "ja". A seller who transfers 101 but keeps 102
    ''' stays an owner.
    ''' </summary>
    Private Sub update_relaties()

        Dim verkoper_geen_eigenaar As Boolean = True
        Dim sqlpar As Object()
        Dim aantal As Integer

        calling_routine = "FormEigendomsoverdracht-update_relaties"

        ' Column 2 of the SELECT * rows from get_eigenaren is compared with the seller's name.
        For c As Integer = 0 To dtEigenaarregister.Rows.Count - 1
            If dtEigenaarregister.Rows(c).Item(2).ToString = ComboBoxVerkoper.Text Then
                verkoper_geen_eigenaar = False
            End If
        Next

        Try
            sqlcmdtext = "UPDATE Relaties SET Categorie = @0, Debiteur = @1 WHERE CompositNaam = @2"
            ' One parameter array serves both updates; sqlpar(2) chooses the relation by
            ' CompositNaam. The combo texts used here were checked against the grid row at the
            ' start of ButtonVerwerken.
            ReDim sqlpar(2)
            GetConnectionVVE()
            If verkoper_geen_eigenaar = True Then
                sqlpar(0) = "Overig"
                sqlpar(1) = "nee"
                sqlpar(2) = ComboBoxVerkoper.Text
                aantal = data.UpdateTableVVE(sqlcmdtext, sqlpar)
            End If

            sqlpar(0) = "App. Eigenaar"
            sqlpar(1) = "ja"
            sqlpar(2) = ComboBoxKoper.Text
            aantal = data.UpdateTableVVE(sqlcmdtext, sqlpar)

        Catch ex As Exception

            MsgBox("Fout: Bijwerken relatiebestand - Error nr.: " & Err.Number & vbNewLine & "Routine: " & calling_routine)
            MsgBox(ex.Message)
            querie_ok = False
        Finally
            connVVE.Close()
        End Try

    End Sub


    ''' <summary>
    ''' Sets the buyer from grid column 3 as Eigenaar on the Servicekosten rows of each listed
    ''' apartment, first in next year's file if it exists and then through GetConnectionBoekjaar,
    ''' which the error text calls the current year's file.
    ''' </summary>
    Private Sub update_servicekosten()

        Dim sqlparNieuwbj As Object()
        Dim sqlparBoekjaar As Object()
        Dim aantal As Integer

        calling_routine = "FormEigendomsoverdracht-update_servicekosten"

        ' boekjaar N gives nieuwboekjaar N+1, and the file checked below is N+1.sdf.
        nieuwboekjaar = (System.Convert.ToInt32(FormMain.boekjaar) + 1).ToString

        ' When next year's file exists, nieuwbj is set so update_voorschotten updates that file
        ' too.
        If System.IO.File.Exists(Application.StartupPath & "\AppData\Data\" & nieuwboekjaar & ".sdf") Then
            Try
                connBoekjaar.ConnectionString = "Data Source=" & Application.StartupPath & "\AppData\Data\" & nieuwboekjaar & ".sdf"
                connBoekjaar.Open()
                ReDim sqlparNieuwbj(0)
                nieuwbj = True
                For c As Integer = 0 To ListBox1.Items.Count - 1
                    ' LIKE with a trailing % updates every row whose Appartement starts with the
                    ' item's index number, the first IndexLengte characters of its Registernaam.
                    sqlcmdtext = "UPDATE Servicekosten SET Eigenaar = @0 WHERE Appartement LIKE '" & Replace(ListBox1.Items(c).ToString.Substring(0, IndexLengte), "'", "''") & "%'"
                    sqlparNieuwbj(0) = DataGridViewOverdracht.CurrentRow.Cells(3).Value.ToString
                    aantal = data.UpdateTableBoekjaar(sqlcmdtext, sqlparNieuwbj)
                Next


            Catch ex As Exception
                MsgBox("Fout: Bijwerken servicekosten tabel in nieuw boekjaar bestand - Error nr.: " & Err.Number & vbNewLine & "Routine: " & calling_routine)
                MsgBox(ex.Message)
                querie_ok = False
            Finally
                connBoekjaar.Close()
            End Try
        End If

        ' This block runs even when the next-year block failed; ButtonVerwerken only sees the
        ' failure afterwards through querie_ok.
        GetConnectionBoekjaar()
        Try
            ReDim sqlparBoekjaar(0)

            For c2 As Integer = 0 To ListBox1.Items.Count - 1
                sqlcmdtext = "UPDATE Servicekosten SET Eigenaar = @0 WHERE Appartement LIKE '" & Replace(ListBox1.Items(c2).ToString.Substring(0, IndexLengte), "'", "''") & "%'"
                sqlparBoekjaar(0) = DataGridViewOverdracht.CurrentRow.Cells(3).Value.ToString
                aantal = data.UpdateTableBoekjaar(sqlcmdtext, sqlparBoekjaar)
            Next

        Catch ex As Exception
            MsgBox("Fout: Bijwerken servicekosten tabel in huidig boekjaar bestand- Error nr.: " & Err.Number & vbNewLine & "Routine: " & calling_routine)
            MsgBox(ex.Message)
            querie_ok = False
        Finally
            connBoekjaar.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Moves every Voorschot row of the seller to the buyer, matched by relation name, not by
    ''' apartment. Next year's file is updated only when update_servicekosten set nieuwbj.
    ''' </summary>
    Private Sub update_voorschotten()

        calling_routine = "FormEigendomsoverdracht-update_voorschotten"

        Dim sqlparNieuwbj As Object()
        Dim sqlparBoekjaar As Object()
        Dim aantal As Integer
        ' Buyer and seller come from grid columns 3 and 2, not from the combo boxes.
        Dim KoperOverdracht As String = DataGridViewOverdracht.CurrentRow.Cells(3).Value.ToString
        Dim VerkoperOverdracht As String = DataGridViewOverdracht.CurrentRow.Cells(2).Value.ToString

        If nieuwbj = True Then
            Try
                connBoekjaar.ConnectionString = "Data Source=" & Application.StartupPath & "\AppData\Data\" & nieuwboekjaar & ".sdf"
                connBoekjaar.Open()
                ReDim sqlparNieuwbj(1)
                sqlcmdtext = "UPDATE Voorschot SET Relatie = @0 WHERE Relatie = @1"
                sqlparNieuwbj(0) = KoperOverdracht
                sqlparNieuwbj(1) = VerkoperOverdracht
                aantal = data.UpdateTableBoekjaar(sqlcmdtext, sqlparNieuwbj)

            Catch ex As Exception
                MsgBox("Fout: Bijwerken voorschotten tabel in nieuw boekjaar bestand - Error nr.: " & Err.Number & vbNewLine & "Routine: " & calling_routine)
                MsgBox(ex.Message)
                querie_ok = False
            Finally
                connBoekjaar.Close()
            End Try
        End If

        GetConnectionBoekjaar()
        Try
            ReDim sqlparBoekjaar(1)
            sqlcmdtext = "UPDATE Voorschot SET Relatie = @0 WHERE Relatie = @1"
            sqlparBoekjaar(0) = KoperOverdracht
            sqlparBoekjaar(1) = VerkoperOverdracht
            aantal = data.UpdateTableBoekjaar(sqlcmdtext, sqlparBoekjaar)

        Catch ex As Exception
            MsgBox("Fout: Bijwerken voorschotten tabel in huidig boekjaar bestand - Error nr.: " & Err.Number & vbNewLine & "Routine: " & calling_routine)
            MsgBox(ex.Message)
            querie_ok = False
        Finally
            connBoekjaar.Close()
            ' Cleared in Finally, so a later run starts without next year's flag even after an
            ' error.
            nieuwbj = False
        End Try

    End Sub

    ''' <summary>
    ''' Closes the seller's open ownership of every apartment in ListBox1.
    ''' </summary>
    Private Sub oude_eigenaar()

        Dim aantal As Integer
        Dim sqlpar As Object()

        calling_routine = "FormEigendomsoverdracht-oude_eigenaar"
        Try
            aantal = ListBox1.Items.Count
            GetConnectionVVE()
            ' Ends the current ownership (Einddatum "00-00-0000") of each listed apartment at the
            ' transfer date from grid column 1. The list holds the Registernaam values loaded when
            ' the row was selected.
            sqlcmdtext = "UPDATE Eigenaarregister SET Einddatum = @0 WHERE Appartement = @1 AND Einddatum = '00-00-0000'"
            ReDim sqlpar(1)
            For j As Integer = 0 To aantal - 1
                sqlpar(0) = DataGridViewOverdracht.CurrentRow.Cells(1).Value.ToString
                sqlpar(1) = ListBox1.Items(j).ToString
                ' The For bound was fixed when the loop began, so storing the update's row count
                ' in aantal does not change the number of passes.
                aantal = data.UpdateTableVVE(sqlcmdtext, sqlpar)
            Next

        Catch ex As Exception

            MsgBox("Fout: Bijwerken eigenaarregister - Error nr.: " & Err.Number & vbNewLine & "Routine: " & calling_routine)
            MsgBox(ex.Message)
            querie_ok = False
        Finally
            connVVE.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Inserts one open ownership per listed apartment for the buyer from grid column 3, starting
    ''' on the transfer date. That date equals the end date oude_eigenaar gave the seller's row, so
    ''' the periods join.
    ''' </summary>
    Private Sub nieuwe_eigenaar()

        Dim aantal As Integer = ListBox1.Items.Count
        Dim sqlpar As Object()

        calling_routine = "FormEigendomsoverdracht-nieuwe_eigenaar"
        GetConnectionVVE()
        Try
            sqlcmdtext = "INSERT INTO Eigenaarregister (Appartement, Eigenaar, Begindatum, Einddatum) VALUES (@0, @1, @2, @3)"
            ReDim sqlpar(3)
            For j As Integer = 0 To aantal - 1
                sqlpar(0) = ListBox1.Items(j).ToString
                sqlpar(1) = DataGridViewOverdracht.CurrentRow.Cells(3).Value.ToString
                sqlpar(2) = DataGridViewOverdracht.CurrentRow.Cells(1).Value.ToString
                ' "00-00-0000" marks the ownership as open, the value the register queries on this
                ' form look for.
                sqlpar(3) = "00-00-0000"
                aantal = data.UpdateTableVVE(sqlcmdtext, sqlpar)
            Next
        Catch ex As Exception

            MsgBox("Fout: Bijwerken eigenaarregister - Error nr.: " & Err.Number & vbNewLine & "Routine: " & calling_routine)
            MsgBox(ex.Message)
            querie_ok = False
        Finally
            connVVE.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Ticking means the deed has passed: editing, saving and reloading the list are locked, and
    ''' Verwerken is enabled. Unticking only disables Verwerken; the other buttons and
    ''' AkteGepasseerd keep their values.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged

        If CheckBox1.Checked = True Then
            ButtonVerwerken.Enabled = True
            ButtonWijzigen.Enabled = False
            ButtonOpslaan.Enabled = False
            ButtonNieuw.Enabled = True
            ButtonIndex.Enabled = False
            AkteGepasseerd = "ja"
        End If

        If CheckBox1.Checked = False Then
            ButtonVerwerken.Enabled = False
        End If

    End Sub

    Private Sub DataGridViewOverdracht_RowHeaderMouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridViewOverdracht.RowHeaderMouseClick, DataGridViewOverdracht.CellMouseClick
        ' A click on a column header (RowIndex -1) chooses no row.
        If e.RowIndex < 0 Then Exit Sub
        Dim txt As String
        Dim teller As Integer
        Dim pos_eind As Short
        Dim lengte_index As Short
        Dim i As Integer

        Try
            ' Loads the clicked transfer into the fields and sets the buttons by status. AppIndex
            ' is parsed back into apartment names through get_appartementen.
            ID = Me.DataGridViewOverdracht.CurrentRow.Cells(0).Value
            MaskedTextBoxDatum.Text = Me.DataGridViewOverdracht.CurrentRow.Cells(1).Value.ToString
            ComboBoxVerkoper.Text = Me.DataGridViewOverdracht.CurrentRow.Cells(2).Value.ToString
            ComboBoxKoper.Text = Me.DataGridViewOverdracht.CurrentRow.Cells(3).Value.ToString
            ComboBoxNotaris.Text = Me.DataGridViewOverdracht.CurrentRow.Cells(4).Value.ToString
            TextBoxStatus.Text = Me.DataGridViewOverdracht.CurrentRow.Cells(5).Value.ToString

            ' Only Ingevoerd transfers can be edited, reloaded or processed; other statuses are
            ' read-only.
            If TextBoxStatus.Text = "Ingevoerd" Then
                ButtonIndex.Enabled = True
                CheckBox1.Checked = False
                CheckBox1.Enabled = True
                ButtonVerwerken.Enabled = False
                ButtonNieuw.Enabled = True
                ButtonWijzigen.Enabled = True
                ButtonOpslaan.Enabled = False
            Else
                ButtonIndex.Enabled = False
                CheckBox1.Checked = True
                CheckBox1.Enabled = False
                ' Setting Checked above, when it was unticked, runs CheckBox1_CheckedChanged,
                ' which enables Verwerken and sets AkteGepasseerd to "ja"; this line turns
                ' Verwerken off again.
                ButtonVerwerken.Enabled = False
            End If

            ListboxSelectieChanged = False
            LabelListbox.Text = "Appartementsrechten bij overdracht:"
            LabelListbox.ForeColor = Color.Black
            ListBox1.Items.Clear()
            txt = Me.DataGridViewOverdracht.CurrentRow.Cells(6).Value.ToString
            teller = 0
            pos_eind = txt.Length
            ' Counts separators up to and including the closing ":", which gives the number of
            ' indexes; for "101;102;205:" teller ends at 3.
            For i = 0 To pos_eind
                If txt.Substring(i, 1) = ";" Then
                    teller = teller + 1
                ElseIf txt.Substring(i, 1) = ":" Then
                    teller = teller + 1
                    Exit For
                End If
            Next i
            ' Each index takes (length minus separators) / count characters; for "101;102;205:"
            ' that is (12-3)/3 = 3.
            lengte_index = CShort(((pos_eind - teller) / teller))
            ' Steps over each index and its separator: with length 3, i runs 0, 4, 8 and reads
            ' "101", "102", "205".
            For i = 0 To CShort(pos_eind - lengte_index) Step lengte_index + 1
                appartement = txt.Substring(i, lengte_index)
                get_appartementen()
            Next

        Catch ex As Exception

            MsgBox("Fout: Selectie overdracht - Error nr.: " & Err.Number & vbNewLine & "Routine: " & calling_routine)
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Refills the list with the seller's current apartments for a new choice. The flag makes
    ''' Wijzigen write the new AppIndex and makes ButtonVerwerken refuse until it has been saved.
    ''' </summary>
    Private Sub ButtonIndex_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonIndex.Click

        laad_listbox()
        LabelListbox.Text = "Selecteer de App. rechten die overgedragen worden!"
        LabelListbox.ForeColor = Color.Red
        ListboxSelectieChanged = True

    End Sub

    Private Sub ButtonSluiten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSluiten.Click

        Me.Close()

    End Sub

End Class
