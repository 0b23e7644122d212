''' <summary>
''' Shows or edits one relation picked in FormRelatieOverzicht's grid. Load copies the current row's
''' cells into the controls and makes them read-only when the overview's Inzien flag is set.
''' ButtonWijzigen checks the required fields, rebuilds CompositNaam, backs up both data files and
''' then updates the row by its Relatienummer. The shared flags bu_ok and querie_ok carry the
''' outcome of the backup and the query, and both are set back to True after a failure.
''' </summary>
Public Class FormRelatieWijzigen
    Private Sub FormRelatieWijzigen_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Requires a selected row in the overview. Its grid shows a sorted view, so the cells of the
        ' current row are read, by the column positions of Relaties.
        With FormRelatieOverzicht.RelatiesDataGridView.CurrentRow
            ' The update below sets only the fields loaded here, so the relation's other columns
            ' keep their stored values.
            TextBoxRelatienummer.Text = .Cells(0).Value.ToString
            TextBoxNaam.Text = .Cells(1).Value.ToString
            TextBoxTussenvoegsel.Text = .Cells(2).Value.ToString
            TextBoxVoorletters.Text = .Cells(3).Value.ToString
            TextBoxAdres.Text = .Cells(5).Value.ToString
            TextBoxPostcode.Text = .Cells(6).Value.ToString
            TextBoxWoonplaats.Text = .Cells(7).Value.ToString
            ComboBoxCategorie.Text = .Cells(8).Value.ToString
            ' Only the exact text ja checks a box; the update writes ja or nee back, so the two
            ' agree.
            CheckBoxDebiteur.Checked = (.Cells(9).Value.ToString = "ja")
            CheckBoxCrediteur.Checked = (.Cells(10).Value.ToString = "ja")
            TextBoxBankGiro.Text = .Cells(11).Value.ToString
            CheckBoxAutoIncasso.Checked = (.Cells(12).Value.ToString = "ja")
            ' Shown as stored; on save it is rebuilt from the name fields.
            TextBoxCompositNaam.Text = .Cells(52).Value.ToString
            TextBoxNaamAan1.Text = .Cells(53).Value.ToString
            TextBoxNaamAan2.Text = .Cells(54).Value.ToString
            TextBoxAanhef.Text = .Cells(55).Value.ToString
        End With

        ' Details (Inzien) only shows the relation: nothing can be changed or saved. The same
        ' instance opens again from Wijzigen, so both states are set each time.
        Dim inzien As Boolean = FormRelatieOverzicht.Inzien
        ' The number and CompositNaam boxes are left out of this list, so their ReadOnly setting
        ' is not changed here.
        For Each tb As TextBox In {TextBoxNaam, TextBoxTussenvoegsel, TextBoxVoorletters, TextBoxNaamAan1, TextBoxNaamAan2, _
            TextBoxAanhef, TextBoxAdres, TextBoxPostcode, TextBoxWoonplaats, TextBoxBankGiro}
            tb.ReadOnly = inzien
        Next
        ComboBoxCategorie.Enabled = Not inzien
        CheckBoxDebiteur.Enabled = Not inzien
        CheckBoxCrediteur.Enabled = Not inzien
        CheckBoxAutoIncasso.Enabled = Not inzien
        ButtonWijzigen.Visible = Not inzien
        If inzien Then
            Me.Text = "Admin. - Relatie Details"
        Else
            Me.Text = "Admin. - Relatie Wijzigen"
        End If
    End Sub

    Private Sub ButtonWijzigen_Click(sender As System.Object, e As System.EventArgs) Handles ButtonWijzigen.Click
        calling_routine = "FormRelatieWijzigen-Wijzigen"

        If TextBoxNaam.Text = "" Or TextBoxNaamAan1.Text = "" Or TextBoxAanhef.Text = "" Or TextBoxAdres.Text = "" Or _
            TextBoxPostcode.Text = "" Or TextBoxWoonplaats.Text = "" Or ComboBoxCategorie.Text = "" Then
            MsgBox("Niet alle gegevens zijn ingevoerd!")
            Exit Sub
        End If

        ' For example "Berg, J. van den", as FormRelatiesToevoegen builds it.
        TextBoxCompositNaam.Text = TextBoxNaam.Text
        ' With only Voorletters "J." this gives "Berg, J."; with both name parts empty the name
        ' stays "Berg" alone.
        If Trim(TextBoxVoorletters.Text & " " & TextBoxTussenvoegsel.Text) <> "" Then
            TextBoxCompositNaam.Text = TextBoxNaam.Text & ", " & Trim(TextBoxVoorletters.Text & " " & TextBoxTussenvoegsel.Text)
        End If

        ' Both files are backed up before anything is written; a failed backup stops the update.
        Call backup_boekjaar()
        Call backup_vve()
        If bu_ok = False Then
            MsgBox("Er kan geen backup van de bestanden gemaakt worden! Bewerking wordt afgebroken.")
            ' Reset so a later click does not inherit this failure.
            bu_ok = True
            Exit Sub
        End If

        Try
            sqlcmdtext = "UPDATE Relaties SET Naam = @1, Tussenvoegsel = @2, Voorletters = @3, Adres = @4, Postcode = @5, Woonplaats = @6, " & _
                "Categorie = @7, Debiteur = @8, Crediteur = @9, BankGiro = @10, AutoIncasso = @11, CompositNaam = @12, NaamAan1 = @13, " & _
                "NaamAan2 = @14, Aanhef = @15 WHERE Relatienummer = @0"
            ' The number comes first as @0 to match the WHERE clause; CInt throws on a non-numeric
            ' number, which the Catch reports.
            Dim params() As Object = {CInt(TextBoxRelatienummer.Text), TextBoxNaam.Text, TextBoxTussenvoegsel.Text, TextBoxVoorletters.Text, _
                TextBoxAdres.Text, TextBoxPostcode.Text, TextBoxWoonplaats.Text, ComboBoxCategorie.Text, IIf(CheckBoxDebiteur.Checked, "ja", "nee"), _
                IIf(CheckBoxCrediteur.Checked, "ja", "nee"), TextBoxBankGiro.Text, IIf(CheckBoxAutoIncasso.Checked, "ja", "nee"), _
                TextBoxCompositNaam.Text, TextBoxNaamAan1.Text, TextBoxNaamAan2.Text, TextBoxAanhef.Text}

            GetConnectionVVE()
            data.UpdateTableVVE(sqlcmdtext, params)

        Catch ex As Exception
            MsgBox("Fout: - " & Err.Number & " - " & calling_routine)
            MsgBox(ex.Message)
            querie_ok = False
        Finally
            ' The connection is closed both on success and on error.
            connVVE.Close()
        End Try

        Call check_result()
        ' The Catch sets querie_ok to False, so a failed update skips the confirmation.
        If querie_ok = False Then
            ' Reset both flags so the next attempt starts clean.
            querie_ok = True
            bu_ok = True
            Exit Sub
        End If
        MsgBox("Wijziging is verwerkt.")
    End Sub

    Private Sub ButtonSluiten_Click(sender As System.Object, e As System.EventArgs) Handles ButtonSluiten.Click
        Me.Close()
    End Sub

End Class
