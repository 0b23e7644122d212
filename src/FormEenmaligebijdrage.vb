''' <summary>
''' Posts a one-off owners' contribution for a budget picked from the combo box, which lists only
''' budgets whose status is 'EenmaligD' or 'EenmaligGD'. On Verwerken it backs up both databases and
''' reads owners, contribution rows and ledger accounts into shared DataTables and counters. It then
''' writes one sales invoice per owner, a debit line on 1300 and a credit line on 8020 for each
''' invoice, adds the total to both accounts and marks the budget as processed. Each step reports
''' failure through the shared querie_ok flag and calling_routine. The order matters because every
''' posting step reads tables and counts filled by an earlier get_ routine.
''' </summary>
Public Class FormEenmaligebijdrage
    Dim recordcount As Integer
    Dim rowsGBR As Integer
    Dim aantalV As Integer
    Dim aantalE As Integer
    Dim aantalEM As Integer
    Dim totaalbedrag As Decimal
    ''' <summary>
    ''' Set once, when the form instance is created, and used as the date of every ledger line. A
    ''' form left open past midnight therefore still posts with the earlier date.
    ''' </summary>
    Dim datumF As String = Format(Today, "dd-MM-yyyy")
    ''' <summary>
    ''' Only get_GBR changes this, and it only ever sets it to True. Once account 8020 has been
    ''' found, the flag stays True for the life of the form.
    ''' </summary>
    Dim GBRok As Boolean = False
    Private Sub FormEenmaligebijdrage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Failures come back through the shared querie_ok flag. It is reset to True after the
        ' message so that later calls start from a clean state.
        begroting()

        If querie_ok = False Then
            MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
            querie_ok = True
            Exit Sub
        End If
    End Sub
    Private Sub begroting()
        ' Set first so that the caller's error message can name the routine that failed.
        calling_routine = "FormEenmaligebijdrage-begroting"
        Dim cnt As Integer

        Try
            ' Verwijder data uit combobox
            If ComboBoxBegroting.Items.Count <> 0 Then
                ' Clearing is needed because begroting runs again after each successful run.
                ' Without it the list would hold duplicates.
                ComboBoxBegroting.Items.Clear()
            End If

            ' Only computed budgets are listed: 'EenmaligD' by shares, 'EenmaligGD' in equal parts.
            ' update_status adds a 'B', so a processed budget no longer appears after the reload.
            sqlcmdtext = "SELECT * FROM Begrotingen WHERE Status = 'EenmaligD' OR Status = 'EenmaligGD'"
            ' Paired with connVVE.Close in the Finally block, which runs even on the Exit Sub
            ' inside Catch.
            GetConnectionVVE()

            dtBegrotingen = data.GetTableVVE(sqlcmdtext)

            ' Tabel bevat rijen
            If dtBegrotingen.Rows.Count <> 0 Then
                ' gevonden records naar form lezen
                For cnt = 0 To dtBegrotingen.Rows.Count - 1
                    ' Items are added in row order, so the combo index equals the dtBegrotingen
                    ' row index, which update_status relies on. The first column is the value
                    ' update_status later matches against Boekjaar.
                    ComboBoxBegroting.Items.Add(dtBegrotingen.Rows(cnt).Item(0))
                Next      ' tabel wordt uitgelezen
            End If
        Catch ex As Exception
            MsgBox("Fout: - " & Err.Number)
            MsgBox(ex.Message)
            querie_ok = False
            Exit Sub
        Finally
            connVVE.Close()
            ' The button stays disabled after every reload until the user picks a budget again.
            ButtonVerwerken.Enabled = False
        End Try
    End Sub
    Private Sub get_eenmaligebijdrage()
        calling_routine = "FormEenmaligebijdrage-get_eenmaligebijdrage"

        Try
            ' Contribution rows are selected by Betaaldatum equal to the selected budget text.
            ' Single quotes are doubled so the SQL literal stays valid.
            sqlcmdtext = "SELECT * FROM Eenmaligebijdrage WHERE Betaaldatum ='" & Replace(ComboBoxBegroting.Text, "'", "''") & "'"
            dtEenmaligebijdrage = data.GetTableBoekjaar(sqlcmdtext)
            ' aantalEM sets the bound of the inner loop in boek_verkoopfacturen.
            aantalEM = dtEenmaligebijdrage.Rows.Count
        Catch ex As Exception
            MsgBox("Fout: - " & Err.Number)
            MsgBox(ex.Message)
            querie_ok = False
            Exit Sub
        End Try
    End Sub
    Private Sub ComboBoxBegroting_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxBegroting.SelectedIndexChanged
        If ComboBoxBegroting.Items.Count <> 0 Then
            ButtonVerwerken.Enabled = True
        End If
    End Sub
    Private Sub get_eigenaren()
        calling_routine = "FormEenmaligebijdrage-get_eigenaren"

        Try
            ' boek_verkoopfacturen reads these columns by position: 0 name, 1 relation number, 2
            ' bank account, 3 auto-collection. Changing the column order here breaks it.
            sqlcmdtext = "SELECT CompositNaam, relatienummer, BankGiro, AutoIncasso FROM Relaties WHERE Categorie = 'App. Eigenaar' ORDER BY CompositNaam"
            GetConnectionVVE()
            dtRelaties = data.GetTableVVE(sqlcmdtext)
            aantalE = dtRelaties.Rows.Count
        Catch ex As Exception
            MsgBox("Fout: - " & Err.Number)
            MsgBox(ex.Message)
            querie_ok = False
            Exit Sub
        Finally
            connVVE.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Builds one invoice row per owner by summing every contribution row whose second column
    ''' equals the owner's name, then inserts each owner whose total is positive.
    ''' </summary>
    Private Sub boek_verkoopfacturen()
        Dim faktarray As Object(,)   ' Declareer een 2-dimensionale array.
        Dim myArayBoek As Object()   ' Declareer een 1-dimensionale array.

        calling_routine = "FormEenmaligebijdrage-boek_verkoopfacturen"

        Try
            ' Redim wordt gebruikt om de dimensies van de array te wijzigen.
            ReDim faktarray(aantalE, 6)

            For i = 0 To (aantalE - 1)

                For j = 0 To (aantalEM - 1)

                    If dtRelaties.Rows(i).Item(0) = dtEenmaligebijdrage.Rows(j).Item(1) Then
                        faktarray(i, 0) = dtRelaties.Rows(i).Item(0)
                        faktarray(i, 1) = ComboBoxBegroting.Text
                        faktarray(i, 2) = "Eenmalige bijdrage " & ComboBoxBegroting.Text
                        ' The first match adds to Nothing, which late-bound arithmetic treats as
                        ' 0. For example, rows of 150 and 250 for one owner give 400.
                        faktarray(i, 3) += dtEenmaligebijdrage.Rows(j).Item(2)
                        faktarray(i, 4) = dtRelaties.Rows(i).Item(1)
                        faktarray(i, 5) = dtRelaties.Rows(i).Item(3)
                        faktarray(i, 6) = dtRelaties.Rows(i).Item(2)
                    End If
                Next
 
            Next ' Einde buitenste loop

            ' Parameters @0 to @6 are bound by position from myArayBoek. Note the column name
            ' Relatienumer.
            sqlcmdtext = "INSERT INTO Verkoopfacturen" & _
                    " (Debiteur, Factuurmaand, Omschrijving, Bedrag, Relatienumer, AutoIncasso, Bankrekening)" & _
                    " VALUES (@0, @1, @2, @3, @4, @5, @6)"

            ' One array is reused for every insert, and each pass overwrites all seven slots.
            ReDim myArayBoek(6)

            ' Kontroleer of er verkoopfacturen zijn ingevoerd.
            For i = 0 To (aantalE - 1)
                ' Owners with no matching contribution still hold Nothing here, which is not
                ' greater than 0. They, and owners with zero or negative totals, get no invoice.
                If faktarray(i, 3) > 0 Then
                    myArayBoek(0) = faktarray(i, 0)
                    myArayBoek(1) = faktarray(i, 1)
                    myArayBoek(2) = faktarray(i, 2)
                    myArayBoek(3) = faktarray(i, 3)
                    myArayBoek(4) = faktarray(i, 4)
                    myArayBoek(5) = faktarray(i, 5)
                    myArayBoek(6) = faktarray(i, 6)
                    recordcount = data.UpdateTableBoekjaar(sqlcmdtext, myArayBoek)
                    ' tabel verkoopfacturen wordt bijgewerkt
                End If
            Next
        Catch ex As Exception
            MsgBox("Fout: - " & Err.Number & " - " & calling_routine)
            MsgBox(ex.Message)
            querie_ok = False
        End Try
    End Sub
    Private Sub get_verkoopfacturen()
        calling_routine = "FormEenmaligebijdrage-get_verkoopfacturen"

        Try
            ' Reads back every invoice with this Factuurmaand. That includes the rows just
            ' inserted and any earlier ones with the same month text.
            sqlcmdtext = "SELECT * FROM Verkoopfacturen WHERE Factuurmaand ='" & Replace(ComboBoxBegroting.Text, "'", "''") & "'"
            dtVerkoopfacturen = data.GetTableBoekjaar(sqlcmdtext)
            aantalV = dtVerkoopfacturen.Rows.Count

            ' Reset before summing so that a second run on the same form does not add to the
            ' previous total. Column 4 holds the amount.
            totaalbedrag = 0
            For i = 0 To (aantalV - 1)
                ' For example, invoices of 400 and 250 give totaalbedrag 650, which boek_GBR later
                ' adds to both 1300 and 8020.
                totaalbedrag += dtVerkoopfacturen.Rows(i).Item(4)
            Next
        Catch ex As Exception
            MsgBox("Fout: - " & Err.Number)
            MsgBox(ex.Message)
            querie_ok = False
            Exit Sub
        End Try
    End Sub
    Private Sub get_GBR()
        calling_routine = "FormEenmaligebijdrage-get_GBR"
        Try
            sqlcmdtext = "SELECT * FROM GBRekeningen"
            ' The table is kept because boek_GBR later takes the current debit and credit totals
            ' from these rows, as they stood before any posting.
            dtGBRekeningen = data.GetTableBoekjaar(sqlcmdtext)
            rowsGBR = dtGBRekeningen.Rows.Count
            ' Controleer of GBR 8020 bestaat
            For i = 0 To (rowsGBR - 1)
                If dtGBRekeningen.Rows(i).Item(0) = "8020" Then GBRok = True
            Next
        Catch ex As Exception
            MsgBox("Fout: - " & Err.Number)
            MsgBox(ex.Message)
            querie_ok = False
            Exit Sub
        End Try
    End Sub
    Private Sub boek_balans_1300()
        calling_routine = "FormEenmaligebijdrage-boek_balans_1300"
        Dim myArayBalans As Object()   ' Declareer een 1-dimensionale array.

        Try
            ' Writes one debit line on 1300 for each invoice read by get_verkoopfacturen.
            ' boek_exploitatie_8020 mirrors it on the credit side, so each invoice gives a
            ' balanced pair.
            sqlcmdtext = "INSERT INTO GBKaarten" & _
                    " (RefBoekstuk, Datum, Omschrijving, Debet, Credit, Rekeningnummer)" & _
                    " VALUES (@0, @1, @2, @3, @4, @5)"

            ReDim myArayBalans(5)

            For i = 0 To (aantalV - 1)
                myArayBalans(0) = "VF-" + dtVerkoopfacturen.Rows(i).Item(0).ToString
                myArayBalans(1) = datumF
                ' The description joins invoice columns 1 and 3 with " - ".
                myArayBalans(2) = dtVerkoopfacturen.Rows(i).Item(1).ToString & " " & "-" & " " & dtVerkoopfacturen.Rows(i).Item(3).ToString
                ' The invoice amount goes on the debit side and the credit is 0.
                myArayBalans(3) = dtVerkoopfacturen.Rows(i).Item(4)
                myArayBalans(4) = 0
                myArayBalans(5) = "1300"
                recordcount = data.UpdateTableBoekjaar(sqlcmdtext, myArayBalans)
            Next

        Catch ex As Exception
            MsgBox("Fout: - " & Err.Number & " - " & calling_routine)
            MsgBox(ex.Message)
            querie_ok = False
        End Try
    End Sub
    Private Sub boek_exploitatie_8020()
        calling_routine = "FormEenmaligebijdrage-boek_exploitatie_8020"
        Dim myArayStaat(5) As Object    ' 1-dimensionale array.

        Try
            sqlcmdtext = "INSERT INTO GBKaarten" & _
                    " (RefBoekstuk, Datum, Omschrijving, Debet, Credit, Rekeningnummer)" & _
                    " VALUES (@0, @1, @2, @3, @4, @5)"

            For i = 0 To (aantalV - 1)
                ' The prefix here is "VF:", while boek_balans_1300 uses "VF-".
                myArayStaat(0) = "VF:" + dtVerkoopfacturen.Rows(i).Item(0).ToString
                myArayStaat(1) = datumF
                myArayStaat(2) = dtVerkoopfacturen.Rows(i).Item(1).ToString & " - " & dtVerkoopfacturen.Rows(i).Item(3).ToString
                myArayStaat(3) = 0
                ' The invoice amount goes on the credit side of 8020, mirroring the debit on 1300.
                myArayStaat(4) = dtVerkoopfacturen.Rows(i).Item(4)
                myArayStaat(5) = "8020"
                recordcount = data.UpdateTableBoekjaar(sqlcmdtext, myArayStaat)
            Next
        Catch ex As Exception
            MsgBox("Fout: - " & Err.Number & " - " & calling_routine)
            MsgBox(ex.Message)
            querie_ok = False
        End Try
    End Sub
    Private Sub boek_GBR()
        calling_routine = "FormEenmaligebijdrage-boek_GBR"
        Dim debettotaal As Decimal
        Dim crediettotaal As Decimal
        Dim saldo As Decimal
        Try
            ' Overwrites the stored totals with values computed from the snapshot taken in
            ' get_GBR.
            sqlcmdtext = "UPDATE GBRekeningen SET TotaalDebet = @0, TotaalCredit = @1, Saldo = @2 WHERE Rekeningnummer = @3"

            For i = 0 To (rowsGBR - 1)
                If dtGBRekeningen.Rows(i).Item(0) = "1300" Then
                    ' Balansrekening
                    debettotaal = dtGBRekeningen.Rows(i).Item(2) + totaalbedrag
                    crediettotaal = dtGBRekeningen.Rows(i).Item(3)
                    saldo = debettotaal - crediettotaal
                    Dim myArayGBC(3)    ' 1-dimensionale array.
                    myArayGBC(0) = debettotaal
                    myArayGBC(1) = crediettotaal
                    myArayGBC(2) = saldo
                    myArayGBC(3) = "1300"
                    recordcount = data.UpdateTableBoekjaar(sqlcmdtext, myArayGBC)
                ElseIf dtGBRekeningen.Rows(i).Item(0) = "8020" Then
                    ' Staatsrekening
                    debettotaal = dtGBRekeningen.Rows(i).Item(2)
                    ' For example, 8020 with debit 0 and credit 300 plus 650 gives credit 950 and
                    ' saldo -950.
                    crediettotaal = dtGBRekeningen.Rows(i).Item(3) + totaalbedrag
                    saldo = debettotaal - crediettotaal
                    Dim myArayGBC(3)    ' 1-dimensionale array.
                    myArayGBC(0) = debettotaal
                    myArayGBC(1) = crediettotaal
                    myArayGBC(2) = saldo
                    myArayGBC(3) = "8020"
                    recordcount = data.UpdateTableBoekjaar(sqlcmdtext, myArayGBC)
                End If
            Next
        Catch ex As Exception
            MsgBox("Fout: - " & Err.Number & " - " & calling_routine)
            MsgBox(ex.Message)
            querie_ok = False
        End Try
    End Sub
    Private Sub update_status()
        calling_routine = "FormEenmaligebijdrage-update_status"

        Try
            sqlcmdtext = "UPDATE Begrotingen SET Status = @0 WHERE Boekjaar = @1"
            Dim myArayStatusVVE(1)  ' Declareer een 1-dimensionale array.
            ' 'EenmaligD' becomes 'EenmaligDB', 'EenmaligGD' becomes 'EenmaligGDB'.
            myArayStatusVVE(0) = dtBegrotingen.Rows(ComboBoxBegroting.SelectedIndex).Item(1) & "B"
            myArayStatusVVE(1) = ComboBoxBegroting.Text
            GetConnectionVVE()
            recordcount = data.UpdateTableVVE(sqlcmdtext, myArayStatusVVE)
        Catch ex As Exception
            MsgBox("Fout: - " & Err.Number & " - " & calling_routine)
            MsgBox(ex.Message)
            querie_ok = False
        Finally
            connVVE.Close()
        End Try
    End Sub
    Private Sub ButtonVerwerken_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonVerwerken.Click
        ' Maak een backup van het bestand van het boekjaar (AppData\Data\<boekjaar>.sdf)
        ModuleBackUp.backup_boekjaar()
        ' Maak een backup van AppData\Data\VVE.sdf
        ModuleBackUp.backup_vve()
        ' A failed backup stops the run before any read or write. bu_ok is reset so that the next
        ' attempt can try again.
        If ModuleBackUp.bu_ok = False Then
            MsgBox("Er kan geen backup van de bestanden gemaakt worden! Bewerking wordt afgebroken.")
            ModuleBackUp.bu_ok = True
            Exit Sub
        End If
        get_eigenaren()
        If querie_ok = False Then
            MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
            querie_ok = True
            Exit Sub
        End If
        ' Opened before the boekjaar reads. Every exit from here on closes connBoekjaar.
        GetConnectionBoekjaar()
        get_eenmaligebijdrage()
        If querie_ok = False Then
            MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
            querie_ok = True
            connBoekjaar.Close()
            Exit Sub
        End If

        get_GBR()

        ' Controleer of de GBR 8020 - bestaat
        If GBRok = False And querie_ok Then
            MsgBox("Grootboekrekening '8020 - Eenmalige bijdrage' ontbreekt!" + Chr(13) + Chr(10) + "Pas eerst het grootboekschema aan.")
            connBoekjaar.Close()
            Exit Sub
        End If
        If querie_ok = False Then
            MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
            querie_ok = True
            connBoekjaar.Close()
            Exit Sub
        End If

        ' verkoopfacturen boeken
        boek_verkoopfacturen()
        ' When a step fails, the remaining steps are skipped and check_result puts back the
        ' backups above, taken before any write.
        check_result()
        ' querie_ok and bu_ok are reset so that the next run starts from a clean state.
        If querie_ok = False Then
            querie_ok = True
            bu_ok = True
            connBoekjaar.Close()
            Exit Sub
        End If

        get_verkoopfacturen()
        ' Checked before posting, so a failed read of the invoices stops the run before any ledger
        ' line is written.
        check_result()
        If querie_ok = False Then
            querie_ok = True
            bu_ok = True
            connBoekjaar.Close()
            Exit Sub
        End If
        ' Debiteuren (balansrekeningen) boeken
        boek_balans_1300()
        check_result()
        If querie_ok = False Then
            querie_ok = True
            bu_ok = True
            connBoekjaar.Close()
            Exit Sub
        End If

        ' exploitatie boeken
        boek_exploitatie_8020()
        check_result()
        If querie_ok = False Then
            querie_ok = True
            bu_ok = True
            connBoekjaar.Close()
            Exit Sub
        End If

        ' Needs both rowsGBR from get_GBR and totaalbedrag from get_verkoopfacturen, which is why
        ' it runs after both.
        boek_GBR()
        check_result()
        If querie_ok = False Then
            querie_ok = True
            bu_ok = True
            connBoekjaar.Close()
            Exit Sub
        End If

        ' Runs last, so the budget is marked processed only after every posting step has
        ' succeeded.
        update_status()
        check_result()
        If querie_ok = False Then
            querie_ok = True
            bu_ok = True
            connBoekjaar.Close()
            Exit Sub
        End If

        MsgBox("De eenmalige bijdrage is verwerkt in de administratie.")
        connBoekjaar.Close()
        ' Reloading the list drops the processed budget, because its status now ends in 'B'.
        begroting()
    End Sub

    Private Sub ButtonSluiten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSluiten.Click
        ' Closing the form discards all loaded tables and counters.
        Me.Close()
    End Sub

End Class
