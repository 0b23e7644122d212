' Shows the ledger accounts of the book year in one grid. Clicking an account loads its ledger
' card entries into a second grid, and the print button writes that card to a new Word document.
' Each query follows the same pattern: it sets calling_routine, sqlcmdtext and DBtabel, calls a
' select routine, then reads the shared querie_ok flag, which is reset to True after an error is
' shown. Printing runs maak_rapport on BackgroundWorker1 while Timer1 animates a wait message
' until the worker's completion sets BGready.
Imports System.Data.SqlClient
Imports System.text
Imports Microsoft.Office.Interop
Imports System.ComponentModel
Imports System.Windows.Forms.DataGridView


Public Class DialogGrootboekrekeningen
    Dim MaxRowsG As Integer
    ''' <summary>
    ''' Row count of dtGBKaarten for the last loaded account; maak_rapport only looks up the account
    ''' name when it is above zero.
    ''' </summary>
    Dim nGBK As Integer
    ''' <summary>
    ''' Handshake between RunWorkerCompleted, which sets it, and Timer1_Tick, which stops the
    ''' animation when it sees it.
    ''' </summary>
    Dim BGready As Boolean
    ''' <summary>
    ''' Cycles through 1 to 10 and sets how many arrows of boodschap are shown.
    ''' </summary>
    Dim pauze As Integer
    ''' <summary>
    ''' 19 characters of text followed by 10 arrows, 29 characters in all, so Substring(0, 19 +
    ''' pauze) stays in range for pauze 1 to 10.
    ''' </summary>
    Dim boodschap As String = "Even geduld a.u.b. ►►►►►►►►►►"
    ''' <summary>
    ''' First line of the Word report, read once at load.
    ''' </summary>
    Dim VVEnaam As String

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs select_vve_record with the shared query state for VvEAlgemeen; the caller checks
    ''' querie_ok and reads dtVvEAlgemeen.
    ''' </summary>
    Private Sub get_vveinfo()
        calling_routine = "DialogGrootboekrekeningen-get_vveinfo"
        sqlcmdtext = "SELECT * FROM VvEAlgemeen"
        DBtabel = "VvEAlgemeen"
        select_vve_record()
    End Sub

    ''' <summary>
    ''' Loads the account list first and the association name second; an error in either shows a
    ''' message and leaves the rest of the load undone.
    ''' </summary>
    Private Sub DialogGrootboekrekeningen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        GrootboekrekeningenDataGridView.AllowUserToAddRows = False
        GBKaartenDataGridView.AllowUserToAddRows = False

        Call get_GBRekeningen()
        ' querie_ok is reset after the message so the next query does not start in the failed
        ' state.
        If querie_ok = False Then
            MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
            querie_ok = True
            Exit Sub
        End If

        ' Sorts the view by the name of the first column, so the grid lists accounts in that
        ' column's order.
        dtGBRekeningen.DefaultView.Sort = dtGBRekeningen.Columns(0).ToString
        GrootboekrekeningenDataGridView.DataSource = dtGBRekeningen
        MaxRowsG = dtGBRekeningen.Rows.Count
        With GrootboekrekeningenDataGridView
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = False
        End With

        ButtonAfdrukken.Enabled = False ' Wordt pas aangzet als een rekening aangevinkt en daarna verwerkt is

        Call get_vveinfo()
        If querie_ok = False Then
            MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
            querie_ok = True
            Exit Sub
        End If
        ' Rows(0) throws if VvEAlgemeen returned no rows.
        VVEnaam = dtVvEAlgemeen.Rows(0).Item(0)


    End Sub

    ''' <summary>
    ''' Uses select_boekjaar_record, the same routine that getGBKaarten uses for the card entries.
    ''' </summary>
    Private Sub get_GBRekeningen()
        calling_routine = "DialogGrootboekrekeningen-get_GBRekeningen"
        sqlcmdtext = "SELECT * FROM GBRekeningen"
        DBtabel = "GBRekeningen"
        select_boekjaar_record()
    End Sub

    ''' <summary>
    ''' Handles both row header and cell clicks; the key is read from CurrentRow, not from
    ''' e.RowIndex.
    ''' </summary>
    Private Sub getGBKaarten(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles GrootboekrekeningenDataGridView.RowHeaderMouseClick, GrootboekrekeningenDataGridView.CellMouseClick

        ' A click on a column header (RowIndex -1) chooses no row.
        If e.RowIndex < 0 Then Exit Sub
        calling_routine = "DialogGrootboekrekeningen-get_GBKaarten"
        Dim R As Integer
        Dim R_nummer As String = GrootboekrekeningenDataGridView.CurrentRow.Cells(0).Value 'DataGridViewrij
        ' The account number is the first four characters of the clicked row's Rekeningnummer,
        ' e.g. "12345" gives "1234"; a shorter value makes Substring throw.
        R_nummer = R_nummer.Substring(0, 4)
        ' R_nummer is placed unquoted into the SQL text.
        sqlcmdtext = "SELECT * FROM GBKaarten WHERE Rekeningnummer =" & R_nummer & "ORDER BY Sorteer"
        DBtabel = "GBKaarten"
        select_boekjaar_record()
        If querie_ok = False Then
            MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
            querie_ok = True
            Exit Sub
        End If
        ' Stored for maak_rapport, which runs later on the worker thread.
        nGBK = dtGBKaarten.Rows.Count
        ' The report walks DefaultView, so this sort also sets the order of the printed lines.
        dtGBKaarten.DefaultView.Sort = ("Sorteer")

        ' conversie van Boekjaar bb
        ' conversie van betaald bk
        ' conversie van inkomsten-uitgaven IF:
        ' conversie van voorschotten IF:
        ' conversie van kasplus KA
        ' Conversie Ventespider VF
        ' Conversie van verkochte eenheden VF
        Dim S As String
        Dim index As Short
        Dim iCode As String
        ' Rewrites the first column of each entry into display form according to its two-letter
        ' code; rows with other codes keep their value unchanged.
        For R = 0 To nGBK - 1
            ' A value shorter than two characters makes Substring throw.
            iCode = dtGBKaarten.Rows(R).Item(0).ToString.Substring(0, 2)
            Select Case iCode
                Case "BB"
                    ' Replaces the third character with a dash whatever it is, e.g. "BB/17"
                    ' becomes "BB-17".
                    S = "BB" & "-" & dtGBKaarten.Rows(R).Item(0).ToString.Substring(3)
                    dtGBKaarten.Rows(R).Item(0) = S
                Case "BK"
                    ' Only a colon at position 2 or later is replaced, e.g. "KA:12" becomes
                    ' "KA-12"; with no colon (IndexOf -1) the value stays unchanged.
                    index = dtGBKaarten.Rows(R).Item(0).ToString.IndexOf(":")
                    If index > 1 Then
                        S = dtGBKaarten.Rows(R).Item(0).ToString.Substring(0, index) & "-" & dtGBKaarten.Rows(R).Item(0).ToString.Substring(index + 1)
                        dtGBKaarten.Rows(R).Item(0) = S
                    End If
                Case "IF"
                    index = dtGBKaarten.Rows(R).Item(0).ToString.IndexOf(":")
                    If index > 1 Then
                        S = dtGBKaarten.Rows(R).Item(0).ToString.Substring(0, index) & "-" & dtGBKaarten.Rows(R).Item(0).ToString.Substring(index + 1)
                        dtGBKaarten.Rows(R).Item(0) = S
                    End If
                Case "KA"
                    index = dtGBKaarten.Rows(R).Item(0).ToString.IndexOf(":")
                    If index > 1 Then
                        S = dtGBKaarten.Rows(R).Item(0).ToString.Substring(0, index) & "-" & dtGBKaarten.Rows(R).Item(0).ToString.Substring(index + 1)
                        dtGBKaarten.Rows(R).Item(0) = S
                    End If
                Case "ME"
                    ' ME tries a colon, then a semicolon, then "=", and replaces only the first
                    ' separator it finds at position 2 or later.
                    index = dtGBKaarten.Rows(R).Item(0).ToString.IndexOf(":")
                    If index > 1 Then
                        S = dtGBKaarten.Rows(R).Item(0).ToString.Substring(0, index) & "-" & dtGBKaarten.Rows(R).Item(0).ToString.Substring(index + 1)
                        dtGBKaarten.Rows(R).Item(0) = S
                    Else
                        index = dtGBKaarten.Rows(R).Item(0).ToString.IndexOf(";")
                        If index > 1 Then
                            S = dtGBKaarten.Rows(R).Item(0).ToString.Substring(0, index) & "-" & dtGBKaarten.Rows(R).Item(0).ToString.Substring(index + 1)
                            dtGBKaarten.Rows(R).Item(0) = S
                        Else ' Behoort tot de eventualiteit waarop de code ME zou worden vestgelegd en het voorgaande had tekst:
                            index = dtGBKaarten.Rows(R).Item(0).ToString.IndexOf("=")
                            If index > 1 Then
                                S = dtGBKaarten.Rows(R).Item(0).ToString.Substring(0, index) & "-" & dtGBKaarten.Rows(R).Item(0).ToString.Substring(index + 1)
                                dtGBKaarten.Rows(R).Item(0) = S
                            End If
                        End If
                    End If
                Case "SP"
                    index = dtGBKaarten.Rows(R).Item(0).ToString.IndexOf(":")
                    If index > 1 Then
                        S = dtGBKaarten.Rows(R).Item(0).ToString.Substring(0, index) & "-" & dtGBKaarten.Rows(R).Item(0).ToString.Substring(index + 1)
                        dtGBKaarten.Rows(R).Item(0) = S
                    End If
                Case "VF"
                    ' VF replaces the colon and then cuts at the first dot, e.g. "VF:12.5" becomes
                    ' "VF-12.5" and then "VF-12".
                    index = dtGBKaarten.Rows(R).Item(0).ToString.IndexOf(":")
                    If index > 1 Then
                        S = dtGBKaarten.Rows(R).Item(0).ToString.Substring(0, index) & "-" & dtGBKaarten.Rows(R).Item(0).ToString.Substring(index + 1)
                        dtGBKaarten.Rows(R).Item(0) = S

                        index = S.IndexOf(".")
                        If index > 1 Then
                            S = S.Substring(0, index)
                            dtGBKaarten.Rows(R).Item(0) = S
                        End If
                    Else ' Behoort tot de eventualiteit waarop de code VF zou worden vestgelegd en het voorgaande had tekst:
                        ' Same as the colon branch but for a semicolon; VF has no "=" fallback.
                        index = dtGBKaarten.Rows(R).Item(0).ToString.IndexOf(";")
                        If index > 1 Then
                            S = dtGBKaarten.Rows(R).Item(0).ToString.Substring(0, index) & "-" & dtGBKaarten.Rows(R).Item(0).ToString.Substring(index + 1)
                            dtGBKaarten.Rows(R).Item(0) = S
                            index = S.IndexOf(".")
                            If index > 1 Then
                                S = S.Substring(0, index)
                                dtGBKaarten.Rows(R).Item(0) = S
                            End If
                        End If
                    End If
            End Select
        Next

        GBKaartenDataGridView.DataSource = dtGBKaarten
        ' Assumes the card table has at least seven columns.
        GBKaartenDataGridView.Columns(6).Visible = False
        ' Printing becomes possible only after a card has loaded without error.
        ButtonAfdrukken.Enabled = True
    End Sub


    ''' <summary>
    ''' Each tick shows one more arrow. After ten arrows it starts again with one, and it stops when
    ''' the worker has finished.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Interval = 1000
        pauze = pauze + 1
        If pauze = 11 Then pauze = 1
        ' For example, with pauze = 3 the label shows 22 characters: the text plus three arrows.
        LabelBoodschap.Text = boodschap.Substring(0, 19 + pauze)
        If BGready = True Then
            Timer1.Stop()
            ' The label is cleared on the first tick after BGready turns True, so it can stay
            ' visible for up to one interval after the report is done.
            LabelBoodschap.Text = ""
        End If
    End Sub
