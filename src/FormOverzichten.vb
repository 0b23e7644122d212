Imports Microsoft.Office.Interop
Public Class FormOverzichten
    ''' <summary>
    ''' Each dtGroep table holds one account-number group from GBRekeningen with the columns
    ''' Rekeningnummer, Saldo and Omschrijving. get_rekeningen fills them on the UI thread, and
    ''' maak_rapport reads them later on BackgroundWorker1.
    ''' </summary>
    Dim dtGroep1 As New DataTable
    Dim dtGroep2 As New DataTable
    Dim dtGroep3 As New DataTable
    Dim dtGroep4 As New DataTable
    Dim dtGroep5 As New DataTable
    Dim dtGroep7 As New DataTable
    Dim dtGroep8 As New DataTable
    Dim dtGroep9 As New DataTable
    Dim dtGroep10 As New DataTable
    Dim dtGroep11 As New DataTable
    Dim dtGroep12 As New DataTable
    Dim dtGroep13 As New DataTable
    Dim dtGroep14 As New DataTable
    Dim dtGroep15 As New DataTable
    Dim dtGroep16 As New DataTable
    ''' <summary>
    ''' Holds the Bankafschriften rows of the chosen account. ButtonBank_Click fills it before the
    ''' worker starts, and dagboek_bank reads it on the worker.
    ''' </summary>
    Dim dtBank As New DataTable
    Dim oTable As Microsoft.Office.Interop.Word.Table
    ''' <summary>
    ''' Holds the result of the last maak_rapport run: revenue total minus costs, with the 9010
    ''' saldo left out of the costs.
    ''' </summary>
    Dim ExplRes As Decimal
    Dim saldo0800 As Decimal
    ''' <summary>
    ''' Saldo of account 9010, taken from the first row of the 9010 query. maak_rapport subtracts it
    ''' from the debit total of the exploitatierekening.
    ''' </summary>
    Dim saldo9010 As Decimal
    ''' <summary>
    ''' Row counts per side. B is the balans and E is the exploitatierekening. get_rekeningen sums
    ''' them so maak_rapport knows how many lines each two-column overview needs.
    ''' </summary>
    Dim DebetRowsB As Integer
    Dim CreditRowsB As Integer
    Dim DebetRowsE As Integer
    Dim CreditRowsE As Integer
    ''' <summary>
    ''' Line count of each two-column overview: the larger of its debit and credit counts, so no row
    ''' of the longer side is dropped.
    ''' </summary>
    Dim tRowB As Integer
    Dim tRowE As Integer
    Dim StartRow As Integer
    ''' <summary>
    ''' Set to True by RunWorkerCompleted. Timer1_Tick polls it to stop the progress message, so
    ''' each report button must set it to False before starting the timer.
    ''' </summary>
    Dim BGready As Boolean
    ''' <summary>
    ''' Tells BackgroundWorker1_DoWork which report to build. Each button sets it before calling
    ''' RunWorkerAsync.
    ''' </summary>
    Dim BGselect As String
    ''' <summary>
    ''' Title text for the bank journal: the account kind from DialogSelectBankrekening followed by
    ''' its rekeningnr.
    ''' </summary>
    Dim bankrekening As String
    ''' <summary>
    ''' Number of arrows currently shown in the progress message. It cycles 1 to 10 and is not reset
    ''' between reports.
    ''' </summary>
    Dim pauze As Integer
    ''' <summary>
    ''' The first 19 characters are the text plus a trailing space, followed by ten arrow
    ''' characters. Timer1_Tick shows a growing prefix of this string.
    ''' </summary>
    Dim boodschap As String = "Even geduld a.u.b. ►►►►►►►►►►"
    ''' <summary>
    ''' First column of the first VvEAlgemeen row. It is typed as the first line of every Word
    ''' document these reports produce.
    ''' </summary>
    Dim VVEnaam As String
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        'Open Grootboekrekeningen (scherm).
        DialogGrootboekrekeningen.ShowDialog()
    End Sub
    ''' <summary>
    ''' Loads the VvE name for the report header. On any failure it shows the error and sets
    ''' querie_ok to False; it never sets the flag back to True, so every caller resets it after
    ''' handling the failure.
    ''' </summary>
    Private Sub get_vveinfo()
        ' Callers append calling_routine to their own error message, so it is set first to name
        ' this routine if the query fails.
        calling_routine = "FormOverzichten-get_vveinfo"
        Try
            ' Ophalen VvE algemene instellingen' 
            sqlcmdtext = "SELECT * FROM VvEAlgemeen"
            GetConnectionVVE()
            dtVvEAlgemeen = data.GetTableVVE(sqlcmdtext)

            ' An empty VvEAlgemeen table makes Rows(0) throw. The Catch then reports it and sets
            ' querie_ok to False, and no report starts.
            VVEnaam = dtVvEAlgemeen.Rows(0).Item(0)

        Catch ex As Exception
            MsgBox("Fout: - " & Err.Number)
            MsgBox(ex.Message)
            querie_ok = False
        Finally
            ' Runs on success and on failure, so the VvE connection never stays open after this
            ' call.
            connVVE.Close()
        End Try
    End Sub
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Loads everything the annual report needs on the UI thread, then builds the Word document on
    ''' BackgroundWorker1. maak_rapport only reads the fields filled here.
    ''' </summary>
    Private Sub ButtonJaarrekening_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonJaarrekening.Click
        If BackgroundWorker1.IsBusy Then Exit Sub
        ' De jaarrekening wordt in MS Word aangemaakt.
        '*************************************************
        ' Ophalen van de overzichten uit de database:
        get_rekeningen()
        ' get_rekeningen only sets querie_ok to False, so the flag is put back to True here to let
        ' the next click start clean.
        If querie_ok = False Then
            MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
            querie_ok = True
            Exit Sub
        End If
        ' ophalen info over VvE:
        ' VvE naam (headerinfo)
        get_vveinfo()
        If querie_ok = False Then
            MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
            querie_ok = True
            Exit Sub
        End If
        '*************************************************
        BGready = False
        ' DoWork reads BGselect on the worker thread, so it must be set before RunWorkerAsync.
        ' BGready is cleared first so that the first Timer1 tick does not stop the progress
        ' message at once.
        BGselect = "Jaarrekening"
        Timer1.Start()
        ' A report must finish before another button starts one: each report button does nothing
        ' while the worker is busy.
        BackgroundWorker1.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Runs one query per account-number prefix and keeps each result in its own dtGroep field,
    ''' adding its row count to the matching debit or credit counter. Any exception, including a
    ''' missing 9010 row, ends the method with querie_ok set to False.
    ''' </summary>
    Private Sub get_rekeningen()
        calling_routine = "FormOverzichten-get_rekeningen"
        ' The counters are fields that keep their values between clicks, so they start from zero
        ' each time or the line counts would grow with every report.
        DebetRowsB = 0
        DebetRowsE = 0
        CreditRowsB = 0
        CreditRowsE = 0
        Try
            ' Ophalen data (grootboekrekeningen) van de balans en de exploitatierekening:
            GetConnectionBoekjaar()
            ' Balans, debet: 13, 21 en 11; credit: 0 en 14.
            sqlcmdtext = "SELECT Rekeningnummer, Saldo, Omschrijving FROM GBRekeningen WHERE Rekeningnummer LIKE '13%'"
            ' Balance debit groups are read in the order 13, 21, 11. maak_rapport later lists them
            ' as 11, 13, 21 through the argument order of rekeningen.
            dtGroep2 = data.GetTableBoekjaar(sqlcmdtext)
            DebetRowsB = DebetRowsB + dtGroep2.Rows.Count
            sqlcmdtext = "SELECT Rekeningnummer, Saldo, Omschrijving FROM GBRekeningen WHERE Rekeningnummer LIKE '21%'"
            dtGroep3 = data.GetTableBoekjaar(sqlcmdtext)
            DebetRowsB = DebetRowsB + dtGroep3.Rows.Count
            sqlcmdtext = "SELECT Rekeningnummer, Saldo, Omschrijving FROM GBRekeningen WHERE Rekeningnummer LIKE '11%'"
            dtGroep4 = data.GetTableBoekjaar(sqlcmdtext)
            DebetRowsB = DebetRowsB + dtGroep4.Rows.Count
            sqlcmdtext = "SELECT Rekeningnummer, Saldo, Omschrijving FROM GBRekeningen WHERE Rekeningnummer LIKE '0%'"
            dtGroep5 = data.GetTableBoekjaar(sqlcmdtext)
            ' Assigned rather than added, because the 0 group is the first credit group of the
            ' balance. The 14 group is added to it after the 0800 lookup.
            CreditRowsB = dtGroep5.Rows.Count
            ' Opzoeken van rekening 0800 saldo (inkomsten vorig jaar).
            For ri As Integer = 0 To CreditRowsB - 1
                ' The 0800 row is searched inside the 0 group. If several rows match, the last one
                ' wins; if none matches, saldo0800 keeps the value from an earlier run.
                If (dtGroep5.Rows(ri).Item(0).ToString) = "0800" Then
                    saldo0800 = CDec(dtGroep5.Rows(ri).Item(1))
                End If
            Next
            sqlcmdtext = "SELECT Rekeningnummer, Saldo, Omschrijving FROM GBRekeningen WHERE Rekeningnummer LIKE '14%'"
            dtGroep7 = data.GetTableBoekjaar(sqlcmdtext)
            CreditRowsB = CreditRowsB + dtGroep7.Rows.Count
            ' Exploitatierekening, debet (kosten): 44, 41, 40, 43, 42, 45 en 9010.
            sqlcmdtext = "SELECT Rekeningnummer, Saldo, Omschrijving FROM GBRekeningen WHERE Rekeningnummer LIKE '44%'"
            dtGroep9 = data.GetTableBoekjaar(sqlcmdtext)
            DebetRowsE = DebetRowsE + dtGroep9.Rows.Count
            sqlcmdtext = "SELECT Rekeningnummer, Saldo, Omschrijving FROM GBRekeningen WHERE Rekeningnummer LIKE '41%'"
            dtGroep10 = data.GetTableBoekjaar(sqlcmdtext)
            DebetRowsE = DebetRowsE + dtGroep10.Rows.Count
            sqlcmdtext = "SELECT Rekeningnummer, Saldo, Omschrijving FROM GBRekeningen WHERE Rekeningnummer LIKE '40%'"
            dtGroep11 = data.GetTableBoekjaar(sqlcmdtext)
            DebetRowsE = DebetRowsE + dtGroep11.Rows.Count
            sqlcmdtext = "SELECT Rekeningnummer, Saldo, Omschrijving FROM GBRekeningen WHERE Rekeningnummer LIKE '43%'"
            dtGroep12 = data.GetTableBoekjaar(sqlcmdtext)
            DebetRowsE = DebetRowsE + dtGroep12.Rows.Count
            sqlcmdtext = "SELECT Rekeningnummer, Saldo, Omschrijving FROM GBRekeningen WHERE Rekeningnummer LIKE '42%'"
            dtGroep13 = data.GetTableBoekjaar(sqlcmdtext)
            DebetRowsE = DebetRowsE + dtGroep13.Rows.Count
            sqlcmdtext = "SELECT Rekeningnummer, Saldo, Omschrijving FROM GBRekeningen WHERE Rekeningnummer LIKE '45%'"
            dtGroep14 = data.GetTableBoekjaar(sqlcmdtext)
            DebetRowsE = DebetRowsE + dtGroep14.Rows.Count
            ' An exact match instead of a prefix, so only account 9010 itself is counted on the
            ' cost side.
            sqlcmdtext = "SELECT Rekeningnummer, Saldo, Omschrijving FROM GBRekeningen WHERE Rekeningnummer = '9010'"
            dtGroep15 = data.GetTableBoekjaar(sqlcmdtext)
            ' The next step reads row 0 of this result. With no 9010 account, that read throws and
            ' the whole method ends in the Catch.
            DebetRowsE = DebetRowsE + dtGroep15.Rows.Count
            ' Opzoeken van rekening 9010 saldo (saldo nog toe te voegen/te onttrekken aan balans).
            saldo9010 = CDec(dtGroep15.Rows(0).Item(1))
            ' Exploitatierekening, credit (opbrengsten): 80.
            sqlcmdtext = "SELECT Rekeningnummer, Saldo, Omschrijving FROM GBRekeningen WHERE Rekeningnummer LIKE '80%'"
            ' Revenue is the only credit group of the exploitatierekening, so CreditRowsE equals
            ' this row count.
            dtGroep16 = data.GetTableBoekjaar(sqlcmdtext)
            CreditRowsE = CreditRowsE + dtGroep16.Rows.Count
        Catch ex As Exception
            ' The Catch only reports and sets the flag. Groups loaded before the failure stay in
            ' their fields, but the caller stops because querie_ok is False.
            MsgBox("Fout: - " & Err.Number)
            MsgBox(ex.Message)
            querie_ok = False
        Finally
            ' Closes the boekjaar connection on both paths, because every query above shares that
            ' one connection.
            connBoekjaar.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the UI thread while a report is built. The interval is forced to 1000 ms from the
    ''' first tick on.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Interval = 1000
        pauze += 1
        ' Counts 1 to 10 and wraps. For example, at pauze 10 the prefix is 19 + 10 = 29
        ' characters, the whole string; the next tick wraps to 1 and shows the text with one
        ' arrow.
        If pauze = 11 Then pauze = 1
        LabelBoodschap.Text = boodschap.Substring(0, 19 + pauze)
        ' Because the timer only stops after the worker has finished, the label is cleared at most
        ' one interval after the report is done.
        If BGready = True Then
            Timer1.Stop()
            LabelBoodschap.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Runs on the worker thread and only dispatches on BGselect. A value not listed here builds
    ''' nothing, and RunWorkerCompleted still sets BGready.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Select Case (BGselect)
            Case "Jaarrekening"
                maak_rapport()
            Case "Bank/Giro"
                dagboek_bank()
            Case "Inkoopfacturen"
                dagboek_inkoopfacturen()
            Case "Kasboek"
                dagboek_kasboek()
            Case "Memoriaal"
                dagboek_memoriaal()
            Case "Verkoopfacturen"
                'Servicekosten
                dagboek_verkoopfacturen()
        End Select
    End Sub

    ''' <summary>
    ''' Raised on the UI thread after DoWork returns, whether or not the report succeeded, so the
    ''' progress message always ends.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        BGready = True
    End Sub

    ''' <summary>
    ''' Asks for an account, loads its bookings into dtBank, and loads the VvE name; it starts the
    ''' worker only when all of this succeeds.
    ''' </summary>
    Private Sub ButtonBank_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonBank.Click
        If BackgroundWorker1.IsBusy Then Exit Sub
        ' Print Bank/girorekening c.q. Betaalrekening of Spaarrekening.
        calling_routine = "FormOverzichten-ButtonBank"
        'Open selectie bankrekening (scherm).
        DialogSelectBankrekening.ShowDialog()
        ' Closing the dialog any other way leaves the handler without doing anything.
        If DialogSelectBankrekening.DialogResult = Windows.Forms.DialogResult.OK Then
            Select Case (DialogSelectBankrekening.SelRek)
                Case "Betaalrekening"
                    bankrekening = "Betaalrekening " & DialogSelectBankrekening.rekeningnr
                Case "Spaarrekening"
                    bankrekening = "Spaarrekening " & DialogSelectBankrekening.rekeningnr
                Case "Bankrekening"
                    bankrekening = "Bankrekening " & DialogSelectBankrekening.rekeningnr
                ' Any other SelRek value, such as no choice at all, stops here before a query is
                ' run.
                Case Else
                    MsgBox("Er is geen bank-, betaal-, of spaarrekening gekozen!")
                    Exit Sub
            End Select
            'Ophalen van de informatie over de boekstukken. 
            sqlcmdtext = "SELECT * FROM Bankafschriften WHERE GBR =" + DialogSelectBankrekening.boekGBR + " ORDER BY Boekstuk"
            GetConnectionBoekjaar()
            Try
                ' The statement selects the bookings of the chosen account number (boekGBR)
                ' ordered by Boekstuk. An empty result gives a message and no report.
                dtBank = data.GetTableBoekjaar(sqlcmdtext)
                If dtBank.Rows.Count = 0 Then
                    MsgBox("Er staan geen gegevens in het bestand!")
                    ' Leaving from inside the Try still runs the Finally, so the connection is
                    ' closed on this path too.
                    Exit Sub
                End If

            Catch ex As Exception
                MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
                MsgBox(ex.Message)
                Exit Sub
            Finally
                connBoekjaar.Close()
            End Try
            ' ophalen info over VvE:
            ' VvE naam (headerinfo)
            get_vveinfo()
            ' get_vveinfo has already shown its own error messages, so the flag is only reset
            ' here.
            If querie_ok = False Then
                querie_ok = True
                Exit Sub
            End If
            ' Dagboek overzicht aanmaken en printen.
            BGready = False
            BGselect = "Bank/Giro"
            Timer1.Start()
            BackgroundWorker1.RunWorkerAsync()
        End If

    End Sub

    ''' <summary>
    ''' Asks for a cash book and loads its bookings into dtKasboek. dagboek_kasboek later takes the
    ''' book's name from the GBR of the first booking.
    ''' </summary>
    Private Sub ButtonKas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonKas.Click
        If BackgroundWorker1.IsBusy Then Exit Sub
        ' Print kasboekrekening .
        calling_routine = "FormOverzichten-ButtonKas"
        Dim gbr As String = ""
        'Open Kasboek (scherm).
        DialogSelectKasboek.ShowDialog()
        If DialogSelectKasboek.DialogResult = Windows.Forms.DialogResult.OK Then
            ' An empty GBRkas means nothing was chosen. nKas tells whether no cash book exists at
            ' all, which gets its own message.
            If DialogSelectKasboek.GBRkas <> "" Then
                gbr = DialogSelectKasboek.GBRkas
            Else
                If DialogSelectKasboek.nKas = 0 Then
                    MsgBox("Er zijn geen kasboeken beschikbaar!")
                    Exit Sub
                End If
                MsgBox("Er is geen kasboek gekozen!")
                Exit Sub
            End If
        Else
            ' Cancelling the dialog ends the handler without a message.
            Exit Sub
        End If
        'Ophalen van de informatie over de boekstukken. 
        sqlcmdtext = "SELECT * FROM Kasboek WHERE GBR=" & gbr & " ORDER BY Boekstuk"
        GetConnectionBoekjaar()
        Try
            ' Only the rows of the chosen GBR are loaded, ordered by Boekstuk. dagboek_kasboek
            ' relies on column 7 of the first row to find the book's name.
            dtKasboek = data.GetTableBoekjaar(sqlcmdtext)
            If dtKasboek.Rows.Count = 0 Then
                MsgBox("Er staan geen gegevens in het bestand!")
                Exit Sub
            End If

        Catch ex As Exception
            MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
            MsgBox(ex.Message)
            Exit Sub
        Finally
            connBoekjaar.Close()
        End Try
        ' ophalen info over VvE:
        ' VvE naam (headerinfo)
        get_vveinfo()
        If querie_ok = False Then
            querie_ok = True
            Exit Sub
        End If
        ' Dagboek overzicht aanmaken en printen.
        BGready = False
        BGselect = "Kasboek"
        Timer1.Start()
        BackgroundWorker1.RunWorkerAsync()
    End Sub

    Private Sub ButtonInkoopfacturen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonInkoopfacturen.Click
        If BackgroundWorker1.IsBusy Then Exit Sub
        ' Print Inkoopfacturen.
        calling_routine = "FormOverzichten-ButtonInkoopfacturen"
        'Ophalen van de informatie over de boekstukken. 
        Dim sqlcmdtext As String = "SELECT * FROM Inkoopfacturen ORDER BY Boekstuk"
        GetConnectionBoekjaar()
        Try
            ' The statement is a local that hides the shared sqlcmdtext, so the shared variable
            ' keeps its previous value.
            dtInkoopfacturen = data.GetTableBoekjaar(sqlcmdtext)
            If dtInkoopfacturen.Rows.Count = 0 Then
                MsgBox("Er staan geen gegevens in het bestand!")
                Exit Sub
            End If

        Catch ex As Exception
            MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
            MsgBox(ex.Message)
            Exit Sub
        Finally
            connBoekjaar.Close()
        End Try
        ' ophalen info over VvE:
        ' VvE naam (headerinfo)
        get_vveinfo()
        If querie_ok = False Then
            querie_ok = True
            Exit Sub
        End If
        ' Dagboek overzicht aanmaken en printen.
        BGready = False
        BGselect = "Inkoopfacturen"
        Timer1.Start()
        BackgroundWorker1.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Same flow as the purchase invoices button, but it loads every Memoriaal row into
    ''' dtMemoriaal.
    ''' </summary>
    Private Sub ButtonMemoriaal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonMemoriaal.Click
        If BackgroundWorker1.IsBusy Then Exit Sub
        ' Print Memoriaal.
        calling_routine = "FormOverzichten-ButtonMemoriaal"
        'Ophalen van de informatie over de boekstukken. 
        Dim sqlcmdtext As String = "SELECT * FROM Memoriaal ORDER BY Boekstuk"
        GetConnectionBoekjaar()
        Try
            dtMemoriaal = data.GetTableBoekjaar(sqlcmdtext)
            If dtMemoriaal.Rows.Count = 0 Then
                MsgBox("Er staan geen gegevens in het bestand!")
                Exit Sub
            End If
        Catch ex As Exception
            MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
            MsgBox(ex.Message)
            Exit Sub
        Finally
            connBoekjaar.Close()
        End Try
        ' ophalen info over VvE:
        ' VvE naam (headerinfo)
        get_vveinfo()
        If querie_ok = False Then
            querie_ok = True
            Exit Sub
        End If
        ' Dagboek overzicht aanmaken en printen.
        BGready = False
        BGselect = "Memoriaal"
        Timer1.Start()
        BackgroundWorker1.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Same flow again, for every Verkoopfacturen row. These rows are printed under the title
    ''' Servicekosten.
    ''' </summary>
    Private Sub ButtonServicekosten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonServicekosten.Click
        If BackgroundWorker1.IsBusy Then Exit Sub
        ' Print Verkoopfacturen (servicekosten).
        calling_routine = "FormOverzichten-ButtonServicekosten"
        'Ophalen van de informatie over de boekstukken. 
        Dim sqlcmdtext As String = "SELECT * FROM Verkoopfacturen ORDER BY Boekstuk"
        GetConnectionBoekjaar()
        Try
            dtVerkoopfacturen = data.GetTableBoekjaar(sqlcmdtext)
            If dtVerkoopfacturen.Rows.Count = 0 Then
                MsgBox("Er staan geen gegevens in het bestand!")
                Exit Sub
            End If
        Catch ex As Exception
            MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
            MsgBox(ex.Message)
            Exit Sub
        Finally
            connBoekjaar.Close()
        End Try
        ' ophalen info over VvE:
        ' VvE naam (headerinfo)
        get_vveinfo()
        If querie_ok = False Then
            querie_ok = True
            Exit Sub
        End If
        ' Dagboek overzicht aanmaken en printen.
        BGready = False
        BGselect = "Verkoopfacturen"
        Timer1.Start()
        BackgroundWorker1.RunWorkerAsync()
    End Sub

    Private Sub ButtonDebiteuren_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDebiteuren.Click

    End Sub

    Private Sub ButtonCrediteuren_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCrediteuren.Click

    End Sub

    ''' <summary>
    ''' De jaarrekening in Word, uit wat get_rekeningen en get_vveinfo hebben geladen: de balans
    ''' (debet 11, 13, 21 naast credit 0 en 14) en de exploitatierekening (kosten 40 t/m 45 met 9010
    ''' naast opbrengsten 80), één regel per rekening met haar saldo. Saldo = Debet - Credit, dus
    ''' creditsaldi worden positief getoond. Draait op BackgroundWorker1 en raakt geen control aan.
    ''' </summary>
    Private Sub maak_rapport()
        Try
            Dim appWord As Word.Application
            Dim docWord As Word.Document
            Dim totaalDebet As Decimal
            Dim totaalCredit As Decimal

            'maak verbinding met WORD, voeg een document toe aan WORD en geef het document alle focus
            appWord = CreateObject("Word.Application")
            ' A separate Word instance is started for each report, and it stays hidden until the
            ' whole text has been typed.
            docWord = appWord.Documents.Add
            docWord.Activate()
            'STANDAARD FONT INSTELLEN en uitlijning links.
            appWord.Selection.Font.Name = "Verdana"
            appWord.Selection.Font.Size = 9
            appWord.Selection.ParagraphFormat.Alignment = 0

            'BALANS
            tRowB = Math.Max(DebetRowsB, CreditRowsB)
            appWord.Selection.TypeText(VVEnaam & vbCrLf)
            appWord.Selection.TypeText("Jaarrekening " & boekjaar & " - Balans" & vbCrLf & vbCrLf)
            ' The line count is the larger side. For example, with 5 debit rows and 3 credit rows,
            ' 5 lines are typed, and the last 2 have only the debit part.
            naast_elkaar(appWord, rekeningen(dtGroep4, dtGroep2, dtGroep3), rekeningen(dtGroep5, dtGroep7), tRowB, totaalDebet, totaalCredit)
            appWord.Selection.InsertBreak(Word.WdBreakType.wdPageBreak)

            'EXPLOITATIEREKENING
            tRowE = Math.Max(DebetRowsE, CreditRowsE)
            appWord.Selection.TypeText(VVEnaam & vbCrLf)
            appWord.Selection.TypeText("Jaarrekening " & boekjaar & " - Exploitatierekening" & vbCrLf & vbCrLf)
            ' naast_elkaar sets both totals to zero before adding, so after this call they cover
            ' only the exploitatierekening, not the balance above it.
            naast_elkaar(appWord, rekeningen(dtGroep11, dtGroep10, dtGroep13, dtGroep12, dtGroep9, dtGroep14, dtGroep15), rekeningen(dtGroep16), tRowE, totaalDebet, totaalCredit)
            ' Opbrengsten min kosten; 9010 is de tegenpost van het resultaat en telt daarin niet mee.
            ExplRes = totaalCredit - (totaalDebet - saldo9010)
            ' For example, with revenue saldi that sum to -12000, totaalCredit becomes 12000.
            ' Costs of 11000 plus a 9010 saldo of 1000 give a totaalDebet of 12000, so ExplRes =
            ' 12000 - (12000 - 1000) = 1000.
            appWord.Selection.TypeText(vbCrLf & "Exploitatieresultaat" & vbTab & Format(ExplRes, "0.00") & vbCrLf)

            'maak WORD zichtbaar
            appWord.Visible = True
        Catch ex As Exception
            MsgBox("Fout: maak_rapport - " & Err.Number)
            MsgBox(ex.Message)
        Finally
        End Try
    End Sub

    ' De rijen (Rekeningnummer, Saldo, Omschrijving) van de groepen van één kant, in deze volgorde.
    Private Function rekeningen(ByVal ParamArray groepen() As DataTable) As List(Of DataRow)
        ' Assigning to the function name builds the return value: the rows of each table are
        ' appended in argument order, and an empty table adds nothing.
        rekeningen = New List(Of DataRow)
        For Each groep As DataTable In groepen
            For Each rij As DataRow In groep.Rows
                rekeningen.Add(rij)
            Next
        Next
    End Function

    ' Debet en credit naast elkaar (Omschrijving, saldo) op aantal regels, met de totalen eronder.
    Private Sub naast_elkaar(ByVal appWord As Word.Application, ByVal debet As List(Of DataRow), ByVal credit As List(Of DataRow), ByVal aantal As Integer, ByRef totaalDebet As Decimal, ByRef totaalCredit As Decimal)
        Dim regel As String
        ' The totals are ByRef, so the caller's variables receive them. They are reset here
        ' because the same variables are reused for the second overview.
        totaalDebet = 0
        totaalCredit = 0
        appWord.Selection.TypeText("Debet" & vbTab & vbTab & "Credit" & vbCrLf)
        For r As Integer = 0 To aantal - 1
            ' The two tabs keep the credit part in the credit columns when this line has no debit
            ' row. A debit row replaces the tabs with its own text.
            regel = vbTab & vbTab
            If r < debet.Count Then
                ' Column 2 is Omschrijving and column 1 is Saldo, following the SELECT column
                ' order in get_rekeningen.
                regel = debet(r)(2) & vbTab & Format(CDec(debet(r)(1)), "0.00") & vbTab
                totaalDebet = totaalDebet + CDec(debet(r)(1))
            End If
            If r < credit.Count Then
                ' Credit saldi are negated for display and for the total. For example, a saldo of
                ' -250 shows as 250.00 and adds 250 to totaalCredit.
                regel = regel & credit(r)(2) & vbTab & Format(-CDec(credit(r)(1)), "0.00")
                totaalCredit = totaalCredit - CDec(credit(r)(1))
            End If
            appWord.Selection.TypeText(regel & vbCrLf)
        Next
        ' The totals cover only the rows typed, which is every row as long as aantal is at least
        ' the length of each list.
        appWord.Selection.TypeText("Totaal" & vbTab & Format(totaalDebet, "0.00") & vbTab & "Totaal" & vbTab & Format(totaalCredit, "0.00") & vbCrLf)
    End Sub

    Private Sub dagboek_bank()
        ' The numbers are column positions in the SELECT * order of Bankafschriften. Positions 5
        ' and 6 are formatted and totalled as amounts.
        maak_dagboek("dagboek_bank", "Dagboek " & bankrekening, dtBank, {0, 1, 2, 3, 4, 5, 6, 7, 8}, {5, 6})
    End Sub

    Private Sub dagboek_kasboek()
        ' Het gekozen kasboek is een local van ButtonKas_Click: de naam komt uit de GBRekeningen die
        ' DialogSelectKasboek laadde, bij de GBR van de boekingen.
        Dim kasboek As String = ""
        ' The count check guards Rows(0). Without bookings the title ends with an empty book name.
        If dtKasboek.Rows.Count > 0 Then
            For Each rij As DataRow In dtGBRekeningen.Rows
                ' Column 7 of the first booking is matched against column 0 of each dtGBRekeningen
                ' row, and column 1 of the last match becomes the name.
                If rij(0).ToString = dtKasboek.Rows(0)(7).ToString Then kasboek = rij(1).ToString
            Next
        End If
        maak_dagboek("dagboek_kasboek", "Kasboek " & kasboek, dtKasboek, {0, 1, 2, 3, 4, 5, 6}, {4, 5})
    End Sub

    Private Sub dagboek_inkoopfacturen()
        ' Nine columns are printed, and only position 6 is treated as an amount.
        maak_dagboek("dagboek_inkoopfacturen", "Inkoopfacturen", dtInkoopfacturen, {0, 1, 2, 3, 4, 5, 6, 7, 8}, {6})
    End Sub

    Private Sub dagboek_memoriaal()
        ' Seven columns are printed, and position 3 is the only amount.
        maak_dagboek("dagboek_memoriaal", "Memoriaal", dtMemoriaal, {0, 1, 2, 3, 4, 5, 6}, {3})
    End Sub

    Private Sub dagboek_verkoopfacturen()
        ' Column position 5 is left out of the printed columns, and position 4 is the only amount.
        maak_dagboek("dagboek_verkoopfacturen", "Servicekosten", dtVerkoopfacturen, {0, 1, 2, 3, 4, 6, 7}, {4})
    End Sub

    ''' <summary>
    ''' Een dagboek in Word: VVEnaam, titel en boekjaar, een regel met de kolomnamen, één regel per
    ''' rij van tabel met de kolommen (tab ertussen; de kolommen in bedragen als bedrag) en een regel
    ''' met de totalen van de bedragen. Draait op BackgroundWorker1 en raakt geen control aan.
    ''' </summary>
    Private Sub maak_dagboek(ByVal routine As String, ByVal titel As String, ByVal tabel As DataTable, ByVal kolommen() As Integer, ByVal bedragen() As Integer)
        Try
            Dim appWord As Word.Application
            Dim docWord As Word.Document
            ' There is one total per table column, indexed by column position, so each amount
            ' column keeps its own total and the other slots stay zero.
            Dim totalen(tabel.Columns.Count - 1) As Decimal
            Dim regel As String

            appWord = CreateObject("Word.Application")
            docWord = appWord.Documents.Add
            docWord.Activate()
            appWord.Selection.Font.Name = "Verdana"
            appWord.Selection.Font.Size = 9
            appWord.Selection.ParagraphFormat.Alignment = 0

            appWord.Selection.TypeText(VVEnaam & vbCrLf)
            appWord.Selection.TypeText(titel & " - " & boekjaar & vbCrLf & vbCrLf)
            regel = ""
            ' The header uses the DataTable's column names in the order of kolommen, so it lines
            ' up with the data lines below.
            For Each k As Integer In kolommen
                regel = regel & tabel.Columns(k).ColumnName & vbTab
            Next
            appWord.Selection.TypeText(regel & vbCrLf)
            For Each rij As DataRow In tabel.Rows
                regel = ""
                For Each k As Integer In kolommen
                    ' A column is an amount only if its position appears in bedragen. A null
                    ' amount makes CDec throw, and the Catch reports the error with the routine's
                    ' name.
                    If Array.IndexOf(bedragen, k) >= 0 Then
                        regel = regel & Format(CDec(rij(k)), "0.00") & vbTab
                        totalen(k) = totalen(k) + CDec(rij(k))
                    Else
                        regel = regel & rij(k).ToString & vbTab
                    End If
                Next
                appWord.Selection.TypeText(regel & vbCrLf)
            Next
            ' Totaal fills the first column's slot. Each later column adds its total or nothing
            ' plus a tab, so the totals line up under their headers. For example, kolommen 0 to 6
            ' with amount 3 gives Totaal, three tabs, the total and then further tabs.
            regel = "Totaal"
            For Each k As Integer In kolommen
                If Array.IndexOf(bedragen, k) >= 0 Then regel = regel & Format(totalen(k), "0.00")
                regel = regel & vbTab
            Next
            appWord.Selection.TypeText(vbCrLf & regel & vbCrLf)

            'maak WORD zichtbaar
            appWord.Visible = True
        Catch ex As Exception
            ' routine names the journal in the message, because all journals share this method.
            MsgBox("Fout: " & routine & " - " & Err.Number)
            MsgBox(ex.Message)
        Finally
        End Try
    End Sub
End Class
