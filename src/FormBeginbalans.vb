''' <summary>
''' The opening balance entered by hand (DialogBeginbalans, "Beginbalans handmatig invoeren.").
''' It offers the balance accounts that the take-over in FormInstellingen carries (Rekeningnummer
''' below '2200') with the amounts of the opening balance already posted. Opslaan first removes
''' that opening balance as FormInstellingen.get_remove_records does and then posts each amount as
''' beginbalans_nieuw does: "BB:n" on the account and the mirror "BB-n" on 2600.
''' </summary>
Public Class FormBeginbalans

    Dim boekjaar As String
    Dim gbr As String
    Dim debet As Decimal
    Dim credit As Decimal

    Private Sub FormBeginbalans_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        boekjaar = FormMain.boekjaar
        LabelBoekjaar.Text = "Beginbalans per 01-01-" & boekjaar
        get_balansrekeningen()
        If querie_ok = False Then
            MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
            querie_ok = True
        End If
        ' In een afgesloten boekjaar kan de beginbalans alleen bekeken worden.
        ColumnDebet.ReadOnly = FormMain.boekjaarafgesloten
        ColumnCredit.ReadOnly = FormMain.boekjaarafgesloten
        ButtonOpslaan.Enabled = Not FormMain.boekjaarafgesloten
    End Sub

    Private Sub get_balansrekeningen()
        calling_routine = "FormBeginbalans-get_balansrekeningen"
        Dim dtRekeningen As DataTable
        Dim dtKaarten As DataTable

        DataGridViewBeginbalans.Rows.Clear()
        GetConnectionBoekjaar()
        Try
            sqlcmdtext = "SELECT * FROM GBRekeningen WHERE Rekeningnummer < '2200' ORDER BY Rekeningnummer"
            dtRekeningen = data.GetTableBoekjaar(sqlcmdtext)
            sqlcmdtext = "SELECT * FROM GBKaarten WHERE RefBoekstuk LIKE 'BB:%'"
            dtKaarten = data.GetTableBoekjaar(sqlcmdtext)

            For Each row As DataRow In dtRekeningen.Rows
                debet = 0
                credit = 0
                For Each kaart As DataRow In dtKaarten.Rows
                    If kaart(5).ToString = row(0).ToString Then
                        debet = debet + kaart(3)
                        credit = credit + kaart(4)
                    End If
                Next
                DataGridViewBeginbalans.Rows.Add(row(0).ToString, row(1).ToString, debet.ToString, credit.ToString)
            Next

        Catch ex As Exception
            MsgBox("Fout: - " & Err.Number & " - " & calling_routine)
            MsgBox(ex.Message)
            querie_ok = False
        Finally
            connBoekjaar.Close()
        End Try
    End Sub

    Private Sub ButtonOpslaan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOpslaan.Click
        calling_routine = "FormBeginbalans-Opslaan"
        Dim boekstuk As Integer = 0

        ' Eerst alle bedragen controleren, zodat er niets half geboekt wordt. Leeg is 0.
        For Each row As DataGridViewRow In DataGridViewBeginbalans.Rows
            For kolom As Integer = 2 To 3
                If row.Cells(kolom).Value Is Nothing OrElse row.Cells(kolom).Value.ToString = "" Then
                    row.Cells(kolom).Value = 0
                ElseIf Not IsNumeric(row.Cells(kolom).Value) Then
                    MsgBox("Het bedrag bij rekening " & row.Cells(0).Value & " is geen getal!")
                    Exit Sub
                End If
            Next
        Next

        ' check_result zet bij een fout beide backups terug.
        backup_boekjaar()
        backup_vve()
        If bu_ok = False Then
            MsgBox("Back-up mechanisme werkt niet! Verdere acties zijn afgebroken uit veiligheids overweging.")
            bu_ok = True
            Exit Sub
        End If

        GetConnectionBoekjaar()
        Try
            verwijder_beginbalans()

            For Each row As DataGridViewRow In DataGridViewBeginbalans.Rows
                gbr = row.Cells(0).Value.ToString
                debet = CDec(row.Cells(2).Value)
                credit = CDec(row.Cells(3).Value)
                If debet <> 0 Or credit <> 0 Then
                    boekstuk = boekstuk + 1
                    ' De kaart op de rekening en de gespiegelde kaart op 2600, zoals boeken_gbk en
                    ' boeken_gbk_2600 in FormInstellingen.
                    sqlcmdtext = "INSERT INTO GBKaarten (RefBoekstuk, Datum, Omschrijving, Debet, Credit, Rekeningnummer, Sorteer) VALUES (@0, @1, @2, @3, @4, @5, @6)"
                    data.UpdateTableBoekjaar(sqlcmdtext, New Object() {"BB:" & boekstuk, "01-01-" & boekjaar, "Beginsaldo", debet, credit, gbr, "0101"})
                    data.UpdateTableBoekjaar(sqlcmdtext, New Object() {"BB-" & boekstuk, "01-01-" & boekjaar, "Beginsaldo Rek. " & gbr, credit, debet, "2600", "0101"})
                    boek_totalen(gbr, debet, credit)
                    boek_totalen("2600", credit, debet)
                End If
            Next

        Catch ex As Exception
            MsgBox("Fout: - " & Err.Number & " - " & calling_routine)
            MsgBox(ex.Message)
            querie_ok = False
        Finally
            connBoekjaar.Close()
        End Try

        check_result()
        If querie_ok = False Then
            querie_ok = True
            bu_ok = True
        Else
            MsgBox("De beginbalans is opgeslagen.")
        End If
    End Sub

    ''' <summary>
    ''' As FormInstellingen.get_remove_records: every "BB" card (the "BB:" and the "BB-" lines) is
    ''' taken off its account's totals, then all of them are deleted.
    ''' </summary>
    Private Sub verwijder_beginbalans()
        Dim dtKaarten As DataTable
        sqlcmdtext = "SELECT * FROM GBKaarten WHERE RefBoekstuk LIKE 'BB%'"
        dtKaarten = data.GetTableBoekjaar(sqlcmdtext)
        For Each kaart As DataRow In dtKaarten.Rows
            boek_totalen(kaart(5).ToString, -kaart(3), -kaart(4))
        Next
        sqlcmdtext = "DELETE FROM GBKaarten WHERE RefBoekstuk LIKE 'BB%'"
        data.UpdateTableBoekjaar(sqlcmdtext)
    End Sub

    ''' <summary>
    ''' Adds the amounts to TotaalDebet and TotaalCredit of the account and sets Saldo to
    ''' TotaalDebet - TotaalCredit. An unknown account has no row, so Rows(0) throws.
    ''' </summary>
    Private Sub boek_totalen(ByVal rekening As String, ByVal bijDebet As Decimal, ByVal bijCredit As Decimal)
        Dim dtRekening As DataTable
        Dim totaalDebet As Decimal
        Dim totaalCredit As Decimal

        sqlcmdtext = "SELECT * FROM GBRekeningen WHERE Rekeningnummer = @0"
        dtRekening = data.GetTableBoekjaar(sqlcmdtext, New Object() {rekening})
        totaalDebet = dtRekening.Rows(0)(2) + bijDebet
        totaalCredit = dtRekening.Rows(0)(3) + bijCredit

        sqlcmdtext = "UPDATE GBRekeningen SET TotaalDebet = @0, TotaalCredit = @1, Saldo = @2 WHERE Rekeningnummer = @3"
        data.UpdateTableBoekjaar(sqlcmdtext, New Object() {totaalDebet, totaalCredit, totaalDebet - totaalCredit, rekening})
    End Sub

    Private Sub ButtonSluiten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSluiten.Click
        Me.Close()
    End Sub

End Class
