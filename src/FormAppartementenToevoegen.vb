''' <summary>
''' Adds an apartment row to the VvEAppartementen table from the form's text boxes. The click
''' handler first builds a register name from the index, name and destination, then calls
''' insert_appartement. That method checks the input, runs both backups and passes the six values to
''' insert_update_vveappartementen. A rejection comes back through invoer; after an insert that got
''' through, check_result runs and querie_ok decides whether the success message appears. Each flag
''' found False is set back to True, so the next click starts fresh.
''' </summary>
Public Class FormAppartementenToevoegen

    ''' <summary>
    ''' Set to False by insert_appartement when the input is rejected or the backup fails. The
    ''' click handler reads it and sets it back to True.
    ''' </summary>
    Dim invoer As Boolean = True

    Private Sub ButtonToevoegen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonToevoegen.Click

        ' This is built before any check, so it is filled even when the input is later refused;
        ' for example "12", "Jansen" and "Woning" give "12 - Jansen - Woning".
        TextBoxRegisternaam.Text = TextBoxIndex.Text & " - " & TextBoxNaam.Text & " - " & TextBoxBestemming.Text

        insert_appartement()

        If invoer = False Then
            invoer = True
        Else
            check_result()

            ' Both shared flags are set back to True here, so a failed query does not block the
            ' next attempt.
            If querie_ok = False Then
                querie_ok = True
                bu_ok = True
            Else
                MsgBox("Appartement index is toegevoegd aan het bestand.")
            End If
        End If

    End Sub

    Private Sub insert_appartement()
        calling_routine = "FormAppartementenToevoegen-insert_appartement"
        'invoer appartement.

        If TextBoxIndex.Text = "" Or TextBoxNaam.Text = "" Or TextBoxBestemming.Text = "" Or _
            TextBoxStemmen.Text = "" Or TextBoxBreukdeel.Text = "" Then

            MsgBox("Niet alle gegevens zijn ingevoerd!")
            invoer = False
            Exit Sub

        End If

        ' Both are stored as whole numbers, so a fraction or a value beyond Integer is refused.
        If Not Integer.TryParse(TextBoxBreukdeel.Text, Nothing) Or Not Integer.TryParse(TextBoxStemmen.Text, Nothing) Then
            MsgBox("Breukdeel en stemmen kunnen alleen een numerieke waarde hebben!")
            invoer = False
            Exit Sub
        End If

        ' A failure in either backup is only seen through bu_ok, which is read after both have run
        ' and before any insert is attempted.
        backup_boekjaar()
        backup_vve()

        If bu_ok = False Then
            MsgBox("Er kan geen backup van de bestanden gemaakt worden! Bewerking wordt afgebroken.")
            bu_ok = True
            invoer = False
            Exit Sub
        End If

        sqlcmdtext = "INSERT INTO VvEAppartementen (Indexnummer, Naam, Bestemming, Stemmen, Breukdeel, Registernaam) VALUES (@0, @1, @2, @3, @4, @5)"

        Dim i_nummer As String = TextBoxIndex.Text
        Dim naam As String = TextBoxNaam.Text
        Dim bestemming As String = TextBoxBestemming.Text
        ' The String-to-Integer conversions rely on the TryParse checks above having passed.
        Dim stemmen As Integer = TextBoxStemmen.Text
        Dim breukdeel As Integer = TextBoxBreukdeel.Text
        Dim registernaam As String = TextBoxRegisternaam.Text

        ' The values go in the same order as the @0 to @5 placeholders in sqlcmdtext.
        insert_update_vveappartementen(i_nummer, naam, bestemming, stemmen, breukdeel, registernaam)

    End Sub

    Private Sub ButtonSluiten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSluiten.Click
        Me.Close()
    End Sub

    Private Sub FormAppartementenToevoegen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The register name is cleared on load because only the click handler fills it.
        TextBoxRegisternaam.Text = ""
    End Sub

End Class
