Imports System.Data.SqlServerCe
Public Class DialogVerdeelsleutelsNieuw
    Dim appartement As String
    Dim Breukdelen As Integer = 0
    Dim Code, Omschrijving, AppIndex As String

    Private Sub get_appindex()
        calling_routine = "DialogVerdeelsleutelsNieuw-get_appindex"
        sqlcmdtext = "SELECT Indexnummer, Breukdeel, Registernaam FROM VvEAppartementen ORDER BY Indexnummer"
        DBtabel = "VvEAppartementen"
        select_vve_record()
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK

        get_appindex_string()

        update_bestand_alles()

        check_result()

        ' Reset the flags and the sum so a retry starts clean instead of adding onto the previous
        ' total. A failed backup leaves bu_ok False, so nothing is reported saved.
        If Not querie_ok Or Not bu_ok Then
            querie_ok = True
            bu_ok = True
            Breukdelen = 0
        Else
            MsgBox("De nieuwe verdeelsleutel is opgeslagen.")
            Breukdelen = 0
            Me.Close()
        End If
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Builds the stored AppIndex list and sums the ownership shares of the selected apartments.
    ''' Breukdelen is not reset here, so callers reset it after each attempt.
    ''' </summary>
    Private Sub get_appindex_string()
        Dim ListBoxAppIndexSelectedItemsCount As Integer = ListBoxAppIndex.SelectedItems.Count
        Dim index As String = ""

        appartement = ""
        ' Entries are joined with ";" and the list ends with ":", e.g. selecting 01, 02 and 03
        ' gives "01;02;03:". With nothing selected the list stays empty and Breukdelen stays 0.
        For i = 0 To ListBoxAppIndexSelectedItemsCount - 1
            If ListBoxAppIndexSelectedItemsCount = 1 Then
                ' The list holds one entry per row of dtVvEAppartementen, in the same order, so the
                ' position of a selected entry gives its row and Indexnummer.
                appartement = appartement & dtVvEAppartementen.Rows(ListBoxAppIndex.SelectedIndices(i)).Item(0) & ":"
                index = dtVvEAppartementen.Rows(ListBoxAppIndex.SelectedIndices(i)).Item(0)
            ElseIf i = ListBoxAppIndexSelectedItemsCount - 1 Then 'Laatste waarde uit de Listbox.appindex krijgt een dubbele punt in plaats van een puntkomma.
                appartement = appartement & dtVvEAppartementen.Rows(ListBoxAppIndex.SelectedIndices(i)).Item(0) & ":"
                index = dtVvEAppartementen.Rows(ListBoxAppIndex.SelectedIndices(i)).Item(0)
            Else
                appartement = appartement & dtVvEAppartementen.Rows(ListBoxAppIndex.SelectedIndices(i)).Item(0) & ";"
                index = dtVvEAppartementen.Rows(ListBoxAppIndex.SelectedIndices(i)).Item(0)
            End If

            For y = 0 To dtVvEAppartementen.Rows.Count - 1
                If dtVvEAppartementen.Rows(y).Item(0) = index Then
                    ' Example: shares of 25 and 40 give Breukdelen 65.
                    Breukdelen = Breukdelen + dtVvEAppartementen.Rows(y).Item(1)
                End If
            Next
        Next
    End Sub

    Private Sub update_bestand_alles()
        calling_routine = "DialogVerdeelsleutelsNieuw-update_bestand_alles"
        backup_boekjaar()

        backup_vve()

        ' The insert only runs when both backups succeeded.
        If Not bu_ok Then 'bu_ok = False
            MsgBox("Er kan geen backup van de bestanden gemaakt worden! Bewerking wordt afgebroken.")
        Else
            sqlcmdtext = "INSERT INTO VvEVerdeelsleutels (Code, Omschrijving, Breukdelen, AppIndex) VALUES (@0, @1, @2, @3)"
            Code = FormVerdeelsleutels.evCode
            Omschrijving = TextBoxOmschrijving.Text
            AppIndex = appartement
            insert_update_vveverdeelsleutels(Code, Omschrijving, Breukdelen, AppIndex)
        End If
    End Sub

    Private Sub DialogVerdeelsleutelsNieuw_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        get_appindex()
        If Not querie_ok Then
            MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
            querie_ok = True
        Else
            Me.ListBoxAppIndex.Items.Clear()

            ' The list shows Registernaam, one entry for each apartment row in the table's order.
            For i = 0 To dtVvEAppartementen.Rows.Count - 1
                Me.ListBoxAppIndex.Items.Add(dtVvEAppartementen.Rows(i).Item(2))
            Next

            Me.ListBoxAppIndex.SelectionMode = SelectionMode.MultiSimple

            Me.TextBoxOmschrijving.Clear()
        End If
    End Sub

End Class
