' Shows and saves the general record kept in the VvEAlgemeen table. On load, getAlgemeen copies
' the first row's columns into the text boxes and records whether a row existed. Saving validates
' three numeric fields, then either backs up and updates the stored row or inserts a new one, and
' reloads the form afterwards. Every database step talks through shared variables not declared in
' this class: the SQL in sqlcmdtext, the routine name in calling_routine, and the querie_ok and
' bu_ok flags, which callers set back to True after a failure.
Imports WindowsApplication1.ModuleQueries
Public Class DialogVVEAlgemeen

#Region "Variables"
    Dim TotaalStemmen As Integer
    Dim TotaalBreukdelen As Integer
    Dim AkteNaam As String
    Dim CorrespNaam As String
    Dim AdresSecr As String
    Dim Postcode As String
    Dim Plaats As String
    Dim Kadaster As String
    Dim Modelreglement As String
    Dim KVKnummer As String
    Dim Licentie As String
    Dim Telefoonummer As String
    Dim Email As String
    ''' <summary>
    ''' Decides between UPDATE and INSERT on save; it turns True only once getAlgemeen has found a
    ''' row.
    ''' </summary>
    Dim updateTableAlgemeen As Boolean = False
#End Region


    Private Sub DialogVVEAlgemeen_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        getAlgemeen()
    End Sub


    Private Sub getAlgemeen()

        ' The shared routine name is appended to error messages, so each database method sets it
        ' before running a query.
        calling_routine = "DialogVVEAlgemeen-getAlgemeen"

        sqlcmdtext = "SELECT * FROM VvEAlgemeen"
        DBtabel = "VvEAlgemeen"

        select_vve_record()
        If querie_ok = False Then
            MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
            ' The flag is shared, so it is put back to True here; otherwise the next query would
            ' look failed before it ran.
            querie_ok = True
            Exit Sub
        End If

        ' With an empty table the text boxes keep their contents and updateTableAlgemeen stays
        ' False, so the next save inserts a row.
        If dtVvEAlgemeen.Rows.Count = 0 Then Exit Sub
        updateTableAlgemeen = True
        ' Columns are read by position, so this order must follow the table's column order; column
        ' 10 is not loaded into any text box.
        Naam_volgens_akteTextBox.Text = dtVvEAlgemeen.Rows(0)(0).ToString
        Correspondentie_naamTextBox.Text = dtVvEAlgemeen.Rows(0)(1).ToString
        Adres_secretariaatTextBox.Text = dtVvEAlgemeen.Rows(0)(2).ToString
        TextBoxPostcode.Text = dtVvEAlgemeen.Rows(0)(3).ToString
        TextBoxPlaats.Text = dtVvEAlgemeen.Rows(0)(4).ToString
        Kadastrale_aanduidingTextBox.Text = dtVvEAlgemeen.Rows(0)(5).ToString
        ModelreglementTextBox.Text = dtVvEAlgemeen.Rows(0)(6).ToString
        KVK_nummerTextBox.Text = dtVvEAlgemeen.Rows(0)(7).ToString
        Totaal_stemmenTextBox.Text = dtVvEAlgemeen.Rows(0)(8).ToString
        Totaal_breukdeelTextBox.Text = dtVvEAlgemeen.Rows(0)(9).ToString

        TextBoxTelefoon.Text = dtVvEAlgemeen.Rows(0)(11).ToString
        TextBoxEmail.Text = dtVvEAlgemeen.Rows(0)(12).ToString

    End Sub

    Private Sub Opslaan_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Opslaan_Button.Click

        ' These three fields are required; the other text boxes may be left empty.
        If KVK_nummerTextBox.Text = "" Or _
            Totaal_breukdeelTextBox.Text = "" Or _
            Totaal_stemmenTextBox.Text = "" Then
            MsgBox("Niet alle gegevens zijn ingevoerd!")
            Exit Sub
        End If

        If Not IsNumeric(Totaal_breukdeelTextBox.Text) _
        Or Not IsNumeric(Totaal_stemmenTextBox.Text) Or Not IsNumeric(KVK_nummerTextBox.Text) Then
            MsgBox("KvK nummer, Totaal breukdeel en Totaal stemmen kunnen alleen een numerieke waarde hebben!")
            Exit Sub
        End If

        ' The text is converted to a number for comparison, so "000" or "0.0" also counts as zero
        ' and is rejected.
        If KVK_nummerTextBox.Text = 0 Or
            Totaal_breukdeelTextBox.Text = 0 Or
            Totaal_stemmenTextBox.Text = 0 Then
            MsgBox("Niet alle gegevens zijn ingevoerd!")
            Exit Sub
        End If

        ' The update path fails on either a query error or a backup error. The insert path checks
        ' only querie_ok, because insertAlgemeen makes no backup.
        If updateTableAlgemeen = True Then
            updateAlgemeen()
            check_result()
            If querie_ok = False Or bu_ok = False Then
                querie_ok = True
                bu_ok = True
                Exit Sub
            Else
                MsgBox("Wijzigingen zijn opgeslagen.")
                ' The reload sets calling_routine to the getAlgemeen name, so the message below
                ' reports that routine rather than the save.
                getAlgemeen()
                If querie_ok = False Then
                    MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
                    querie_ok = True
                    Exit Sub
                End If
            End If
        Else
            insertAlgemeen()
            check_result()
            If querie_ok = False Then
                querie_ok = True
                bu_ok = True
                Exit Sub
            Else
                MsgBox("Nieuwe gegevens zijn opgeslagen.")
                getAlgemeen()
                If querie_ok = False Then
                    MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
                    querie_ok = True
                    Exit Sub
                End If
            End If
        End If

    End Sub


    Private Sub updateAlgemeen()
        calling_routine = "DialogVVEAlgemeen-updateAlgemeen"

        ' Both backups run before anything is written, and only the update path makes them.
        backup_boekjaar()
        backup_vve()
        ' If the backup fails, nothing is written; bu_ok stays False for Opslaan_Button_Click, which
        ' resets it so the next attempt starts clean.
        If Not bu_ok Then
            MsgBox("Er kan geen backup van de bestanden gemaakt worden! Bewerking wordt afgebroken.")
            Exit Sub
        End If

        ' Placeholder numbers match the argument positions of insert_update_vvealgemeen. Position
        ' 10 is Licentie, which this statement does not use, so the numbering jumps from @9 to
        ' @11.
        sqlcmdtext = "UPDATE VvEAlgemeen " & _
            "SET AkteNaam = @0, CorrespNaam = @1, AdresSecr = @2, Postcode = @3, " & _
                    "Plaats = @4, Kadaster = @5, Modelreglement = @6, KVKnummer = @7, " & _
                    "TotaalStemmen = @8, TotaalBreukdelen = @9, " & _
                    "Telefoonummer = @11, Email = @12"

        AkteNaam = Naam_volgens_akteTextBox.Text
        CorrespNaam = Correspondentie_naamTextBox.Text
        AdresSecr = Adres_secretariaatTextBox.Text
        Postcode = TextBoxPostcode.Text
        Plaats = TextBoxPlaats.Text
        Kadaster = Kadastrale_aanduidingTextBox.Text
        Modelreglement = ModelreglementTextBox.Text
        KVKnummer = KVK_nummerTextBox.Text
        ' The Integer fields take the text through implicit conversion, so "12.7" is stored as 13;
        ' the checks in Opslaan_Button_Click have already rejected empty or non-numeric input.
        TotaalStemmen = Totaal_stemmenTextBox.Text
        TotaalBreukdelen = Totaal_breukdeelTextBox.Text
        Telefoonummer = TextBoxTelefoon.Text
        Email = TextBoxEmail.Text

        insert_update_vvealgemeen(AkteNaam, CorrespNaam, AdresSecr, Postcode, Plaats, _
                                  Kadaster, Modelreglement, KVKnummer, _
                                  TotaalStemmen, TotaalBreukdelen, Licentie, _
                                  Telefoonummer, Email)

    End Sub

    Private Sub insertAlgemeen()
        calling_routine = "DialogVVEAlgemeen-insertAlgemeen"

        ' The column list uses the same @-numbering as the UPDATE, so a single helper call with
        ' the same argument order serves both statements.
        sqlcmdtext = "INSERT INTO VvEAlgemeen " & _
            "(AkteNaam, CorrespNaam, AdresSecr, Postcode, Plaats, Kadaster, " & _
            "Modelreglement, KVKnummer, TotaalStemmen, TotaalBreukdelen, " & _
            "Telefoonummer, Email) " & _
            "VALUES (@0, @1, @2, @3, @4, @5, @6, @7, @8, @9, @11, @12)"

        AkteNaam = Naam_volgens_akteTextBox.Text
        CorrespNaam = Correspondentie_naamTextBox.Text
        AdresSecr = Adres_secretariaatTextBox.Text
        Postcode = TextBoxPostcode.Text
        Plaats = TextBoxPlaats.Text
        Kadaster = Kadastrale_aanduidingTextBox.Text
        Modelreglement = ModelreglementTextBox.Text
        KVKnummer = KVK_nummerTextBox.Text
        TotaalStemmen = Totaal_stemmenTextBox.Text
        TotaalBreukdelen = Totaal_breukdeelTextBox.Text
        Telefoonummer = TextBoxTelefoon.Text
        Email = TextBoxEmail.Text

        insert_update_vvealgemeen(AkteNaam, CorrespNaam, AdresSecr, Postcode, Plaats, _
                                  Kadaster, Modelreglement, KVKnummer, _
                                  TotaalStemmen, TotaalBreukdelen, Licentie, _
                                  Telefoonummer, Email)
    End Sub

    Private Sub Sluiten_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Sluiten_Button.Click
        ' Closing writes nothing, so edits in the text boxes are lost unless Opslaan was pressed
        ' first.
        Me.Close()
    End Sub

End Class
