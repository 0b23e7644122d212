''' <summary>
''' Runs the monthly service-cost billing for owners. On load, it fills a month grid and reads the
''' owners, the advance rows and the service-cost rows. A click on an Open month then runs
''' uitvoeren, which first makes backups and then calls fixed steps in order. The steps share state
''' through class fields (owner array, per-owner contributions, grouped advance totals, month name
''' and date string) and through the shared querie_ok flag, which any step's catch block sets to
''' False so the run stops. Invoices are inserted and read back, then posted as debit lines on 1300
''' and credit lines on 8010 and each advance account; after that the account totals are raised and
''' the month is marked Uitgevoerd.
''' </summary>
Public Class FormServicekosten
    ''' <summary>
    ''' Number of owner rows read by get_eigenaren; every per-owner loop and the two arrays below
    ''' are sized from it.
    ''' </summary>
    Dim aantalD As Integer
    ''' <summary>
    ''' Number of service-cost rows; Load closes the form when it is zero.
    ''' </summary>
    Dim aantalS As Integer
    ''' <summary>
    ''' Number of invoices read back for the chosen month; it bounds the loops of all three posting
    ''' steps.
    ''' </summary>
    Dim aantalV As Integer
    ''' <summary>
    ''' Row count of the account table snapshot used by boek_GBR.
    ''' </summary>
    Dim rowsGBR As Integer
    ''' <summary>
    ''' Sum of Item(4) over this month's invoices; boek_GBR adds it to the debit total of account
    ''' 1300.
    ''' </summary>
    Dim totaalbedrag As Decimal
    ''' <summary>
    ''' Posting date as day-month-year text, "01-MM-" followed by boekjaar; the posting steps cut
    ''' the sort key from it by fixed positions.
    ''' </summary>
    Dim datumF As String
    Dim maand As String
    Dim recordcount As Integer
    ''' <summary>
    ''' Number of advance rows; zero is allowed and simply skips all advance handling loops.
    ''' </summary>
    Dim aantalVRS As Integer
    ''' <summary>
    ''' At construction aantalD is still zero, so this is one row; get_eigenaren ReDims it with
    ''' upper bound aantalD. Columns 0 to 6 line up with the seven insert parameters of
    ''' boek_verkoopfacturen.
    ''' </summary>
    Dim faktarray(aantalD, 6) As Object
    ''' <summary>
    ''' Per-owner service cost without advances, indexed like faktarray; it feeds the 8010 credit
    ''' lines and VVEtotaal.
    ''' </summary>
    Dim VVEbijdrage(aantalD, 0) As Object
    ''' <summary>
    ''' Number of distinct GBR values among the advance rows, recomputed by voorschotten on each
    ''' run.
    ''' </summary>
    Dim nVRS As Integer
    ''' <summary>
    ''' One row per distinct GBR: column 0 holds the GBR value and column 1 holds the summed advance
    ''' amount for it.
    ''' </summary>
    Dim VRSarray(nVRS - 1, 1) As Object
    ''' <summary>
    ''' Running group key while voorschotten walks the GBR-sorted advance rows.
    ''' </summary>
    Dim GBR As String = ""
    ''' <summary>
    ''' Total of all per-owner service costs excluding advances; boek_GBR adds it to the credit of
    ''' 8010.
    ''' </summary>
    Dim VVEtotaal As Decimal
    Dim aanmaakdatum As String

    ''' <summary>
    ''' Loads in a required order: owners must be read before the advances and costs are used, and
    ''' any failed read shows calling_routine, resets querie_ok and stops loading. With no owners or
    ''' no service-cost rows the form closes, because a run would book nothing useful.
    ''' </summary>
    Private Sub FormServicekosten_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        totaalbedrag = 0
        get_prolongatie()
        If querie_ok = False Then
            MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
            querie_ok = True
            Exit Sub
        End If
        With DataGridViewProlongatie
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect() = False
        End With
        ' The run button stays off until a month row is clicked.
        ButtonProlongatie.Enabled = False
        get_eigenaren()
        If querie_ok = False Then
            MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
            querie_ok = True
            Exit Sub
        End If
        If aantalD = 0 Then
            MsgBox("Er zijn geen eigenaren in het relatiebestand gevonden" & vbCrLf & _
                "die servicekosten moeten betalen!")
            Close()
            Exit Sub
        End If
        get_voorschot()
        If querie_ok = False Then
            MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
            querie_ok = True
            Exit Sub
        End If
        get_servicekosten()
        If querie_ok = False Then
            MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
            querie_ok = True
            Exit Sub
        End If
        If aantalS = 0 Then
            MsgBox("Er staan geen gegevens in de servicekosten tabel." & vbCrLf & _
                   "Waarschijnlijk is er nog geen begroting gemaakt of de begroting is nog niet definitief!")
            Close()
        End If
    End Sub

    Private Sub get_prolongatie()
        ' Ophalen van de lijst met mogelijke prolongaties
        calling_routine = "FormServicekosten-get_prolongatie"
        ' Sets the query text and table name before select_boekjaar_record runs; the grid then
        ' binds to dtProlongatie.
        sqlcmdtext = "SELECT * FROM Prolongatie"
        DBtabel = "Prolongatie"
        select_boekjaar_record()
        DataGridViewProlongatie.DataSource = dtProlongatie
    End Sub

    ''' <summary>
    ''' Column 0 of the selected row holds the Dutch month name and column 1 holds its status. A
    ''' month runs only while its status is "Open". For example, "maart" sets maand and datumF =
    ''' "01-03-" &amp; boekjaar, then calls uitvoeren. A name outside the twelve listed falls
    ''' through and does nothing.
    ''' </summary>
    Private Sub ButtonProlongatie_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonProlongatie.Click
        Dim keuze As String = DataGridViewProlongatie.CurrentRow.Cells(0).Value.ToString
        If keuze = "januari" Then
            If DataGridViewProlongatie.CurrentRow.Cells(1).Value.ToString = "Open" Then
                maand = "januari"
                datumF = "01-01-" + boekjaar
                uitvoeren()
            Else
                MsgBox("Servicekosten van januari zijn al verwerkt!")
            End If
        ElseIf keuze = "februari" Then
            If DataGridViewProlongatie.CurrentRow.Cells(1).Value.ToString = "Open" Then
                maand = "februari"
                datumF = "01-02-" + boekjaar
                uitvoeren()
            Else
                MsgBox("Servicekosten van februari zijn al verwerkt!")
            End If
        ElseIf keuze = "maart" Then
            If DataGridViewProlongatie.CurrentRow.Cells(1).Value.ToString = "Open" Then
                maand = "maart"
                datumF = "01-03-" + boekjaar
                uitvoeren()
            Else
                MsgBox("Servicekosten van maart zijn al verwerkt!")
            End If
        ElseIf keuze = "april" Then
            If DataGridViewProlongatie.CurrentRow.Cells(1).Value.ToString = "Open" Then
                maand = "april"
                datumF = "01-04-" + boekjaar
                uitvoeren()
            Else
                MsgBox("Servicekosten van april zijn al verwerkt!")
            End If
        ElseIf keuze = "mei" Then
            If DataGridViewProlongatie.CurrentRow.Cells(1).Value.ToString = "Open" Then
                maand = "mei"
                datumF = "01-05-" + boekjaar
                uitvoeren()
            Else
                MsgBox("Servicekosten van mei zijn al verwerkt!")
            End If
        ElseIf keuze = "juni" Then
            If DataGridViewProlongatie.CurrentRow.Cells(1).Value.ToString = "Open" Then
                maand = "juni"
                datumF = "01-06-" + boekjaar
                uitvoeren()
            Else
                MsgBox("Servicekosten van juni zijn al verwerkt!")
            End If
        ElseIf keuze = "juli" Then
            If DataGridViewProlongatie.CurrentRow.Cells(1).Value.ToString = "Open" Then
                maand = "juli"
                datumF = "01-07-" + boekjaar
                uitvoeren()
            Else
                MsgBox("Servicekosten van juli zijn al verwerkt!")
            End If
        ElseIf keuze = "augustus" Then
            If DataGridViewProlongatie.CurrentRow.Cells(1).Value.ToString = "Open" Then
                maand = "augustus"
                datumF = "01-08-" + boekjaar
                uitvoeren()
            Else
                MsgBox("Servicekosten van augustus zijn al verwerkt!")
            End If
        ElseIf keuze = "september" Then
            If DataGridViewProlongatie.CurrentRow.Cells(1).Value.ToString = "Open" Then
                maand = "september"
                datumF = "01-09-" + boekjaar
                uitvoeren()
            Else
                MsgBox("Servicekosten van september zijn al verwerkt!")
            End If
        ElseIf keuze = "oktober" Then
            If DataGridViewProlongatie.CurrentRow.Cells(1).Value.ToString = "Open" Then
                maand = "oktober"
                datumF = "01-10-" + boekjaar
                uitvoeren()
            Else
                MsgBox("Servicekosten van oktober zijn al verwerkt!")
            End If
        ElseIf keuze = "november" Then
            If DataGridViewProlongatie.CurrentRow.Cells(1).Value.ToString = "Open" Then
                maand = "november"
                datumF = "01-11-" + boekjaar
                uitvoeren()
            Else
                MsgBox("Servicekosten van november zijn al verwerkt!")
            End If
        ElseIf keuze = "december" Then
            If DataGridViewProlongatie.CurrentRow.Cells(1).Value.ToString = "Open" Then
                maand = "december"
                datumF = "01-12-" + boekjaar
                uitvoeren()
            Else
                MsgBox("Servicekosten van december zijn al verwerkt!")
            End If
        Else
        End If
    End Sub

    ''' <summary>
    ''' Both backups are made before any write, and bu_ok is checked once after both. The steps then
    ''' run on one boekjaar connection, and each failure path closes it and resets the shared flags
    ''' so a later run starts fresh.
    ''' </summary>
    Private Sub uitvoeren()
        backup_boekjaar()
        backup_vve()
        If bu_ok = False Then
            MsgBox("Er kan geen backup van de bestanden gemaakt worden! Bewerking wordt afgebroken.")
            bu_ok = True
            Exit Sub
        End If
        GetConnectionBoekjaar()
        ' A failing step stops the run; check_result then puts back the files backed up above.
        boek_verkoopfacturen()
        check_result()
        If querie_ok = False Then
            querie_ok = True
            bu_ok = True
            connBoekjaar.Close()
            Exit Sub
        End If
        ' Builds VRSarray, which boek_GBR needs to add the advance totals to their accounts.
        voorschotten()
        check_result()
        If querie_ok = False Then
            querie_ok = True
            bu_ok = True
            connBoekjaar.Close()
            Exit Sub
        End If
        ' Reads back the inserted invoices and sets aantalV and totaalbedrag, which the three
        ' posting steps and boek_GBR rely on.
        get_verkoopfacturen()
        check_result()
        If querie_ok = False Then
            querie_ok = True
            bu_ok = True
            connBoekjaar.Close()
            Exit Sub
        End If
        ' Takes the account snapshot that boek_GBR adds this month's amounts to.
        get_GBR()
        check_result()
        If querie_ok = False Then
            querie_ok = True
            bu_ok = True
            connBoekjaar.Close()
            Exit Sub
        End If
        boek_balans_1300()
        check_result()
        If querie_ok = False Then
            querie_ok = True
            bu_ok = True
            connBoekjaar.Close()
            Exit Sub
        End If
        boek_exploitatie_8010()
        check_result()
        If querie_ok = False Then
            querie_ok = True
            bu_ok = True
            connBoekjaar.Close()
            Exit Sub
        End If
        boek_voorschotten()
        check_result()
        If querie_ok = False Then
            querie_ok = True
            bu_ok = True
            connBoekjaar.Close()
            Exit Sub
        End If
        boek_GBR()
        check_result()
        If querie_ok = False Then
            querie_ok = True
            bu_ok = True
            connBoekjaar.Close()
            Exit Sub
        End If
        ' Marking the month comes last, so a run that stops earlier leaves the month "Open".
        update_prolongatie()
        check_result()
        If querie_ok = False Then
            querie_ok = True
            bu_ok = True
            connBoekjaar.Close()
            Exit Sub
        End If
        connBoekjaar.Close()
        MsgBox("Prolongatie servicekosten is correct uitgevoerd.")
        ' Reloads the grid so the processed month now shows its new status.
        get_prolongatie()
        ButtonProlongatie.Enabled = False
        If querie_ok = False Then
            MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
            querie_ok = True
            Exit Sub
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Walks the advance rows, which get_voorschot sorted by GBR, so equal GBR values are adjacent.
    ''' The first pass counts the groups and the second pass sums Item(1) per group. Example: GBR
    ''' values A, A, B with amounts 10, 20, 5 give nVRS = 2 and VRSarray = {(A, 30), (B, 5)}.
    ''' </summary>
    Private Sub voorschotten()
        ' Maak een lijst van alle Voorschoten voor alle GBR
        ' Formatteerd het bestand naar evens lange reeksen
        ' Ensureert dat elk record in VR 1 regel heeft
        calling_routine = "FormServicekosten-voorschotten"
        Try
            Dim k, n As Integer
            ' Counting pass: nVRS restarts at 1 on the first row and rises each time the GBR value
            ' changes.
            For k = 0 To aantalVRS - 1
                If k = 0 Then
                    GBR = dtVoorschot.Rows(k).Item(3)
                    nVRS = 1 ' Teller voor het aantal GBR
                Else
                    If GBR <> dtVoorschot.Rows(k).Item(3) Then
                        GBR = dtVoorschot.Rows(k).Item(3)
                        nVRS = nVRS + 1
                    End If
                End If
            Next
            ' Resizes to the counted number of groups; ReDim without Preserve clears the sums from
            ' any earlier run.
            ReDim VRSarray(nVRS - 1, 1)
            n = 0 ' Teller voor alle GBR
            Dim i As Integer
            For i = 0 To aantalVRS - 1
                If i = 0 Then
                    n = i
                    VRSarray(i, 0) = dtVoorschot.Rows(i).Item(3)
                    VRSarray(n, 1) = dtVoorschot.Rows(i).Item(1)
                    GBR = dtVoorschot.Rows(i).Item(3)
                Else
                    If GBR = dtVoorschot.Rows(i).Item(3) Then
                        VRSarray(n, 1) = VRSarray(n, 1) + dtVoorschot.Rows(i).Item(1)
                    Else
                        ' A new GBR starts the next group row, with n advancing exactly as nVRS
                        ' was counted.
                        GBR = dtVoorschot.Rows(i).Item(3)
                        n = n + 1
                        VRSarray(n, 1) = VRSarray(n, 1) + dtVoorschot.Rows(i).Item(1)
                        VRSarray(n, 0) = dtVoorschot.Rows(i).Item(3)
                    End If
                End If
            Next
        Catch ex As Exception
            MsgBox("Fout: - " & Err.Number & " - " & calling_routine)
            MsgBox(ex.Message)
            querie_ok = False
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Builds one invoice per owner in four steps: base data, summed service costs, the
    ''' contribution snapshot and the added advances. It then inserts every owner's row, including
    ''' owners whose total stays 0. Example: cost rows of 100 and 50 plus an advance of 25 give
    ''' VVEbijdrage 150 and Bedrag 175, and 150 goes into VVEtotaal.
    ''' </summary>
    Private Sub boek_verkoopfacturen()
        ' Boekt de verkoopfacturen voor de servicekosten
        calling_routine = "FormServicekosten-boek_verkoopfacturen"
        Dim i, j As Integer

        ' dtRelaties columns are, in order, CompositNaam, Relatienummer, BankGiro and AutoIncasso.
        ' Items 3 and 2 are swapped into columns 5 and 6 so they match the AutoIncasso and
        ' Bankrekening insert order.
        For i = 0 To aantalD - 1 ' Vul faktarray met 0 en de gegevens van ds eigenaren uit relaties
            faktarray(i, 0) = dtRelaties.Rows(i).Item(0)
            faktarray(i, 1) = maand
            faktarray(i, 2) = "Servicekosten " + maand + " " + boekjaar
            faktarray(i, 3) = 0
            faktarray(i, 4) = dtRelaties.Rows(i).Item(1)
            faktarray(i, 5) = dtRelaties.Rows(i).Item(3)
            faktarray(i, 6) = dtRelaties.Rows(i).Item(2)
        Next
        ' A service-cost row counts for an owner when its Item(1) equals the owner's CompositNaam
        ' in column 0.
        For i = 0 To aantalD - 1 ' Berekent en telt de servicekosten per eigenaar op
            For j = 0 To aantalS - 1
                If faktarray(i, 0) = dtServicekosten.Rows(j).Item(1) Then
                    faktarray(i, 3) = faktarray(i, 3) + dtServicekosten.Rows(j).Item(2)
                End If
            Next
        Next
        ' Copied before advances are added, so VVEbijdrage and VVEtotaal hold only the service
        ' cost; the advances are credited separately by boek_voorschotten.
        VVEtotaal = 0  ' Totaal van alle servicekoosten voor 8010
        For i = 0 To aantalD - 1
            VVEbijdrage(i, 0) = faktarray(i, 3)
            VVEtotaal += VVEbijdrage(i, 0)
        Next
        ' Verwerkt de voorschotten van de eigenaren
        If aantalVRS <> 0 Then
            For i = 0 To aantalD - 1
                For j = 0 To aantalVRS - 1
                    ' An advance row belongs to an owner when its Item(0) equals the owner's
                    ' CompositNaam. Its amount raises the invoice total but not the contribution.
                    If faktarray(i, 0) = dtVoorschot.Rows(j).Item(0) Then
                        faktarray(i, 3) = faktarray(i, 3) + dtVoorschot.Rows(j).Item(1)
                    End If
                Next
            Next
        End If
        Try
            sqlcmdtext = "INSERT INTO Verkoopfacturen (Debiteur, Factuurmaand, Omschrijving, Bedrag, Relatienumer, AutoIncasso, Bankrekening) VALUES (@0, @1, @2, @3, @4, @5, @6)"
            Dim TABLE_INSERT_PARAMS(6) As Object
            For i = 0 To aantalD - 1
                TABLE_INSERT_PARAMS(0) = faktarray(i, 0)
                TABLE_INSERT_PARAMS(1) = faktarray(i, 1)
                TABLE_INSERT_PARAMS(2) = faktarray(i, 2)
                TABLE_INSERT_PARAMS(3) = faktarray(i, 3)
                TABLE_INSERT_PARAMS(4) = faktarray(i, 4)
                TABLE_INSERT_PARAMS(5) = faktarray(i, 5)
                TABLE_INSERT_PARAMS(6) = faktarray(i, 6)
                ' One insert per owner; a failure inside the loop leaves the earlier rows written,
                ' and the run is then stopped and handled by check_result.
                recordcount = data.UpdateTableBoekjaar(sqlcmdtext, TABLE_INSERT_PARAMS)
            Next
        Catch ex As Exception
            MsgBox("Fout: - " & Err.Number & " - " & calling_routine)
            MsgBox(ex.Message)
            querie_ok = False
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Selects by month name only, so every invoice with this Factuurmaand is read, ordered by
    ''' Boekstuk.
    ''' </summary>
    Private Sub get_verkoopfacturen()
        ' Ophalen van de verkoopfacturen
        calling_routine = "FormServicekosten-get_verkoopfacturen"
        Try
            sqlcmdtext = "SELECT * FROM Verkoopfacturen WHERE Factuurmaand = @0 ORDER BY Boekstuk"
            Dim TABLE_SELECT_PARAMS(0) As Object
            TABLE_SELECT_PARAMS(0) = maand
            dtVerkoopfacturen = data.GetTableBoekjaar(sqlcmdtext, TABLE_SELECT_PARAMS)
            aantalV = dtVerkoopfacturen.Rows.Count
            ' Starts at zero on every run, also after a run that stopped before boek_GBR.
            totaalbedrag = 0
            Dim i As Integer
            For i = 0 To aantalV - 1
                ' Item(4) is the same column boek_balans_1300 debits per invoice, so the 1300
                ' lines and the total added in boek_GBR agree.
                totaalbedrag = totaalbedrag + dtVerkoopfacturen.Rows(i).Item(4)
            Next
        Catch ex As Exception
            MsgBox("Fout: - " & Err.Number & " - " & calling_routine)
            MsgBox(ex.Message)
            querie_ok = False
            Exit Sub
        End Try
    End Sub

    Private Sub get_GBR()
        ' Ophalen van de GBR
        calling_routine = "FormServicekosten-get_GBR"
        Try
            ' Snapshot of all accounts. boek_GBR writes each total as this snapshot value plus the
            ' month's amount, so it must be read within the same run.
            sqlcmdtext = "SELECT * FROM GBRekeningen"
            dtGBRekeningen = data.GetTableBoekjaar(sqlcmdtext, Nothing)
            rowsGBR = dtGBRekeningen.Rows.Count
        Catch ex As Exception
            MsgBox("Fout: - " & Err.Number & " - " & calling_routine)
            MsgBox(ex.Message)
            querie_ok = False
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Writes one debit line per invoice on account 1300 for its full amount, Item(4), which
    ''' includes advances.
    ''' </summary>
    Private Sub boek_balans_1300()
        ' Boekt naar debet 1300 debiteur
        calling_routine = "FormServicekosten-boek_balans_1300"
        Dim i As Integer
        Try
            sqlcmdtext = "INSERT INTO GBKaarten (RefBoekstuk, Datum, Omschrijving, Debet, Credit, Rekeningnummer, Sorteer) VALUES (@0, @1, @2, @3, @4, @5, @6)"
            Dim TABLE_INSERT_PARAMS(6) As Object
            For i = 0 To aantalV - 1
                ' RefBoekstuk prefixes "VF-", "VF:" and "VF;" keep the 1300, 8010 and advance
                ' lines of the same invoice apart.
                TABLE_INSERT_PARAMS(0) = "VF-" + dtVerkoopfacturen.Rows(i).Item(0).ToString
                TABLE_INSERT_PARAMS(1) = datumF
                TABLE_INSERT_PARAMS(2) = dtVerkoopfacturen.Rows(i).Item(1).ToString & " - " & dtVerkoopfacturen.Rows(i).Item(3).ToString
                TABLE_INSERT_PARAMS(3) = dtVerkoopfacturen.Rows(i).Item(4)
                TABLE_INSERT_PARAMS(4) = 0
                TABLE_INSERT_PARAMS(5) = "1300"
                ' Sort key is month then day taken from datumF: "01-03-" & boekjaar gives "03" &
                ' "01" = "0301".
                TABLE_INSERT_PARAMS(6) = datumF.Substring(3, 2) & datumF.Substring(0, 2)
                recordcount = data.UpdateTableBoekjaar(sqlcmdtext, TABLE_INSERT_PARAMS)
            Next
        Catch ex As Exception
            MsgBox("Fout: - " & Err.Number & " - " & calling_routine)
            MsgBox(ex.Message)
            querie_ok = False
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Credits each invoice's service cost, without advances, to 8010; rows with a zero
    ''' contribution get no line. The j-th fetched invoice is paired with VVEbijdrage(j, 0), the
    ''' j-th owner's value from boek_verkoopfacturen.
    ''' </summary>
    Private Sub boek_exploitatie_8010()
        ' Boekt naar credit 8010 exploitatie
        calling_routine = "FormServicekosten-boek_exploitatie_8010"
        Dim j As Integer
        Try
            sqlcmdtext = "INSERT INTO GBKaarten (RefBoekstuk, Datum, Omschrijving, Debet, Credit, Rekeningnummer, Sorteer) VALUES (@0, @1, @2, @3, @4, @5, @6)"
            Dim TABLE_INSERT_PARAMS(6) As Object
            For j = 0 To aantalV - 1
                If VVEbijdrage(j, 0) <> 0 Then
                    TABLE_INSERT_PARAMS(0) = "VF:" + dtVerkoopfacturen.Rows(j).Item(0).ToString
                    TABLE_INSERT_PARAMS(1) = datumF
                    TABLE_INSERT_PARAMS(2) = dtVerkoopfacturen.Rows(j).Item(1).ToString & " - " & dtVerkoopfacturen.Rows(j).Item(3).ToString
                    TABLE_INSERT_PARAMS(3) = 0
                    TABLE_INSERT_PARAMS(4) = VVEbijdrage(j, 0)
                    TABLE_INSERT_PARAMS(5) = "8010"
                    TABLE_INSERT_PARAMS(6) = datumF.Substring(3, 2) & datumF.Substring(0, 2)
                    recordcount = data.UpdateTableBoekjaar(sqlcmdtext, TABLE_INSERT_PARAMS)
                End If
            Next
        Catch ex As Exception
            MsgBox("Fout: - " & Err.Number & " - " & calling_routine)
            MsgBox(ex.Message)
            querie_ok = False
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Writes one credit line per matching advance row, on the account held in the row's Item(3).
    ''' Together with the 8010 line, this balances the 1300 debit: 175 debit = 150 on 8010 + 25 on
    ''' the advance account.
    ''' </summary>
    Private Sub boek_voorschotten()
        ' Verwerkt een voorschotbetaling op de verkoopfactuur
        calling_routine = "FormServicekosten-boek_voorschotten"
        Dim j, k As Integer
        Try
            sqlcmdtext = "INSERT INTO GBKaarten (RefBoekstuk, Datum, Omschrijving, Debet, Credit, Rekeningnummer, Sorteer) VALUES (@0, @1, @2, @3, @4, @5, @6)"
            Dim TABLE_INSERT_PARAMS(6) As Object
            For j = 0 To aantalV - 1
                For k = 0 To aantalVRS - 1
                    ' Invoice Item(1) is compared with the advance's Item(0), the same owner key
                    ' that boek_verkoopfacturen used to add the advance.
                    If dtVerkoopfacturen.Rows(j).Item(1) = dtVoorschot.Rows(k).Item(0) Then
                        ' RefBoekstuk joins the invoice's Item(0) and the advance's Item(4) with a
                        ' dot, so several advances on one invoice get distinct references.
                        TABLE_INSERT_PARAMS(0) = "VF;" + dtVerkoopfacturen.Rows(j).Item(0).ToString & "." & dtVoorschot.Rows(k).Item(4)
                        TABLE_INSERT_PARAMS(1) = datumF
                        TABLE_INSERT_PARAMS(2) = dtVerkoopfacturen.Rows(j).Item(1).ToString & " - " & dtVoorschot.Rows(k).Item(2).ToString & " " & maand & " " & boekjaar
                        TABLE_INSERT_PARAMS(3) = 0
                        TABLE_INSERT_PARAMS(4) = dtVoorschot.Rows(k).Item(1)
                        TABLE_INSERT_PARAMS(5) = dtVoorschot.Rows(k).Item(3)
                        TABLE_INSERT_PARAMS(6) = datumF.Substring(3, 2) & datumF.Substring(0, 2)
                        recordcount = data.UpdateTableBoekjaar(sqlcmdtext, TABLE_INSERT_PARAMS)
                    End If
                Next
            Next
        Catch ex As Exception
            MsgBox("Fout: - " & Err.Number & " - " & calling_routine)
            MsgBox(ex.Message)
            querie_ok = False
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Raises the stored totals and saldo (debit minus credit) of the accounts booked this run.
    ''' Example: 1300 with debit 1000, credit 200 and totaalbedrag 175 becomes debit 1175 and saldo
    ''' 975.
    ''' </summary>
    Private Sub boek_GBR()
        ' Berekend een saldo van de GBR per rekening
        calling_routine = "FormServicekosten-boek_GBR"
        Dim GBsaldo, GBcredit, GBdebet As Decimal
        Dim i, j As Integer
        Try
            sqlcmdtext = "UPDATE GBRekeningen SET TotaalDebet = @0, TotaalCredit = @1, Saldo = @2 WHERE Rekeningnummer = @3"
            ' Item(0) is the account number, Item(2) the debit total and Item(3) the credit total
            ' of the snapshot.
            For i = 0 To rowsGBR - 1
                If dtGBRekeningen.Rows(i).Item(0) = "1300" Then                  ' Verwerk debiteuren
                    GBdebet = dtGBRekeningen.Rows(i).Item(2) + totaalbedrag
                    GBcredit = dtGBRekeningen.Rows(i).Item(3)
                    GBsaldo = GBdebet - GBcredit
                    Dim TABLE_INSERT_PARAMS(3) As Object
                    TABLE_INSERT_PARAMS(0) = GBdebet
                    TABLE_INSERT_PARAMS(1) = GBcredit
                    TABLE_INSERT_PARAMS(2) = GBsaldo
                    TABLE_INSERT_PARAMS(3) = "1300"
                    recordcount = data.UpdateTableBoekjaar(sqlcmdtext, TABLE_INSERT_PARAMS)
                ElseIf dtGBRekeningen.Rows(i).Item(0) = "8010" Then
                    GBdebet = dtGBRekeningen.Rows(i).Item(2)                    ' Verwerk Exploitatie
                    GBcredit = dtGBRekeningen.Rows(i).Item(3) + VVEtotaal
                    GBsaldo = GBdebet - GBcredit
                    Dim TABLE_INSERT_PARAMS(3) As Object
                    TABLE_INSERT_PARAMS(0) = GBdebet
                    TABLE_INSERT_PARAMS(1) = GBcredit
                    TABLE_INSERT_PARAMS(2) = GBsaldo
                    TABLE_INSERT_PARAMS(3) = "8010"
                    recordcount = data.UpdateTableBoekjaar(sqlcmdtext, TABLE_INSERT_PARAMS)
                Else
                    For j = 0 To nVRS - 1
                        If dtGBRekeningen.Rows(i).Item(0) = VRSarray(j, 0) Then
                            GBdebet = dtGBRekeningen.Rows(i).Item(2)
                            GBcredit = dtGBRekeningen.Rows(i).Item(3) + VRSarray(j, 1)
                            GBsaldo = GBdebet - GBcredit
                            Dim TABLE_INSERT_PARAMS(3) As Object
                            TABLE_INSERT_PARAMS(0) = GBdebet
                            TABLE_INSERT_PARAMS(1) = GBcredit
                            TABLE_INSERT_PARAMS(2) = GBsaldo
                            TABLE_INSERT_PARAMS(3) = VRSarray(j, 0)
                            recordcount = data.UpdateTableBoekjaar(sqlcmdtext, TABLE_INSERT_PARAMS)
                        End If
                    Next
                End If
            Next
        Catch ex As Exception
            MsgBox("Fout: - " & Err.Number & " - " & calling_routine)
            MsgBox(ex.Message)
            querie_ok = False
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Once the status leaves "Open", the click handler refuses to run this month again.
    ''' </summary>
    Private Sub update_prolongatie()
        ' Verwerkt de prolongatietabel om aan te geven dat deze maand is prolongeerd
        calling_routine = "FormServicekosten-update_prolongatie"
        Try
            sqlcmdtext = "UPDATE Prolongatie SET Status = @0 WHERE Maand = @1"
            Dim TABLE_INSERT_PARAMS(1) As Object
            TABLE_INSERT_PARAMS(0) = "Uitgevoerd"
            TABLE_INSERT_PARAMS(1) = maand
            recordcount = data.UpdateTableBoekjaar(sqlcmdtext, TABLE_INSERT_PARAMS)
        Catch ex As Exception
            MsgBox("Fout: - " & Err.Number & " - " & calling_routine)
            MsgBox(ex.Message)
            querie_ok = False
            Exit Sub
        End Try
    End Sub

    Private Sub get_eigenaren()
        ' Ophalen van de eigenaren
        calling_routine = "FormServicekosten-get_eigenaren"
        Try
            ' Only relations marked Debiteur = 'ja' are billed; the order by CompositNaam sets the
            ' owner index used by all per-owner arrays.
            sqlcmdtext = "SELECT CompositNaam, Relatienummer, BankGiro, AutoIncasso FROM Relaties WHERE Debiteur = 'ja' ORDER BY CompositNaam"
            GetConnectionVVE()
            dtRelaties = data.GetTableVVE(sqlcmdtext, Nothing)
            aantalD = dtRelaties.Rows.Count
            ' Upper bound aantalD gives one more row than there are owners; every loop stops at
            ' aantalD - 1.
            ReDim faktarray(aantalD, 6)
            ReDim VVEbijdrage(aantalD, 0)
        Catch ex As Exception
            MsgBox("Fout: - " & Err.Number)
            MsgBox(ex.Message)
            querie_ok = False
            Exit Sub
        Finally
            ' The VVE connection is closed in Finally, so it is released even when the query
            ' fails.
            connVVE.Close()
        End Try
    End Sub

    Private Sub get_servicekosten()
        ' Ophalen van servicekosten per eigenaar en per uitkeringsnummer
        calling_routine = "FormServicekosten-get_servicekosten"
        GetConnectionBoekjaar()
        Try
            sqlcmdtext = "SELECT * FROM Servicekosten"
            ' All rows are loaded; boek_verkoopfacturen picks an owner's rows by comparing Item(1)
            ' with the owner's name.
            dtServicekosten = data.GetTableBoekjaar(sqlcmdtext, Nothing)
            aantalS = dtServicekosten.Rows.Count
        Catch ex As Exception
            MsgBox("Fout: - " & Err.Number)
            MsgBox(ex.Message)
            querie_ok = False
            Exit Sub
        Finally
            connBoekjaar.Close()
        End Try
    End Sub

    Private Sub get_voorschot()
        ' Bepaal of een GBR is een VoorschotsRelatie SRV
        calling_routine = "FormServicekosten-get_voorschot"
        GetConnectionBoekjaar()
        Try
            ' Ordering by GBR is required by voorschotten, which groups adjacent rows with the
            ' same GBR value.
            sqlcmdtext = "SELECT * FROM Voorschot ORDER BY GBR"
            dtVoorschot = data.GetTableBoekjaar(sqlcmdtext, Nothing)
            aantalVRS = dtVoorschot.Rows.Count
        Catch ex As Exception
            MsgBox("Fout: - " & Err.Number)
            MsgBox(ex.Message)
            querie_ok = False
            Exit Sub
        Finally
            connBoekjaar.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Bound to both row-header clicks and cell clicks, so a click anywhere in a data row enables
    ''' the button.
    ''' </summary>
    Private Sub DataGridViewProlongatie_RowHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridViewProlongatie.RowHeaderMouseClick, DataGridViewProlongatie.CellMouseClick
        ' A click on a column header (RowIndex -1) chooses no row.
        If e.RowIndex < 0 Then Exit Sub
        ' The run button is enabled only after a row is clicked and is disabled again after
        ' each run, so each month has to be picked explicitly.
        ButtonProlongatie.Enabled = True
    End Sub

    Private Sub ButtonSluiten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSluiten.Click
        Close()
    End Sub
End Class
