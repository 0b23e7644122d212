''' <summary>
''' Edits a distribution key (verdeelsleutel) selected on FormVerdeelsleutels, either renaming it
''' only or also replacing its set of apartments and its total of fractional shares. The OK handler
''' picks the path from AppIndexChanged, which the apartment button sets only after the apartment
''' query succeeds. It then builds the apartment string and share total, backs up the data and runs
''' an UPDATE by the key's Code. The shared flags querie_ok and bu_ok are read after these calls.
''' They are set back to True on failure so a later attempt is not blocked.
''' </summary>
Public Class DialogVerdeelsleutelsWijzigen

    ''' <summary>
    ''' Built by get_appindex_string as selected Indexnummers joined by ";" with a final ":", for
    ''' example "3;7:" for two selections or "3:" for one.
    ''' </summary>
    Dim appartement As String
    Dim AppIndexChanged As Boolean = False
    ''' <summary>
    ''' Sum of the Breukdeel values of the selected apartments. It is reset to 0 whenever the dialog
    ''' closes, so each run starts from zero.
    ''' </summary>
    Dim Breukdelen As Integer = 0
    Dim Code As String
    Dim Omschrijving As String
    Dim AppIndex As String

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        ' The full update runs only after the apartment list has been loaded and apartments are
        ' selected in it. Otherwise only the description is saved.
        If AppIndexChanged = True And ListBoxAppIndex.SelectedItems.Count > 0 Then
            get_appindex_string()
            update_bestand_alles()
            check_result()
            ' After a failed backup or query, the flags and state are reset and the dialog returns
            ' Cancel, so no success message appears.
            If querie_ok = False Or bu_ok = False Then
                querie_ok = True
                bu_ok = True
                Breukdelen = 0
                AppIndexChanged = False
                Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
                Me.Close()
                Exit Sub
            End If
        Else
            update_bestand_omschrijving()
            check_result()
            If querie_ok = False Or bu_ok = False Then
                querie_ok = True
                bu_ok = True
                Breukdelen = 0
                AppIndexChanged = False
                Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
                Me.Close()
                Exit Sub
            End If
        End If
        ' Clearing these fields keeps a reused dialog instance from starting in full-update mode
        ' with a stale share total.
        Breukdelen = 0
        AppIndexChanged = False
        MsgBox("De wijzigingen zijn opgeslagen.")
        Me.Close()
    End Sub
    Private Sub get_appindex_string()
        Dim numberItemsSelected As Integer = ListBoxAppIndex.SelectedItems.Count
        Dim index As String = ""
        Breukdelen = 0
        appartement = ""
        ' Every selection except the last gets ";" appended, and the last (or only) one gets ":".
        For j As Integer = 0 To numberItemsSelected - 1
            If numberItemsSelected = 1 Then
                ' The list holds one entry per row of dtVvEAppartementen, in the same order, so the
                ' position of a selected entry gives its row and the Indexnummer that is stored
                ' and looked up below.
                appartement = appartement & dtVvEAppartementen.Rows(ListBoxAppIndex.SelectedIndices(j)).Item(0) & ":"
                index = dtVvEAppartementen.Rows(ListBoxAppIndex.SelectedIndices(j)).Item(0)
            ElseIf j = numberItemsSelected - 1 Then
                appartement = appartement & dtVvEAppartementen.Rows(ListBoxAppIndex.SelectedIndices(j)).Item(0) & ":"

                index = dtVvEAppartementen.Rows(ListBoxAppIndex.SelectedIndices(j)).Item(0)
            Else
                appartement = appartement & dtVvEAppartementen.Rows(ListBoxAppIndex.SelectedIndices(j)).Item(0) & ";"
                index = dtVvEAppartementen.Rows(ListBoxAppIndex.SelectedIndices(j)).Item(0)
            End If
            ' Sums the Breukdeel of every row whose Indexnummer equals the selected one. With rows
            ' (3, 40) and (7, 60) both selected, the total is 100.
            For i As Integer = 0 To dtVvEAppartementen.Rows.Count - 1
                If dtVvEAppartementen.Rows(i).Item(0) = index Then
                    Breukdelen = Breukdelen + dtVvEAppartementen.Rows(i).Item(1)
                End If
            Next
        Next
    End Sub
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        AppIndexChanged = False
        Breukdelen = 0
        Me.Close()
    End Sub

    Private Sub DialogVerdeelsleutelsWijzigen_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Label3.Text = "Druk op de knop 'App. Wijzigen' om andere appartement indexen te selecteren indien nodig."
        ' The apartment list stays hidden until ButtonAppIndex loads it, which keeps the OK
        ' handler on the description-only path.
        ListBoxAppIndex.Visible = False
        TextBoxOmschrijving.Text = FormVerdeelsleutels.TextBoxOmschrijving.Text
    End Sub

    Private Sub update_bestand_omschrijving()

        calling_routine = "DialogVerdeelsleutelsWijzigen-update_bestand_omschrijving"
        backup_boekjaar()
        backup_vve()
        ' Both backups must succeed before the update runs. A failure leaves bu_ok False for
        ' OK_Button_Click, which sets it back so the next attempt starts clear.
        If bu_ok = False Then
            MsgBox("Er kan geen backup van de bestanden gemaakt worden! Bewerking wordt afgebroken.")
            Exit Sub
        End If
        ' This statement binds only @0 and @1, so the Breukdelen and AppIndex arguments passed
        ' below have no effect here.
        sqlcmdtext = "UPDATE VvEVerdeelsleutels SET Omschrijving = @1 WHERE Code = @0"
        Omschrijving = TextBoxOmschrijving.Text
        Code = FormVerdeelsleutels.TextBoxCode.Text
        insert_update_vveverdeelsleutels(Code, Omschrijving, Breukdelen, AppIndex)
    End Sub

    Private Sub update_bestand_alles()

        calling_routine = "DialogVerdeelsleutelsWijzigen-update_bestand_omschrijving"
        backup_boekjaar()
        backup_vve()
        If bu_ok = False Then
            MsgBox("Er kan geen backup van de bestanden gemaakt worden! Bewerking wordt afgebroken.")
            Exit Sub
        End If
        ' Replaces the description, share total and apartment string together, matched on the
        ' key's Code from the main form.
        sqlcmdtext = "UPDATE VvEVerdeelsleutels SET Omschrijving = @1, Breukdelen = @2, AppIndex = @3 WHERE Code = @0"
        Omschrijving = TextBoxOmschrijving.Text
        AppIndex = appartement
        Code = FormVerdeelsleutels.TextBoxCode.Text
        insert_update_vveverdeelsleutels(Code, Omschrijving, Breukdelen, AppIndex)
    End Sub

    Private Sub get_appindex()

        calling_routine = "DialogVerdeelsleutelsWijzigen-get_appindex"
        ' The columns are read by position elsewhere: 0 is Indexnummer, 1 is Breukdeel and 2 is
        ' Registernaam. The ordering fixes the list order that get_appindex_string relies on.
        sqlcmdtext = "SELECT Indexnummer, Breukdeel, Registernaam FROM VvEAppartementen ORDER BY Indexnummer"
        DBtabel = "VvEAppartementen"
        select_vve_record()
    End Sub

    Private Sub ButtonAppIndex_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAppIndex.Click

        Label3.Text = "Selecteer alle van toepassing zijnde app. indexen voor deze verdeelsleutel."
        ListBoxAppIndex.Visible = True
        get_appindex()
        If querie_ok = False Then
            MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
            querie_ok = True
            Exit Sub
        End If
        ListBoxAppIndex.Items.Clear()
        For i As Integer = 0 To dtVvEAppartementen.Rows.Count - 1
            ' Shows the Registernaam column, while the stored value is the Indexnummer taken from
            ' the same row position.
            ListBoxAppIndex.Items.Add(dtVvEAppartementen.Rows(i).Item(2))
        Next
        ' MultiSimple lets each click toggle one apartment, so several can be selected without
        ' modifier keys.
        ListBoxAppIndex.SelectionMode = SelectionMode.MultiSimple
        ' Set only after a successful load, so OK never reads selections from an empty or stale
        ' list.
        AppIndexChanged = True
    End Sub
End Class
