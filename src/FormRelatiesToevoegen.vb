Public Class FormRelatiesToevoegen

    ''' <summary>
    ''' Set to False by insert_relatie when nothing is written (input rejected or no backup). The
    ''' click handler reads it and sets it back to True.
    ''' </summary>
    Dim invoer As Boolean = True

    Private Sub ButtonToevoegen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonToevoegen.Click

        ' Built before the insert because insert_relatie stores this text as CompositNaam, the name
        ' the other tables keep. Example: Berg, van den, J. gives "Berg, J. van den".
        TextBoxCompositNaam.Text = TextBoxNaam.Text
        If Trim(TextBoxVoorletters.Text & " " & TextBoxTussenvoegsel.Text) <> "" Then
            TextBoxCompositNaam.Text = TextBoxNaam.Text & ", " & Trim(TextBoxVoorletters.Text & " " & TextBoxTussenvoegsel.Text)
        End If

        insert_relatie()

        ' Nothing written: reset the flag for the next click and show no confirmation.
        If invoer = False Then
            invoer = True
        Else
            check_result()

            If querie_ok = False Then
                ' Reset both shared flags so the next attempt is not blocked.
                querie_ok = True
                bu_ok = True
            Else
                MsgBox("Relatie is toegevoegd aan het bestand.")
            End If
        End If

    End Sub

    Private Sub insert_relatie()
        calling_routine = "FormRelatiesToevoegen-insert_relatie"
        'invoer relatie.

        ' The letters need the addressee, salutation and address; voorletters, tussenvoegsel,
        ' the second addressee line and the bank account may stay empty.
        If TextBoxNaam.Text = "" Or TextBoxNaamAan1.Text = "" Or TextBoxAanhef.Text = "" Or TextBoxAdres.Text = "" Or _
            TextBoxPostcode.Text = "" Or TextBoxWoonplaats.Text = "" Or ComboBoxCategorie.Text = "" Then

            MsgBox("Niet alle gegevens zijn ingevoerd!")
            invoer = False
            Exit Sub

        End If

        backup_boekjaar()
        backup_vve()

        If bu_ok = False Then
            MsgBox("Er kan geen backup van de bestanden gemaakt worden! Bewerking wordt afgebroken.")
            ' Reset so the next attempt tries the backup again; nothing was written.
            bu_ok = True
            invoer = False
            Exit Sub
        End If

        Try
            ' Relatienummer is given by the database. Empty boxes are written as "", never NULL,
            ' because the letters assign these columns to String.
            sqlcmdtext = "INSERT INTO Relaties (Naam, Tussenvoegsel, Voorletters, Adres, Postcode, Woonplaats, Categorie, Debiteur, Crediteur, BankGiro, AutoIncasso, CompositNaam, NaamAan1, NaamAan2, Aanhef) " & _
                "VALUES (@0, @1, @2, @3, @4, @5, @6, @7, @8, @9, @10, @11, @12, @13, @14)"
            Dim params() As Object = {TextBoxNaam.Text, TextBoxTussenvoegsel.Text, TextBoxVoorletters.Text, TextBoxAdres.Text, _
                TextBoxPostcode.Text, TextBoxWoonplaats.Text, ComboBoxCategorie.Text, IIf(CheckBoxDebiteur.Checked, "ja", "nee"), _
                IIf(CheckBoxCrediteur.Checked, "ja", "nee"), TextBoxBankGiro.Text, IIf(CheckBoxAutoIncasso.Checked, "ja", "nee"), _
                TextBoxCompositNaam.Text, TextBoxNaamAan1.Text, TextBoxNaamAan2.Text, TextBoxAanhef.Text}

            GetConnectionVVE()
            data.UpdateTableVVE(sqlcmdtext, params)

        Catch ex As Exception
            MsgBox("Fout: - " & Err.Number & " - " & calling_routine)
            MsgBox(ex.Message)
            querie_ok = False
        Finally
            connVVE.Close()
        End Try

    End Sub

    Private Sub ButtonSluiten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSluiten.Click
        Me.Close()
    End Sub

    Private Sub FormRelatiesToevoegen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TextBoxCompositNaam.Text = ""
    End Sub

End Class
