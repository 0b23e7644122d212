' Edits one apartment record chosen in the list form. On load it copies the six cells of that
' grid's current row into text boxes. The change button checks the input, rebuilds the register
' name and backs up both files. It then places a parameterised UPDATE keyed on the index number in
' the shared sqlcmdtext and passes the values on. Failures come back through the shared flags
' bu_ok and querie_ok.
Imports System.Data.SqlServerCe
Public Class FormAppartementenWijzigen
    Private Sub FormAppartementenWijzigen_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Cells are read by position 0 to 5, so the grid's column order must match, and the list
        ' form must have a current row or this fails.
        TextBoxIndex.Text = FormAppartementenLijst.DataGridView1.CurrentRow.Cells(0).Value.ToString
        TextBoxNaam.Text = FormAppartementenLijst.DataGridView1.CurrentRow.Cells(1).Value.ToString
        TextBoxBestemming.Text = FormAppartementenLijst.DataGridView1.CurrentRow.Cells(2).Value.ToString
        TextBoxStemmen.Text = FormAppartementenLijst.DataGridView1.CurrentRow.Cells(3).Value.ToString
        TextBoxBreukdeel.Text = FormAppartementenLijst.DataGridView1.CurrentRow.Cells(4).Value.ToString
        TextBoxRegisternaam.Text = FormAppartementenLijst.DataGridView1.CurrentRow.Cells(5).Value.ToString
    End Sub

    Private Sub ButtonWijzigen_Click(sender As System.Object, e As System.EventArgs) Handles ButtonWijzigen.Click
        calling_routine = "FormAppartementenWijzigen-Wijzigen"
        Dim bestemming As String
        Dim breuk As Integer
        Dim naam As String
        Dim index As String
        Dim registernaam As String
        Dim stemmen As Integer
        Dim ongeldig As Boolean
        ' The register name is not checked because it is always rebuilt from the other fields
        ' below.
        ongeldig = TextBoxIndex.Text = "" Or TextBoxNaam.Text = "" Or TextBoxBestemming.Text = "" Or TextBoxStemmen.Text = "" _
        Or TextBoxBreukdeel.Text = ""
        If ongeldig Then
            MsgBox("Niet alle gegevens zijn ingevoerd!")
            Exit Sub
        Else
            ' Both are stored as whole numbers, so a fraction or a value beyond Integer is refused.
            ongeldig = Not Integer.TryParse(TextBoxBreukdeel.Text, Nothing) Or Not Integer.TryParse(TextBoxStemmen.Text, Nothing)
            If ongeldig Then
                MsgBox("Breukdeel en stemmen kunnen alleen een numerieke waarde hebben!")
                Exit Sub
            Else
                ' For example index "12", name "Jansen" and use "Woning" give "12 - Jansen -
                ' Woning", replacing anything typed into that box.
                TextBoxRegisternaam.Text = TextBoxIndex.Text + " - " + TextBoxNaam.Text + " - " + TextBoxBestemming.Text
                Call backup_boekjaar()
                Call backup_vve()
                ' No update runs unless both backups succeeded, and bu_ok is set back to True
                ' before leaving so the next attempt starts from the passing state.
                If bu_ok = False Then
                    MsgBox("Er kan geen backup van de bestanden gemaakt worden! Bewerking wordt afgebroken.")
                    bu_ok = True
                    Exit Sub
                End If
                ' Parameters @0 to @5 correspond to index, name, use, votes, share and register
                ' name.
                sqlcmdtext = "UPDATE VvEAppartementen SET Naam = @1, Bestemming = @2, Stemmen = @3, Breukdeel = @4, Registernaam = @5 WHERE Indexnummer = @0"
                naam = TextBoxNaam.Text
                bestemming = TextBoxBestemming.Text
                stemmen = CInt(TextBoxStemmen.Text)
                breuk = CInt(TextBoxBreukdeel.Text)
                registernaam = TextBoxRegisternaam.Text
                index = TextBoxIndex.Text
                Call insert_update_vveappartementen(index, naam, bestemming, stemmen, breuk, registernaam)
                Call check_result()
                ' Both flags are reset to True before leaving, so the success message appears only
                ' when the query succeeded.
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                    Exit Sub
                End If
                MsgBox("Wijziging is verwerkt.")
            End If
        End If
    End Sub

    Private Sub ButtonSluiten_Click(sender As System.Object, e As System.EventArgs) Handles ButtonSluiten.Click
        Me.Close()
    End Sub

End Class
