''' <summary>
''' Handles the year-end tasks of a bookkeeping year, chosen from this form: carrying the opening
''' balance over from the previous year, posting the operating result, closing the year and opening
''' related forms. Taking over the opening balance reads the previous year's balance accounts, takes
''' a backup, reverses and deletes the existing opening rows, and then posts each nonzero balance
''' against account 2600 as a pair of ledger card rows with updated account totals. The small
''' helpers pass the current account, its amounts and the running totals to each other through
''' shared fields instead of parameters. Each helper reports failure by setting subfout. The caller
''' then stops and restores the year file from the backup through herstel_boekjaar.
''' </summary>
Public Class FormInstellingen

    ' variabelen
    Public boekjaar As String = FormMain.boekjaar
    ''' <summary>
    ''' Holds the previous year's balance accounts. get_vorig_boekjaar fills it and
    ''' beginbalans_nieuw reads it by column position: 0 is the account number and 5 is the saldo.
    ''' </summary>
    Dim dtBalansVboekjaar As New DataTable
    ''' <summary>
    ''' get_balansrekening fills this table. get_remove_records declares a local table with the same
    ''' name, so its loop rows are not replaced when it calls get_balansrekening.
    ''' </summary>
    Dim dtBalans As New DataTable
    Dim data As New Class_Sql
    ''' <summary>
    ''' Opening-entry counter. It starts at 0 for each form instance and is never reset, so a second
    ''' run in the same instance continues numbering. Each nonzero account raises it once and shares
    ''' the number between its BB: and BB- rows.
    ''' </summary>
    Dim boekstuk As Integer
    Dim dtTegenrekening As New DataTable
    Dim gbr As String
    ''' <summary>
    ''' gbr, debet and credit describe the posting in progress. The caller must set them just before
    ''' calling update_balans or a boeken_ method, because those methods read the fields and take no
    ''' arguments.
    ''' </summary>
    Dim debet As Decimal
    Dim credit As Decimal
    ''' <summary>
    ''' Totals of the account in gbr. get_balansrekening loads them, and update_balans or boeken_gbr
    ''' then adjusts them, so the load must come first.
    ''' </summary>
    Dim TotDebetBalansGBR As Decimal
    Dim TotCreditBalansGBR As Decimal
    Dim SaldoBalansGBR As Decimal
    ''' <summary>
    ''' Totals of contra account 2600. get_balanstegenrekening reloads them for every account, so
    ''' each posting builds on the one before it.
    ''' </summary>
    Dim TotDebet2600GBR As Decimal
    Dim TotCredit2600GBR As Decimal
    Dim Saldo2600GBR As Decimal
    Dim check As String
    Public jaareinde As Boolean = False
    Dim sqlcmdtext As String
    Public boekGBR As String
    Dim dtBD1 As New DataTable
    Dim dtBD2 As New DataTable
    Dim dtBD3 As New DataTable
    Dim dtBC1 As New DataTable
    Dim dtBC2 As New DataTable
    Dim dtBC3 As New DataTable
    Dim dtMemoriaal As New DataTable
    Dim dtGBRekeningen As New DataTable
    Dim refBkst As String
    Dim GBRid As String
    ''' <summary>
    ''' The operating result computed in ButtonExplResultaat. opslaan_memo and the four memo
    ''' postings after it all reuse this value.
    ''' </summary>
    Dim explR As Decimal
    ''' <summary>
    ''' Shared failure flag. Helpers set it to True. The caller that reports the failure sets it
    ''' back to False so the next action starts clean.
    ''' </summary>
    Dim subfout As Boolean = False


    Private Sub ButtonBoekjaar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonBoekjaar.Click
        ' The form closes once the dialog returns, whatever its result.
        DialogBoekjaar.ShowDialog()
        Me.Close()
    End Sub

    Private Sub ButtonGrootboekschema_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonGrootboekschema.Click
        boekjaar = FormMain.boekjaar
        ' The handlers treat ".. S" as no year selected. Each one re-reads FormMain.boekjaar
        ' because the field was only copied when the form was created.
        If boekjaar = ".. S" Then
            MsgBox("Er is geen boekjaar geselecteerd!")
            Exit Sub
        End If
        FormGrootboekschema.ShowDialog()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        boekjaar = FormMain.boekjaar
        If boekjaar = ".. S" Then
            MsgBox("Er is geen boekjaar geselecteerd!")
            Exit Sub
        End If

        DialogBeginbalans.ShowDialog()
        Select Case DialogBeginbalans.DialogResult
            Case Windows.Forms.DialogResult.Cancel
                Exit Select
            Case Windows.Forms.DialogResult.OK
                ' OK with neither option checked returns at once, without reaching the Close call
                ' below.
                If DialogBeginbalans.RadioButtonInvoeren.Checked = True Then
                    FormBeginbalans.ShowDialog()
                ElseIf DialogBeginbalans.RadioButtonOvernemen.Checked = True Then
                    beginbalans()
                Else : Exit Sub
                End If
        End Select
        DialogBeginbalans.Close()

    End Sub

    ''' <summary>
    ''' Runs three steps in order, each gated on subfout: read last year, reverse and delete the
    ''' current opening rows, and post the new ones. No opening rows are removed when the previous
    ''' year could not be read.
    ''' </summary>
    Private Sub beginbalans()
        boekjaar = FormMain.boekjaar
        get_vorig_boekjaar()
        If subfout = False Then
            get_remove_records()
        Else
            MsgBox("Ophalen van gegevens vorig boekjaar is mislukt!")
            subfout = False
            Exit Sub
        End If
        If subfout = False Then
            beginbalans_nieuw()
        Else
            MsgBox("Het verwijderen van de voorgaande beginbalans is mislukt!")
            subfout = False
            Exit Sub
        End If
    End Sub

    Private Sub get_vorig_boekjaar()
        calling_routine = "FormInstellingen-get_vorig_boekjaar"

        'boekjaar minus 1
        boekjaar = boekjaar - 1

        ' boekjaar is a string, so the subtraction above converts it implicitly and turns year N
        ' into N-1. The previous-year connection is opened and read while it holds that value.
        Try

            ' The comparison is on text, so numbers starting 01, 08, 11, 13, 14 and 21 fall below
            ' '2200', while 2600 and 9010 do not.
            sqlcmdtext = "SELECT * FROM GBRekeningen WHERE Rekeningnummer < '2200'"
            GetConnectionVorigBoekjaar()

            dtBalansVboekjaar = data.GetTableBoekjaar(sqlcmdtext)

        Catch ex As Exception
            MsgBox("Fout: - " & Err.Number & " - " & calling_routine)
            MsgBox(ex.Message)
            subfout = True

        Finally

            ' Runs on success and on failure, closing the connection and adding 1 back, so later
            ' inserts carry the selected year again.
            connBoekjaar.Close()

            're-plus 1
            boekjaar = boekjaar + 1

        End Try

    End Sub

    Private Sub get_remove_records()
        calling_routine = "FormInstellingen-get_remove_records"

        Dim dtBalans As New DataTable
        Dim aantal As Integer
        Dim result As Integer
        Dim ID As Integer

        ' The backup comes before anything is changed, so the catch block below can restore it.
        ' bu_ok reports the outcome and is set back to True once the failure has been shown.
        backup_boekjaar()

        If bu_ok = False Then
            MsgBox("Back-up mechanisme werkt niet! Verdere acties zijn afgebroken uit veiligheids overweging.")
            bu_ok = True
            subfout = True
            Exit Sub
        End If


        Try

            'Sql query maken
            sqlcmdtext = "SELECT * FROM GBKaarten WHERE RefBoekstuk LIKE 'BB%'"
            GetConnectionBoekjaar()

            'gegevens opvragen
            dtBalans = data.GetTableBoekjaar(sqlcmdtext)
            'aantal=aantal records
            aantal = dtBalans.Rows.Count
            ' With no opening rows there is nothing to reverse or delete; Finally still closes the
            ' connection.
            If aantal = 0 Then
                Exit Sub
            End If

            ' Every opening row, both the BB: row on its account and the BB- row on 2600, has its
            ' amounts subtracted from its account's totals. The DELETE with LIKE 'BB%' then
            ' removes both kinds of row.
            For ID = 0 To aantal - 1

                'Debet en credit opvragen uit dtBalans
                debet = dtBalans.Rows(ID)(3)
                credit = dtBalans.Rows(ID)(4)
                gbr = dtBalans.Rows(ID)(5)

                'balansrekening aanpassen
                update_balans()

            Next

            'Sql query opstellen
            sqlcmdtext = "DELETE FROM GBKaarten WHERE RefBoekstuk LIKE 'BB%'"

            'Verwijderen geselecteerde records
            result = data.UpdateTableBoekjaar(sqlcmdtext)
            dtBalans.AcceptChanges()

        Catch ex As Exception
            ' Catches errors from this method and the exception thrown by update_balans. Any
            ' change already written is then undone by restoring the backup.
            MsgBox("Fout: - " & Err.Number & " - " & calling_routine)
            MsgBox(ex.Message)
            subfout = True

            connBoekjaar.Close()
            herstel_boekjaar()

            If bu_ok = False Then
                MsgBox("Het originele bestand kan helaas NIET teruggezet worden!")
                bu_ok = True
            Else
                MsgBox("Het originele bestand is teruggezet! Wijzigingen zijn NIET doorgevoerd!(remove)")
            End If

        Finally
            connBoekjaar.Close()

        End Try

    End Sub

    ''' <summary>
    ''' Takes back one opening row. It reloads the account's totals, subtracts the row's debet and
    ''' credit, and writes the totals and a freshly computed saldo. It throws instead of setting a
    ''' flag so the loop in get_remove_records stops.
    ''' </summary>
    Private Sub update_balans()
        calling_routine = "FormInstellingen-update_balans"

        'opvragen balansrekening
        get_balansrekening()
        ' A failed read leaves the totals of the previous account, so the reversal stops here
        ' and get_remove_records restores the file.
        If subfout = True Then Throw New Exception("Rekening " & gbr & " kan niet worden bijgewerkt.")

        'berekenen saldo
        TotDebetBalansGBR = TotDebetBalansGBR - debet
        TotCreditBalansGBR = TotCreditBalansGBR - credit
        ' Example: TotaalDebet 3000 and TotaalCredit 0 with a row of debet 3000 give 0, 0 and
        ' saldo 0.
        SaldoBalansGBR = TotDebetBalansGBR - TotCreditBalansGBR

        'Sql query samenstellen
        sqlcmdtext = "UPDATE GBRekeningen SET TotaalDebet = @0, TotaalCredit = @1, Saldo = @2 WHERE Rekeningnummer = @3"
        ' The slots follow @0 to @3, so the account number in slot 3 selects the row.
        Dim argumentenlijst(3) As Object
        argumentenlijst(0) = (TotDebetBalansGBR)
        argumentenlijst(1) = (TotCreditBalansGBR)
        argumentenlijst(2) = (SaldoBalansGBR)
        argumentenlijst(3) = gbr

        'Balansrekening bijwerken
        Dim result As Integer = data.UpdateTableBoekjaar(sqlcmdtext, argumentenlijst)

    End Sub

    ''' <summary>
    ''' Loads TotaalDebet and TotaalCredit, columns 2 and 3, for the account in gbr. An unknown
    ''' account gives an empty table, so Rows(0) throws and subfout is set.
    ''' </summary>
    Private Sub get_balansrekening()
        calling_routine = "FormInstellingen-get_balansrekening"

        Try

            'Sql query maken
            sqlcmdtext = "SELECT * FROM GBRekeningen WHERE Rekeningnummer = @0"
            Dim argumentenlijst(0) As Object
            argumentenlijst(0) = gbr

            'gegevens opvragen
            dtBalans = data.GetTableBoekjaar(sqlcmdtext, argumentenlijst)

            'Totaal debet en Totaal credit bedragen ophalen uit dtBalans
            TotDebetBalansGBR = dtBalans.Rows(0)(2)
            TotCreditBalansGBR = dtBalans.Rows(0)(3)


        Catch ex As Exception
            MsgBox("Fout: - " & Err.Number & " - " & calling_routine)
            MsgBox(ex.Message)
            subfout = True
        End Try

    End Sub

    ''' <summary>
    ''' Posts one opening entry for each nonzero balance account of the previous year. It takes its
    ''' own backup and calls sub_recover on the first failing step, which restores the file and ends
    ''' the run.
    ''' </summary>
    Private Sub beginbalans_nieuw()
        calling_routine = "FormInstellingen-beginbalans_nieuw"

        Dim nBalans As Integer = dtBalansVboekjaar.Rows.Count

        backup_boekjaar()

        If bu_ok = False Then
            MsgBox("Back-up mechanisme werkt niet! Verdere acties zijn afgebroken uit veiligheids overweging.")
            bu_ok = True
            Exit Sub
        End If


        ' One connection serves the whole loop. It is closed at the end, or by sub_recover on
        ' failure.
        GetConnectionBoekjaar()

        For i As Integer = 0 To nBalans - 1

            'Gbr ophalen uit dtBalansVboekjaar
            gbr = dtBalansVboekjaar.Rows(i)(0)

            'De eerstvolgende twee teken ophalen uit gbr
            check = gbr.Substring(0, 2)

            ' The first two digits of the account number choose how the previous saldo is split
            ' into debit and credit.
            Select Case check
                'BEGINBALANS AANMAKEN OP BASIS VAN VORIG BOEKJAR
                'Rek. 01           Debet = 0       Credit = credit

                Case "01"

                    debet = 0
                    ' Example: a saldo of -5000 gives debet 0 and credit 5000.
                    credit = Math.Abs(dtBalansVboekjaar.Rows(i)(5))

                    'Rek. 08           Debet = 0    Credit = credit
                Case "08"

                    debet = 0

                    ' Example: a saldo of -1200 gives credit 1200, and a saldo of 800 gives credit
                    ' -800.
                    If dtBalansVboekjaar.Rows(i)(5) < 0 Then
                        debet = 0
                        credit = Math.Abs(dtBalansVboekjaar.Rows(i)(5))
                    Else
                        debet = 0
                        credit = -(dtBalansVboekjaar.Rows(i)(5))
                    End If

                    'Rek. 11           Debet = debet   Credit = 0
                Case "11"

                    ' Taken with its sign: a saldo of 3000 gives debet 3000 and credit 0.
                    debet = dtBalansVboekjaar.Rows(i)(5)
                    credit = 0

                    'Rek. 13           Debet = debet   Credit = 0
                Case "13"

                    debet = dtBalansVboekjaar.Rows(i)(5)
                    credit = 0


                    'Rek. 14           Debet = 0       Credit = credit
                Case "14"

                    debet = 0
                    credit = Math.Abs(dtBalansVboekjaar.Rows(i)(5))

                    'Rek. 21           Debet = debet   Credit = 0
                Case "21"

                    debet = dtBalansVboekjaar.Rows(i)(5)
                    credit = 0

                    ' Any other balance account carries its Saldo with its sign, as 11, 13 and 21 do.
                Case Else

                    debet = dtBalansVboekjaar.Rows(i)(5)
                    credit = 0

            End Select

            ' A zero saldo gets no booking and no entry number.
            If dtBalansVboekjaar.Rows(i)(5) <> 0 Then

                'boekstuknummer ophogen met 1
                boekstuk = boekstuk + 1


                'tegenrekening ophalen uit tabel GBRekeningen
                get_balanstegenrekening()
                ' Order matters: both sets of totals are loaded before the two card rows are
                ' inserted and the two accounts are updated from those totals.
                If subfout = True Then
                    sub_recover()
                    Exit Sub
                End If

                'balansrekening ophalen uit tabel GBRekeningen
                get_balansrekening()
                If subfout = True Then
                    sub_recover()
                    Exit Sub
                End If

                boeken_gbk()
                If subfout = True Then
                    sub_recover()
                    Exit Sub
                End If

                boeken_gbk_2600()
                If subfout = True Then
                    sub_recover()
                    Exit Sub
                End If

                boeken_gbr()
                If subfout = True Then
                    sub_recover()
                    Exit Sub
                End If

                boeken_gbr_2600()
                If subfout = True Then
                    sub_recover()
                    Exit Sub
                End If

            End If

        Next

        ' Reached only when every account was posted without error.
        MsgBox("Beginbalans is overgenomen uit vorig boekjaar.")
        
        connBoekjaar.Close()


    End Sub

    ''' <summary>
    ''' Inserts the account side of the opening entry, dated the first of January of the selected
    ''' year, with sort key 0101.
    ''' </summary>
    Private Sub boeken_gbk()
        calling_routine = "FormInstellingen-boeken_gbk"

        Try

            sqlcmdtext = "INSERT INTO GBKaarten (RefBoekstuk, Datum, Omschrijving, Debet, Credit, Rekeningnummer, Sorteer) VALUES (@0, @1, @2, @3, @4, @5, @6)"
            Dim argumentenlijst(6) As Object
            ' The reference is "BB:" and the entry number. The contra row uses "BB-". Both start
            ' with BB, so get_remove_records finds them.
            argumentenlijst(0) = "BB:" & boekstuk
            argumentenlijst(1) = "01-01-" & boekjaar
            argumentenlijst(2) = "Beginsaldo"
            argumentenlijst(3) = debet
            argumentenlijst(4) = credit
            argumentenlijst(5) = gbr
            argumentenlijst(6) = "0101"

            Dim result As Integer = data.UpdateTableBoekjaar(sqlcmdtext, argumentenlijst)

        Catch ex As Exception
            MsgBox("Fout: - " & Err.Number & " - " & calling_routine)
            MsgBox(ex.Message)
            subfout = True
        End Try


    End Sub

    ''' <summary>
    ''' Adds the posted amounts to the totals loaded by get_balansrekening and writes them back. The
    ''' saldo is always debit minus credit.
    ''' </summary>
    Private Sub boeken_gbr()
        calling_routine = "FormInstellingen-boeken_gbr"

        'afboeken op balansrekening

        Try

            'berekenen saldo

            TotDebetBalansGBR = TotDebetBalansGBR + debet
            TotCreditBalansGBR = TotCreditBalansGBR + credit
            SaldoBalansGBR = TotDebetBalansGBR - TotCreditBalansGBR

            'Sql query samenstellen
            sqlcmdtext = "UPDATE GBRekeningen SET TotaalDebet = @0, TotaalCredit = @1, Saldo = @2 WHERE Rekeningnummer = @3"
            Dim argumentenlijst(3) As Object
            argumentenlijst(0) = (TotDebetBalansGBR)
            argumentenlijst(1) = (TotCreditBalansGBR)
            argumentenlijst(2) = (SaldoBalansGBR)
            argumentenlijst(3) = gbr

            'Balansrekening bijwerken
            Dim result As Integer = data.UpdateTableBoekjaar(sqlcmdtext, argumentenlijst)

        Catch ex As Exception
            MsgBox("Fout: - " & Err.Number & " - " & calling_routine)
            MsgBox(ex.Message)
            subfout = True
        End Try


    End Sub

    ''' <summary>
    ''' Posts the contra side on 2600 with debit and credit swapped, so the entry balances.
    ''' </summary>
    Private Sub boeken_gbr_2600()

        calling_routine = "FormInstellingen-boeken_gbr_2600"

        'afboeken op balansrekening

        Try

            ' Example: an account posted with debet 3000 adds 3000 to 2600's credit, lowering its
            ' saldo by 3000.
            TotDebet2600GBR = TotDebet2600GBR + credit
            TotCredit2600GBR = TotCredit2600GBR + debet
            Saldo2600GBR = TotDebet2600GBR - TotCredit2600GBR

            'Sql query samenstellen
            sqlcmdtext = "UPDATE GBRekeningen SET TotaalDebet = @0, TotaalCredit = @1, Saldo = @2 WHERE Rekeningnummer = @3"
            Dim argumentenlijst(3) As Object
            argumentenlijst(0) = (TotDebet2600GBR)
            argumentenlijst(1) = (TotCredit2600GBR)
            argumentenlijst(2) = (Saldo2600GBR)
            argumentenlijst(3) = "2600"

            'Balansrekening bijwerken
            Dim result As Integer = data.UpdateTableBoekjaar(sqlcmdtext, argumentenlijst)

        Catch ex As Exception
            MsgBox("Fout: - " & Err.Number & " - " & calling_routine)
            MsgBox(ex.Message)
            subfout = True
        End Try


    End Sub

    ''' <summary>
    ''' Inserts the 2600 card row with the amounts swapped. The description carries the other
    ''' account's number so the row can be traced.
    ''' </summary>
    Private Sub boeken_gbk_2600()
        calling_routine = "FormInstellingen-boeken_gbk_2600"

        Try

            sqlcmdtext = "INSERT INTO GBKaarten (RefBoekstuk, Datum, Omschrijving, Debet, Credit, Rekeningnummer, Sorteer) VALUES (@0, @1, @2, @3, @4, @5, @6)"
            Dim argumentenlijst(6) As Object
            argumentenlijst(0) = "BB-" & boekstuk
            argumentenlijst(1) = "01-01-" & boekjaar
            argumentenlijst(2) = "Beginsaldo Rek. " & gbr
            argumentenlijst(3) = credit
            argumentenlijst(4) = debet
            argumentenlijst(5) = "2600"
            argumentenlijst(6) = "0101"

            Dim result As Integer = data.UpdateTableBoekjaar(sqlcmdtext, argumentenlijst)

        Catch ex As Exception
            MsgBox("Fout: - " & Err.Number & " - " & calling_routine)
            MsgBox(ex.Message)
            subfout = True
        End Try

    End Sub

    ''' <summary>
    ''' Loads 2600's totals (columns 2 and 3) and saldo (column 5). An empty result throws on
    ''' Rows(0) and sets subfout.
    ''' </summary>
    Private Sub get_balanstegenrekening()
        calling_routine = "FormInstellingen-get_balanstegenrekening"

        Try

            'Sql query opstellen
            sqlcmdtext = "SELECT * FROM GBRekeningen WHERE Rekeningnummer = '2600'"


            'beschikbare gegevens opvragen balans
            dtTegenrekening = data.GetTableBoekjaar(sqlcmdtext)

            TotDebet2600GBR = dtTegenrekening.Rows(0)(2)
            TotCredit2600GBR = dtTegenrekening.Rows(0)(3)
            Saldo2600GBR = dtTegenrekening.Rows(0)(5)

            Exit Sub

        Catch ex As Exception
            MsgBox("Fout: - " & Err.Number & " - " & calling_routine)
            MsgBox(ex.Message)
            subfout = True
        End Try

    End Sub


    ''' <summary>
    ''' Computes the operating result from the balance accounts and posts it through a memo. It
    ''' closes the result against 9010 and 0800 and passes an equal debit and credit through 2500.
    ''' It expects subfout to be False on entry, as the failure branches in this class leave it.
    ''' </summary>
    Private Sub ButtonExplResultaat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonExplResultaat.Click
        calling_routine = "FormInstellingen-ButtonExplResultaat"

        Dim explB As Decimal
        Dim explC As Decimal

        boekjaar = FormMain.boekjaar

        If boekjaar = ".. S" Then
            MsgBox("Er is geen boekjaar geselecteerd!")
            Exit Sub
        End If

        Try
            'Set database and make connection
            GetConnectionBoekjaar()

            'Exploitatieresultaat berekenen ------------------------------------------------------------------------------

            'BALANS
            sqlcmdtext = "SELECT Saldo FROM GBRekeningen WHERE Rekeningnummer LIKE '11%'"
            dtBD1 = data.GetTableBoekjaar(sqlcmdtext)

            ' Saldi of accounts starting 11, 13 and 21 are added with their sign, as
            ' beginbalans_nieuw treats them.
            For i As Integer = 0 To dtBD1.Rows.Count - 1
                explB = explB + dtBD1.Rows(i)(0)
            Next


            sqlcmdtext = "SELECT Saldo FROM GBRekeningen WHERE Rekeningnummer LIKE '13%'"
            dtBD2 = data.GetTableBoekjaar(sqlcmdtext)

            For i As Integer = 0 To dtBD2.Rows.Count - 1
                explB = explB + dtBD2.Rows(i)(0)
            Next

            sqlcmdtext = "SELECT Saldo FROM GBRekeningen WHERE Rekeningnummer LIKE '21%'"
            dtBD3 = data.GetTableBoekjaar(sqlcmdtext)

            For i As Integer = 0 To dtBD3.Rows.Count - 1
                explB = explB + dtBD3.Rows(i)(0)
            Next

            sqlcmdtext = "SELECT Saldo FROM GBRekeningen WHERE Rekeningnummer LIKE '01%'"
            dtBC1 = data.GetTableBoekjaar(sqlcmdtext)

            For i As Integer = 0 To dtBC1.Rows.Count - 1
                ' Accounts starting 01, 08 and 14 are added as absolute values, matching the
                ' credit side that beginbalans_nieuw gives them.
                explC = explC + Math.Abs(dtBC1.Rows(i)(0))
            Next

            sqlcmdtext = "SELECT Saldo FROM GBRekeningen WHERE Rekeningnummer LIKE '08%'"
            dtBC2 = data.GetTableBoekjaar(sqlcmdtext)

            For i As Integer = 0 To dtBC2.Rows.Count - 1
                explC = explC + Math.Abs(dtBC2.Rows(i)(0))
            Next

            sqlcmdtext = "SELECT Saldo FROM GBRekeningen WHERE Rekeningnummer LIKE '14%'"
            dtBC3 = data.GetTableBoekjaar(sqlcmdtext)

            For i As Integer = 0 To dtBC3.Rows.Count - 1
                explC = explC + Math.Abs(dtBC3.Rows(i)(0))
            Next

            ' Example: 11 saldo 4000 and 13 saldo 500 give explB 4500. 01 saldo -3000 and 08 saldo
            ' -200 give explC 3200. explR is then 1300.
            explR = explB - explC

        Catch ex As Exception
            MsgBox("Het berekenen van het exploitatieresultaat is mislukt!")
            MsgBox("Fout: - " & Err.Number & " - " & calling_routine)
            MsgBox(ex.Message)
            subfout = True

        Finally
            'Terug naar de juiste database
            connBoekjaar.Close()

        End Try

        'exploitatiebewegingen opslaan/boeken ---------------------------------------------------------------------------

        If subfout = False Then

            'backup maken
            backup_boekjaar()

            ' Nothing is written without a backup, because every later failure relies on
            ' sub_recover restoring it.
            If bu_ok = False Then
                MsgBox("Boeken kan niet plaatsvinden i.v.m. falen backup mechanisme!")
                bu_ok = True
                Exit Sub
            End If

            ' Here the connection result is checked, unlike the call at the top of this handler.
            If GetConnectionBoekjaar() = False Then
                MsgBox("Er kan geen verbinding met het boekjaar " & boekjaar & " bestand gemaakt worden")
                Exit Sub
            End If

            opslaan_memo()
            If subfout = True Then
                sub_recover()
                Exit Sub
            End If

            ' The memo number is the Boekstuk of the last row returned after the insert. It goes
            ' into all four references, each with its own separator: ";", "=", ":" and "-".
            sqlcmdtext = "SELECT Boekstuk FROM Memoriaal"
            dtMemoriaal = data.GetTableBoekjaar(sqlcmdtext)

            GBRid = ("2500")
            refBkst = "MEMO;" & dtMemoriaal.Rows(dtMemoriaal.Rows.Count - 1)(0).ToString
            debet = explR
            credit = 0

            boek_GBK()
            If subfout = True Then
                sub_recover()
                Exit Sub
            End If

            refBkst = "MEMO=" & dtMemoriaal.Rows(dtMemoriaal.Rows.Count - 1)(0).ToString
            debet = 0
            credit = explR
            boek_GBK()
            If subfout = True Then
                sub_recover()
                Exit Sub
            End If

            ' 2500 gets the result on both sides: with explR 1300 both totals rise by 1300 and its
            ' saldo is unchanged.
            debet = explR
            credit = explR
            boek_GBR()
            If subfout = True Then
                sub_recover()
                Exit Sub
            End If

            ' 9010 is debited with the result: its card row first, then its totals through
            ' boek_GBR.
            GBRid = ("9010")
            refBkst = "MEMO:" & dtMemoriaal.Rows(dtMemoriaal.Rows.Count - 1)(0).ToString
            debet = explR
            credit = 0
            boek_GBK()
            If subfout = True Then
                sub_recover()
                Exit Sub
            End If

            boek_GBR()
            If subfout = True Then
                sub_recover()
                Exit Sub
            End If

            ' 0800 is credited with the result, so with explR 1300 its saldo falls by 1300.
            GBRid = ("0800")
            refBkst = "MEMO-" & dtMemoriaal.Rows(dtMemoriaal.Rows.Count - 1)(0).ToString
            debet = 0
            credit = explR
            boek_GBK()
            If subfout = True Then
                sub_recover()
                Exit Sub
            End If

            boek_GBR()
            If subfout = True Then
                sub_recover()
                Exit Sub
            End If

            MsgBox("Het exploitatieresultaat is geboekt in de administratie.")

            connBoekjaar.Close()

        Else
            subfout = False
        End If

    End Sub


    ''' <summary>
    ''' Closes the year in two databases. It first moves booked purchase invoices in the year file
    ''' to 'In betaling', then marks the year 'Afgesloten' in Boekjaren. A failure in the first
    ''' update skips the second.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        calling_routine = "FormInstellingen-Boekjaar afsluiten"

        boekjaar = FormMain.boekjaar
        If boekjaar = ".. S" Then
            MsgBox("Er is geen boekjaar geselecteerd!")
            Exit Sub
        End If

        If MessageBox.Show("U staat op het punt om boekjaar " & boekjaar & " af te sluiten." & vbNewLine & "Boekingen in dit boekjaar zijn hierna niet meer mogelijk! Doorgaan?", "Boekjaar afsluiten", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.No Then
            MsgBox("Boekjaar afsluiten is geannuleerd.")
            Exit Sub

        Else
            Try
                sqlcmdtext = "UPDATE Inkoopfacturen SET Status = 'In betaling' WHERE Status = 'Geboekt'"
                'Nieuwe gegevens opslaan, data = database
                GetConnectionBoekjaar()
                Dim result As Integer = data.UpdateTableBoekjaar(sqlcmdtext)


                ' Boekjaar wijzigen naar Afgesloten ------------------------------------------------------------------------

                'Sql query opstellen
                sqlcmdtext = "UPDATE Boekjaren SET Status = @0 WHERE Boekjaar = @1"
                Dim argumentenlijst(1) As Object
                argumentenlijst(0) = "Afgesloten"
                argumentenlijst(1) = boekjaar

                GetConnectionVVE()
                result = data.UpdateTableVVE(sqlcmdtext, argumentenlijst)
                MsgBox("Boekjaar " & boekjaar & " is afgesloten.")

            Catch ex As Exception
                MsgBox("Fout: - " & Err.Number & " - " & calling_routine)
                MsgBox(ex.Message)

            Finally
                ' Both connections are closed whether the updates succeed or fail.
                connVVE.Close()
                connBoekjaar.Close()

            End Try

        End If

    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        boekjaar = FormMain.boekjaar
        If boekjaar = ".. S" Then
            MsgBox("Er is geen boekjaar geselecteerd!")
            Exit Sub
        End If
        ' This is a public flag set before the correspondence form opens. FormCorrespondentie's
        ' Load reads it to start on the reserve-fund letter and resets it.
        jaareinde = True
        ' Modal, so the flag stays set while the form reads it.
        FormCorrespondentie.ShowDialog()

    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        Me.Close()
    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        Me.Close()
    End Sub

    'exploitatieresultaat boeken
    Private Sub opslaan_memo()
        calling_routine = "FormInstellingen-opslaan_memo"

        Try

            sqlcmdtext = "INSERT INTO Memoriaal (Datum, Omschrijving, Bedrag, Status, GBRvan, GBRnaar) VALUES (@0, @1, @2, @3, @4, @5)"
            Dim argumentenlijst(5) As Object
            argumentenlijst(0) = Format(Today, "dd-MM-yyyy")
            argumentenlijst(1) = "Exploitatieresultaat " & boekjaar
            argumentenlijst(2) = explR
            argumentenlijst(3) = "Geboekt"
            argumentenlijst(4) = "9010 - Exploitatieresultaat"
            argumentenlijst(5) = "0800 - Nog te bestemmen exploitatieresultaat"

            Dim result As Integer = data.UpdateTableBoekjaar(sqlcmdtext, argumentenlijst)

        Catch ex As Exception
            MsgBox("Fout: - " & Err.Number & " - " & calling_routine)
            MsgBox(ex.Message)
            subfout = True
        End Try

    End Sub

    ''' <summary>
    ''' Unlike boeken_gbr, this reads the account's current totals from the database for GBRid, adds
    ''' debet and credit, and writes the totals and saldo back. Repeated calls on the same account
    ''' therefore stack.
    ''' </summary>
    Private Sub boek_GBR()
        calling_routine = "FormInstellingen-boek_GBR"
        Dim totaalDebet As Decimal
        Dim totaalCredit As Decimal
        Dim saldo As Decimal
        Dim result As Integer

        Try

            sqlcmdtext = "SELECT TotaalDebet, TotaalCredit, Saldo FROM GBRekeningen WHERE Rekeningnummer = @0"
            Dim selectieargumenten(0) As Object
            selectieargumenten(0) = GBRid
            dtGBRekeningen = data.GetTableBoekjaar(sqlcmdtext, selectieargumenten)

            'berekenen saldo
            totaalDebet = dtGBRekeningen.Rows(0)(0) + debet
            ' Example: totals 500 and 200 with debet 1300 give 1800 and 200, so the saldo is 1600.
            totaalCredit = dtGBRekeningen.Rows(0)(1) + credit
            saldo = totaalDebet - totaalCredit

            'Sql query samenstellen
            sqlcmdtext = "UPDATE GBRekeningen SET TotaalDebet = @0, TotaalCredit = @1, Saldo = @2 WHERE Rekeningnummer = @3"
            Dim argumentenlijst(3) As Object
            argumentenlijst(0) = totaalDebet
            argumentenlijst(1) = totaalCredit
            argumentenlijst(2) = saldo
            argumentenlijst(3) = GBRid

            result = data.UpdateTableBoekjaar(sqlcmdtext, argumentenlijst)

        Catch ex As Exception
            MsgBox("Fout: - " & Err.Number & " - " & calling_routine)
            MsgBox(ex.Message)
            subfout = True
        End Try

    End Sub

    ''' <summary>
    ''' Inserts one ledger card row for GBRid with refBkst, today's date, and today's month and day
    ''' as the sort key. The caller sets all of these fields.
    ''' </summary>
    Private Sub boek_GBK()
        calling_routine = "FormInstellingen-boek_GBK"
        Dim result As Integer

        Try

            sqlcmdtext = "INSERT INTO GBKaarten (RefBoekstuk, Datum, Omschrijving, Debet, Credit, Rekeningnummer, Sorteer) VALUES (@0, @1, @2, @3, @4, @5, @6)"
            Dim argumentenlijst(6) As Object
            argumentenlijst(0) = refBkst
            argumentenlijst(1) = Format(Today, "dd-MM-yyyy")
            argumentenlijst(2) = "Exploitatieresultaat " & boekjaar
            argumentenlijst(3) = debet
            argumentenlijst(4) = credit
            argumentenlijst(5) = GBRid
            argumentenlijst(6) = Format(Today, "MMdd")

            result = data.UpdateTableBoekjaar(sqlcmdtext, argumentenlijst)

        Catch ex As Exception
            MsgBox("Fout: - " & Err.Number & " - " & calling_routine)
            MsgBox(ex.Message)
            subfout = True
        End Try

    End Sub


    ''' <summary>
    ''' Shared recovery after a failed step. It closes the year connection before herstel_boekjaar
    ''' restores the backup, reports the outcome from bu_ok, and clears subfout for the next action.
    ''' </summary>
    Private Sub sub_recover()
        MsgBox("Er is een fout opgetreden. De gegevens zijn NIET verwerkt!")
        connBoekjaar.Close()
        herstel_boekjaar()

        If bu_ok = False Then
            MsgBox("Het originele bestand kan helaas NIET teruggezet worden!")
            bu_ok = True
        Else
            MsgBox("De bewerking is ongedaan gemaakt en het bestand is hersteld.")
        End If
        subfout = False

    End Sub

End Class