#Region "rapport"
    Private Sub ButtonAfdrukken_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAfdrukken.Click

        ' Only one report can run at a time: a click while the worker is busy does nothing.
        If BackgroundWorker1.IsBusy Then Exit Sub
        ' Cleared before the timer starts, so a True left over from an earlier report cannot stop
        ' the new animation on its first tick.
        BGready = False
        Timer1.Start()

        ' The report reads dtGBKaarten, which a click on another account would reload meanwhile.
        GrootboekrekeningenDataGridView.Enabled = False
        BackgroundWorker1.RunWorkerAsync()

    End Sub
#End Region


    ''' <summary>
    ''' Runs on a worker thread, so maak_rapport must not touch the form's controls.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        maak_rapport()
    End Sub

    ''' <summary>
    ''' Raised on the UI thread, so re-enabling the grid is allowed here; the timer notices BGready
    ''' on its next tick.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        BGready = True
        GrootboekrekeningenDataGridView.Enabled = True
    End Sub

    ''' <summary>
    ''' De grootboekkaart van de gekozen rekening in Word: VVEnaam, boekjaar en rekening, één regel
    ''' per boeking (RefBoekstuk, Datum, Omschrijving, Debet, Credit) en de totalen met het saldo.
    ''' Draait op BackgroundWorker1 en raakt geen control aan.
    ''' </summary>
    Private Sub maak_rapport()
        ' Any exception shows the error number and the message; Word may already be open with a
        ' partial document.
        Try
            Dim appWord As Word.Application
            Dim docWord As Word.Document
            Dim rekening As String = ""
            Dim totaalDebet As Decimal = 0
            Dim totaalCredit As Decimal = 0

            ' R_nummer is een local van getGBKaarten: de rekening komt uit de kaarten zelf (kolom 5)
            ' en haar naam uit dtGBRekeningen.
            If nGBK > 0 Then
                ' Column 5 of the first card entry holds the account number; if several accounts
                ' match, the last match sets the name.
                For Each rij As DataRow In dtGBRekeningen.Rows
                    If rij(0).ToString = dtGBKaarten.Rows(0)(5).ToString Then rekening = rij(1).ToString
                Next
            End If

            'maak verbinding met WORD, voeg een document toe aan WORD en geef het document alle focus
            appWord = CreateObject("Word.Application")
            ' Late-bound Word automation; all text is typed at the selection, one paragraph per
            ' vbCrLf.
            docWord = appWord.Documents.Add
            docWord.Activate()
            'STANDAARD FONT INSTELLEN en uitlijning links.
            appWord.Selection.Font.Name = "Verdana"
            appWord.Selection.Font.Size = 9
            appWord.Selection.ParagraphFormat.Alignment = 0

            appWord.Selection.TypeText(VVEnaam & vbCrLf)
            appWord.Selection.TypeText("Grootboekkaart " & boekjaar & vbCrLf)
            appWord.Selection.TypeText(rekening & vbCrLf & vbCrLf)
            appWord.Selection.TypeText("Boekstuk" & vbTab & "Datum" & vbTab & "Omschrijving" & vbTab & "Debet" & vbTab & "Credit" & vbCrLf)
            ' Walks the sorted view, not Rows, so lines appear in Sorteer order.
            For Each rij As DataRowView In dtGBKaarten.DefaultView
                ' CDec throws on an empty (DBNull) amount, which ends the report through the
                ' Catch.
                appWord.Selection.TypeText(rij(0) & vbTab & rij(1) & vbTab & rij(2) & vbTab & Format(CDec(rij(3)), "0.00") & vbTab & Format(CDec(rij(4)), "0.00") & vbCrLf)
                totaalDebet = totaalDebet + CDec(rij(3))
                totaalCredit = totaalCredit + CDec(rij(4))
            Next
            appWord.Selection.TypeText(vbCrLf & "Totaal" & vbTab & vbTab & vbTab & Format(totaalDebet, "0.00") & vbTab & Format(totaalCredit, "0.00") & vbCrLf)
            ' The balance is debit minus credit, e.g. 150.00 debit and 40.00 credit give 110.00.
            appWord.Selection.TypeText("Saldo" & vbTab & vbTab & vbTab & Format(totaalDebet - totaalCredit, "0.00") & vbCrLf)

            'maak WORD zichtbaar
            appWord.Visible = True
        Catch ex As Exception
            ' Err.Number reflects the same exception that ex describes.
            MsgBox("Fout: maak_rapport - " & Err.Number)
            MsgBox(ex.Message)
        Finally
        End Try
    End Sub
End Class
