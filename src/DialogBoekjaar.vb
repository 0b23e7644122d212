Public Class DialogBoekjaar
    Dim Boekjaar As String
    Dim Ingangsdatum As String
    Dim Looptijd As String
    Dim Status As String
    Dim Datum As String
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub ButtonOpslaan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOpslaan.Click
        'Controle op gekozen ingangsdatum is gelijk aan vandaag's datum
        If IngangsdatumDateTimePicker.Value = Today Then
            ' Load sets the picker to today, so this question appears whenever the date was left
            ' unchanged. Answering No returns without saving.
            If MessageBox.Show("Hebt u de juiste ingangsdatum ingesteld?", "Ingangsdatum", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.No Then

                Exit Sub
            End If
        End If

        'Controle of boekjaar en ingangsdatum bij elkaar passen
        Dim JaarCon As Decimal = NumericUpDownBoekjaar.Value
        ' The checks read fixed positions of the picker text and depend on CustomFormat
        ' "dd-MM-yyyy": characters 6 to 9 are the year and 0 to 1 the day. For 01-07-2010 with
        ' year 2010 both checks pass. Changing the format breaks both checks.
        If JaarCon.ToString <> IngangsdatumDateTimePicker.Text.Substring(6, 4) Then
            MsgBox("De ingangsdatum valt buiten het gekozen boekjaar!")
        ElseIf IngangsdatumDateTimePicker.Text.Substring(0, 2) <> "01" Then
            MsgBox("Kies de juiste ingangsdatum!" & vbCrLf & "Het boekjaar moet starten op de eerste dag van een maand.")
        Else
            JaarCon = NumericUpDownBoekjaar.Value
            If JaarCon.ToString = "" Then
                MsgBox("Er is geen boekjaar gekozen!")
            ElseIf Not IsNumeric(LooptijdComboBox.Text) Then
                MsgBox("Selecteer een looptijd voor het boekjaar!")
            ElseIf IO.File.Exists(Application.StartupPath & "\AppData\Data\" & NumericUpDownBoekjaar.Value & ".sdf") Then
                MsgBox("Dit boekjaar bestaat al!")
            Else
                calling_routine = "DialogBoekjaar-Opslaan"
                insert_boekjaar()
                ' insert_boekjaar shows its own error messages, so the dialog closes whether or
                ' not every step succeeded.
                Me.Close()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Steps run in a fixed order: year row, draft budget, file copy, backups, periods, ledger
    ''' schema, ledger accounts. Each failure stops the chain, and steps already done stay in place.
    ''' </summary>
    Private Sub insert_boekjaar()
        'Nieuwe boekjaar invoeren
        calling_routine = "DialogBoekjaar-insert_boekjaar"
        sqlcmdtext = "INSERT INTO Boekjaren (Boekjaar, Ingangsdatum, Looptijd, Status) VALUES (@0, @1, @2, @3)"
        Boekjaar = NumericUpDownBoekjaar.Value.ToString
        Ingangsdatum = IngangsdatumDateTimePicker.Text
        Looptijd = LooptijdComboBox.Text
        Status = "Lopend (actief)"
        insert_update_boekjaren(Boekjaar, Ingangsdatum, Looptijd, Status)
        ' querie_ok is shared state, so it is set back to True before leaving. Otherwise the next
        ' save would start out marked as failed.
        If querie_ok = False Then
            querie_ok = True
            MsgBox("Er is een fout opgetreden bij het opslaan van de boekjaar gegevens. De bewerking wordt afgebroken.")
            Exit Sub
        Else
            'Begroting invoeren
            sqlcmdtext = "INSERT INTO Begrotingen (Boekjaar, Status) VALUES (@0, @1)"
            Status = "Voorlopig"
            insert_update_begrotingen(Boekjaar, Status, Datum)
            If querie_ok = False Then
                querie_ok = True
                MsgBox("Er is een fout opgetreden bij het opslaan van de boekjaar gegevens. De bewerking wordt afgebroken.")
                Exit Sub
            Else
                ' Hier wordt het bestand Boekjaar.sdf uit de DataNieuw directory gekopieerd naar de Data directory
                ' onder de naam van het nieuwe boekjaar (b.v. 2010.sdf)
                Try
                    ' The copy runs only after both rows are stored. For year 2010 the target is
                    ' AppData\Data\2010.sdf.
                    FileSystem.FileCopy(Application.StartupPath & "\AppData\DataNieuw\Boekjaar.sdf", Application.StartupPath & "\AppData\Data\" & NumericUpDownBoekjaar.Value & ".sdf")
                Catch ex As Exception
                    MsgBox("Er is een fout opgetreden bij het aanmaken van het nieuwe boekjaar!")
                    MsgBox("Fout: " & Err.Number & " - " & calling_routine)
                    MsgBox(ex.Message)
                    Exit Sub
                End Try
                'Backup maken van de bestanden van het boekjaar en het VVE bestand
                backup_boekjaar()
                backup_vve()
                If bu_ok = False Then
                    MsgBox("Er kan geen backup van de bestanden gemaakt worden! Bewerking wordt afgebroken.")
                    bu_ok = True
                    Exit Sub
                End If
                ' Nu kunnen de tabellen van het .sdf bestand voor het nieuwe boekjaar gevuld worden
                ProlongatieTabel()
                check_result()
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                    Exit Sub
                End If
                ' This must run before add_GBrekeningen, because it fills dtGrootboekschema, which
                ' that step reads.
                LaadGBSchema()
                check_result()
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                    Exit Sub
                End If
                add_GBrekeningen()
                check_result()
                If querie_ok = False Then
                    querie_ok = True
                    bu_ok = True
                    Exit Sub
                End If
            End If
        End If
    End Sub
    Private Sub ProlongatieTabel()
        ' ***************************************************************************
        ' Deze sub wordt als eerste uitgevoerd in het proces van het vullen van het nieuwe boekjaar
        ' Het vullen van de prolongatie-tabel kan namelijk hier pas gedaan worden
        ' In de volgende subs is eerst de grootboekschema-tabel nodig
        ' ***************************************************************************
        calling_routine = "DialogBoekjaar-ProlongatieTabel"
        GetConnectionNieuwBoekjaar()
        'Sla de Ingangsdatum Van het nieuwe boekjaar op in een string variabele
        Dim Ingangsdatum As String = IngangsdatumDateTimePicker.Text
        'De looptijd van de gekozen periode wordt opgehaald uit het aanmaken nieuw boekjaarformulier
        Dim Looptijd As Integer = LooptijdComboBox.Text
        Dim MaandText As String = ""
        Dim MaandInt As Integer
        'Vastleggen ingangsdatum (maand) in een variabele van het getal type
        MaandInt = CInt(Ingangsdatum.Substring(3, 2))
        'Ingangsdatum wordt voor alle perioden van het boekjaar -die in de prolongatiedatabase behoren te staan- beschreven
        For teller As Integer = 1 To Looptijd
            ' A single subtraction is enough while Looptijd stays within the 1 to 12 list.
            ' Starting in November with 4 months gives november, december, januari, februari.
            If MaandInt > 12 Then MaandInt = MaandInt - 12
            Select Case MaandInt
                Case 1
                    MaandText = "januari"
                Case 2
                    MaandText = "februari"
                Case 3
                    MaandText = "maart"
                Case 4
                    MaandText = "april"
                Case 5
                    MaandText = "mei"
                Case 6
                    MaandText = "juni"
                Case 7
                    MaandText = "juli"
                Case 8
                    MaandText = "augustus"
                Case 9
                    MaandText = "september"
                Case 10
                    MaandText = "oktober"
                Case 11
                    MaandText = "november"
                Case 12
                    MaandText = "december"
            End Select
            Try
                data.UpdateTableBoekjaar("INSERT INTO Prolongatie (Maand, Status) VALUES (@0, @1)", New Object() {MaandText, "Open"})
            Catch ex As Exception
                MsgBox("Fout: " & Err.Number & " - " & calling_routine)
                MsgBox(ex.Message)
                querie_ok = False
                connBoekjaar.Close()
            End Try
            MaandInt = MaandInt + 1
        Next
        connBoekjaar.Close()
    End Sub

    Private Sub LaadGBSchema()
        calling_routine = "DialogBoekjaar-LaadGBSchema"
        Try
            sqlcmdtext = "SELECT * FROM Grootboekschema"
            GetConnectionVVE()
            dtGrootboekschema = data.GetTableVVE(sqlcmdtext)
        Catch ex As Exception
            MsgBox("Fout: " & Err.Number & " - " & calling_routine)
            MsgBox(ex.Message)
            querie_ok = False
            Exit Sub
        Finally
            ' The VVE connection is closed on success as well as on failure.
            connVVE.Close()
        End Try
    End Sub
    Private Sub add_GBrekeningen()
        calling_routine = "DialogBoekjaar-add_GBrekeningen"
        GetConnectionNieuwBoekjaar()
        'Grootboekrekeningen van het grootboekschema in het nieuwe boekjaar invoeren
        Try
            Dim dr As DataRow
            For Each dr In dtGrootboekschema.Rows
                sqlcmdtext = "INSERT INTO GBRekeningen (Rekeningnummer, Omschrijving, TotaalDebet, TotaalCredit, SoortRekening, Saldo) VALUES (@0, @1, @2, @3, @4, @5)"
                Try
                    ' Schema columns 0, 1 and 2 map to Rekeningnummer, Omschrijving and
                    ' SoortRekening. Both totals and the balance start at 0.
                    data.UpdateTableBoekjaar(sqlcmdtext, New Object() {dr.Item(0), dr.Item(1), 0, 0, dr.Item(2), 0})
                Catch ex As Exception When Err.Number = 5
                    querie_ok = False
                    Continue For
                End Try
            Next

            ' This message appears only when every schema row has been stored.
            If querie_ok Then MsgBox("Gegevens zijn opgeslagen en bestanden voor het nieuwe boekjaar zijn aangemaakt.")
        Catch ex As Exception
            MsgBox("Fout: - " & Err.Number & " - " & calling_routine)
            MsgBox(ex.Message)
            querie_ok = False
            Exit Sub
        Finally
            connBoekjaar.Close()
        End Try
    End Sub

    Private Sub DialogBoekjaar_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        IngangsdatumDateTimePicker.Value = Today
    End Sub

End Class
