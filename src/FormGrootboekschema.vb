' Moves ledger accounts between the available accounts in Grootboektabel and the chart in
' Grootboekschema, and renames chart accounts. Each change backs up the files, edits the tables,
' then reloads the lists from the database. Adding an account also creates a zero-total
' GBRekeningen row for the running year or years. Removing it deletes that row, and removal is
' refused for mandatory accounts or for ones with postings. Shared routines take their input from
' module-level state such as sqlcmdtext, DBtabel and actiefboekjaar, and report through querie_ok
' and bu_ok, which the handlers reset to True after handling a failure.
Imports System.Data.SqlServerCe
Imports VB = Microsoft.VisualBasic
Public Class FormGrootboekschema

    ''' <summary>
    ''' Copied from FormMain when the form is created, so a later change of the year on the main
    ''' form is not seen here.
    ''' </summary>
    Public boekjaar As String = FormMain.boekjaar

    ''' <summary>
    ''' Working copies of one account row, in the column order 0 to 3 of Grootboektabel and
    ''' Grootboekschema. They are filled from the selected row before each insert, and
    ''' ButtonAanpassen_Click overwrites only the number and the name.
    ''' </summary>
    Dim RekeningNummer As String
    Dim RekeningNaam As String
    Dim RekeningSoort As String
    Dim Selectie As String

    ''' <summary>
    ''' Values for a new GBRekeningen row: a newly added account starts with zero totals and a zero
    ''' balance, and Typerek takes the account's RekeningSoort.
    ''' </summary>
    Dim Typerek As String
    Dim TotaalDebet As Decimal 'wordt berekend
    Dim TotaalCredit As Decimal 'wordt berekend
    Dim Saldo As Decimal 'wordt berekend

    ''' <summary>
    ''' Loop indexes and row counts are fields shared by all handlers: the L pair walks
    ''' dtGrootboektabel, the S pair dtGrootboekschema and the G pair dtGBRekeningen. MaxRowsL and
    ''' MaxRowsS are refreshed after each reload, and the move buttons rely on them matching the
    ''' table that is currently loaded.
    ''' </summary>
    Dim indxL As Integer
    Dim MaxRowsL As Integer
    Dim indxS As Integer
    Dim MaxRowsS As Integer
    ''' <summary>
    ''' Display text of the selected list item, such as "1234 - Naam"; its first four characters
    ''' serve as the account number in the DELETE statements.
    ''' </summary>
    Dim reknumL As String
    Dim reknumS As String
    Dim MaxRowsG As Integer
    Dim indxG As Integer
    ''' <summary>
    ''' Reused for each running year in ButtonUitSchema_Click to hold that year's GBRekeningen row
    ''' for the account being removed.
    ''' </summary>
    Dim dtGBR As New DataTable

    ''' <summary>
    ''' Clears the available-accounts list and runs the shared select on Grootboektabel. It does not
    ''' set sqlcmdtext, so the caller must put the query (plain, or filtered by check_filter) there
    ''' first. The caller fills the list from dtGrootboektabel after checking querie_ok.
    ''' </summary>
    Private Sub LaadListboxLijst()
        calling_routine = "FormGrootboekschema-LaadListboxLijst"
        'verwijder de inhoud van de lijstbox
        ListBoxGBRlijst.Items.Clear()
        DBtabel = "Grootboektabel"
        select_vve_record()
    End Sub
    ''' <summary>
    ''' Unlike LaadListboxLijst, this sets its own query, so the chart list always shows every
    ''' Grootboekschema row.
    ''' </summary>
    Private Sub LaadListboxSchema()
        calling_routine = "FormGrootboekschema-LaadListboxSchema"
        'verwijder de inhoud van de lijstbox
        ListBoxGBRschema.Items.Clear()
        sqlcmdtext = "SELECT * FROM Grootboekschema"
        DBtabel = "Grootboekschema"
        select_vve_record()
    End Sub

    ''' <summary>
    ''' Fills both lists and loads the current year's GBRekeningen. Each load is checked through
    ''' querie_ok, and the flag is reset to True before the message so the next query does not
    ''' inherit the failure.
    ''' </summary>
    Private Sub FormGrootboekschema_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'laad gegevens in listbox
        sqlcmdtext = "SELECT * FROM Grootboektabel"
        LaadListboxLijst()
        If Not querie_ok Then
            querie_ok = True
            MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens.- " & calling_routine)
            Exit Sub
        End If
        ' Column 1 is the account name, which begins with the number. Sorted orders the list by
        ' that text, so the display order does not depend on the query.
        MaxRowsL = dtGrootboektabel.Rows.Count
        For indxL = 0 To MaxRowsL - 1
            With ListBoxGBRlijst
                .Items.Add(dtGrootboektabel.Rows(indxL)(1))
                .Sorted = True
            End With
        Next
        'laad gegevens in listbox
        LaadListboxSchema()
        If Not querie_ok Then
            querie_ok = True
            MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens.- " & calling_routine)
            Exit Sub
        End If
        MaxRowsS = dtGrootboekschema.Rows.Count
        For indxS = 0 To dtGrootboekschema.Rows.Count - 1
            With ListBoxGBRschema
                .Items.Add(dtGrootboekschema.Rows(indxS)(1))
                .Sorted = True
            End With
        Next
        ' Unlike the two list loads above, a failure in this load closes the form.
        sqlcmdtext = "SELECT * FROM GBRekeningen"
        DBtabel = "GBRekeningen"
        select_boekjaar_record()
        If Not querie_ok Then
            querie_ok = True
            MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. (FormGrootboekschema-FormLoad)")
            Me.Close()
        End If
        ' The rename controls stay hidden until ButtonGBRwijzigen_Click accepts a selected
        ' account.
        Label11.Visible = False
        TextBoxGBRnaam.Visible = False
        ButtonAanpassen.Visible = False
    End Sub
    ''' <summary>
    ''' Selecting in one list enables only that list's move button, so just one direction is offered
    ''' at a time, and it acts on the list that was clicked last.
    ''' </summary>
    Private Sub ListBoxGBRlijst_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBoxGBRlijst.SelectedIndexChanged
        'als geselecteerd grootboekrekening, toets ">>" knop actief
        ButtonNaarSchema.Enabled = True
        ButtonUitSchema.Enabled = False
    End Sub
    Private Sub ListBoxGBRschema_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBoxGBRschema.SelectedIndexChanged
        'als geselecteerd schema invoer, toets "<<" knop actief
        ButtonUitSchema.Enabled = True
        ButtonNaarSchema.Enabled = False
    End Sub
    ''' <summary>
    ''' Moves the selected available account into the chart. The running years are read first
    ''' because both the backup and the GBRekeningen insert loop over them, and the backup must
    ''' succeed before any table is touched, since the restore path below depends on it.
    ''' </summary>
    Private Sub ButtonNaarSchema_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonNaarSchema.Click

        calling_routine = "(FormGrootboekschema - NaarSchema)"
        'selecteer actieve boekjaar
        sqlcmdtext = "SELECT * FROM Boekjaren WHERE Status = 'Lopend (actief)'"
        DBtabel = "Boekjaren"
        select_vve_record()
        check_result()
        If Not querie_ok Then
            querie_ok = True
            Exit Sub
        End If
        '***** voer backup uit voor de zheer zeker *****
        If dtBoekjaren.Rows.Count > 1 Then
            For x = 0 To dtBoekjaren.Rows.Count - 1
                actiefboekjaar = dtBoekjaren.Rows(x)(0)
                backup_actiefboekjaar()
            Next
        End If
        backup_boekjaar()
        backup_vve()
        If Not bu_ok Then
            MsgBox("Er kan geen backup van de bestanden gemaakt worden! Bewerking wordt afgebroken.")
            bu_ok = True
            Exit Sub
        End If
        ' The row is found by comparing the displayed name with column 1, and every row whose name
        ' matches is processed.
        reknumL = ListBoxGBRlijst.SelectedItem
        For indxL = 0 To MaxRowsL - 1
            If dtGrootboektabel.Rows(indxL)(1) = reknumL Then
                RekeningNummer = dtGrootboektabel.Rows(indxL)(0)
                RekeningNaam = dtGrootboektabel.Rows(indxL)(1)
                RekeningSoort = dtGrootboektabel.Rows(indxL)(2)
                Selectie = dtGrootboektabel.Rows(indxL)(3)

                'verwerking toevoegen aan grootboekschema
                sqlcmdtext = "INSERT INTO Grootboekschema (RekeningNummer, RekeningNaam, RekeningSoort, Selectie) VALUES (@0, @1, @2, @3)"
                'toevoeging moet worden verwerkt in de grootboektabel!!
                insert_update_grootboekschema(RekeningNummer, RekeningNaam, RekeningSoort, Selectie)
                check_result()
                If Not querie_ok Then
                    querie_ok = True
                    bu_ok = True
                    Exit Sub
                End If
                'verwijder rekening nummer uit beschikbare rekeningen
                sqlcmdtext = "DELETE Grootboektabel WHERE RekeningNummer =" & reknumL.Substring(0, 4)
                DBtabel = "Grootboektabel"
                delete_vve_record()
                check_result()
                If Not querie_ok Then
                    querie_ok = True
                    bu_ok = True
                    Exit Sub
                End If
                ' The new account gets a row in every running year so postings can be made in
                ' each; the totals and the balance start at 0.
                sqlcmdtext = "INSERT INTO GBRekeningen (Rekeningnummer, Omschrijving, TotaalDebet, TotaalCredit, SoortRekening, Saldo) VALUES (@0, @1, @2, @3, @4, @5)"
                TotaalDebet = 0
                TotaalCredit = 0
                Typerek = RekeningSoort
                Saldo = 0
                If dtBoekjaren.Rows.Count > 1 Then
                    For y = 0 To dtBoekjaren.Rows.Count - 1
                        actiefboekjaar = dtBoekjaren.Rows(y)(0)
                        insert_all_gbrekeningen(RekeningNummer, RekeningNaam, TotaalDebet, TotaalCredit, Typerek, Saldo)
                    Next
                    ' If a year fails, all running years and the vve file are restored from the
                    ' backups made above, and the user is told whether that restore worked.
                    If Not querie_ok Then
                        MsgBox("Er is een fout opgetreden! Bestanden worden hersteld en bewerking wordt afgebroken.")
                        For b = 0 To dtBoekjaren.Rows.Count - 1
                            actiefboekjaar = dtBoekjaren.Rows(b)(0)
                            herstel_actiefboekjaar()
                        Next
                        herstel_vve()
                        If Not bu_ok Then
                            MsgBox("Herstel van bestanden is NIET gelukt! Meldt dit probleem bij Voorbeeld Softwarebeheer.")
                        Else
                            MsgBox("Bestanden zijn hersteld. Gegevens zijn NIET verwerkt.")
                        End If
                        querie_ok = True
                        bu_ok = True
                        Exit Sub
                    End If
                Else
                    'verwerking toevoegen aan GBRekeningen
                    insert_update_gbrekeningen(RekeningNummer, RekeningNaam, TotaalDebet, TotaalCredit, Typerek, Saldo)
                End If
                check_result()
                If Not querie_ok Then
                    querie_ok = True
                    bu_ok = True
                    Exit Sub
                End If
            End If
        Next
        'toevoeging grootboekrekening laten zien van beschikbare rekeningen
        'indien filter zonder resultaat geen rekeningen tonen
        sqlcmdtext = "SELECT * FROM Grootboektabel"
        check_filter()
        'laad gegevens in listbox grootboektabel
        LaadListboxLijst()
        If Not querie_ok Then
            querie_ok = True
            MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens.- " & calling_routine)
            Exit Sub
        End If
        MaxRowsL = dtGrootboektabel.Rows.Count
        For indxL = 0 To MaxRowsL - 1
            With ListBoxGBRlijst
                .Items.Add(dtGrootboektabel.Rows(indxL)(1))
                .Sorted = True
            End With
        Next
        'laad gegevens in listbox
        LaadListboxSchema()
        If Not querie_ok Then
            querie_ok = True
            MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens.- " & calling_routine)
            Exit Sub
        End If
        MaxRowsS = dtGrootboekschema.Rows.Count
        For indxS = 0 To dtGrootboekschema.Rows.Count - 1
            With ListBoxGBRschema
                .Items.Add(dtGrootboekschema.Rows(indxS)(1))
                .Sorted = True
            End With
        Next
        ' Nothing is selected after the reload, so the button stays disabled until the user picks
        ' again.
        ButtonNaarSchema.Enabled = False
        MsgBox("Geselecteerde Grootboek rekening is toegevoegd aan het Schema")
    End Sub
    ''' <summary>
    ''' Returns the selected chart account to the available list. All checks run before any
    ''' deletion: a mandatory account (Selectie "ja") is refused, and with several running years
    ''' every year is checked for postings first, so a posting found in a later year cannot leave
    ''' earlier years already deleted.
    ''' </summary>
    Private Sub ButtonUitSchema_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonUitSchema.Click
        calling_routine = "(FormGrootboekschema - UitSchema)"
        'selecteer actieve boekjaar
        sqlcmdtext = "SELECT * FROM Boekjaren WHERE Status = 'Lopend (actief)'"
        DBtabel = "Boekjaren"
        select_vve_record()
        check_result()
        If Not querie_ok Then
            querie_ok = True
            Exit Sub
        End If
        '***** voer backup uit voor de zheer zeker *****
        If dtBoekjaren.Rows.Count > 1 Then
            For x = 0 To dtBoekjaren.Rows.Count - 1
                actiefboekjaar = dtBoekjaren.Rows(x)(0)
                backup_actiefboekjaar()
            Next
        End If
        backup_boekjaar()
        backup_vve()
        If Not bu_ok Then
            MsgBox("Er kan geen backup van de bestanden gemaakt worden! Bewerking wordt afgebroken.")
            bu_ok = True
            Exit Sub
        End If
        ' If the name matches no row, nothing is deleted and only the reloads below run.
        reknumS = ListBoxGBRschema.SelectedItem
        For indxS = 0 To MaxRowsS - 1
            If dtGrootboekschema.Rows(indxS)(1) = reknumS Then
                If dtGrootboekschema.Rows(indxS)(3) = "ja" Then
                    MsgBox("Dit is een verplicht rekening nummer en kan niet verwijderd worden!")
                    Exit Sub
                End If
                If dtBoekjaren.Rows.Count > 1 Then
                    For y = 0 To dtBoekjaren.Rows.Count - 1
                        actiefboekjaar = dtBoekjaren.Rows(y)(0)
                        dtGBR.Clear()
                        ' Doubling single quotes keeps a name such as "1234 - Naam's" a valid
                        ' literal: the WHERE value becomes '1234 - Naam''s'.
                        sqlcmdtext = "SELECT * FROM GBRekeningen WHERE Omschrijving ='" & reknumS.Replace("'", "''") & "'"
                        GetConnectionSelectedBoekjaar()
                        dtGBR = data.GetTableBoekjaar(sqlcmdtext, Nothing)
                        connBoekjaar.Close()
                        ' Columns 2 and 3 are TotaalDebet and TotaalCredit, following the insert
                        ' column order. A nonzero value in either means postings exist.
                        ' A year without the row has nothing posted on it.
                        If dtGBR.Rows.Count > 0 AndAlso (dtGBR.Rows(0)(2) <> 0 Or dtGBR.Rows(0)(3) <> 0) Then
                            MsgBox("Er is reeds geboekt op deze rekening en kan daarom niet verwijderd worden!")
                            Exit Sub
                        End If
                    Next
                End If
                ' The deletes run inside Try so that any exception leads to the restore in Catch.
                ' Catch sets querie_ok to False, so the code after End Try stops before it touches
                ' Grootboektabel and Grootboekschema.
                Try
                    If dtBoekjaren.Rows.Count > 1 Then
                        For y = 0 To dtBoekjaren.Rows.Count - 1
                            actiefboekjaar = dtBoekjaren.Rows(y)(0)
                            dtGBR.Clear()
                            sqlcmdtext = "SELECT * FROM GBRekeningen WHERE Omschrijving ='" & reknumS.Replace("'", "''") & "'"
                            GetConnectionSelectedBoekjaar()
                            dtGBR = data.GetTableBoekjaar(sqlcmdtext, Nothing)
                            ' Only a single exact match is deleted; a year without the row is
                            ' skipped.
                            If dtGBR.Rows.Count = 1 Then
                                sqlcmdtext = "DELETE GBRekeningen WHERE Omschrijving ='" & reknumS.Replace("'", "''") & "'"
                                Dim aantal As Integer = data.UpdateTableBoekjaar(sqlcmdtext, Nothing)
                                dtGBR.AcceptChanges()
                            End If
                            connBoekjaar.Close()
                        Next
                    Else
                        ' Reads what the year's file holds now, so an account added or renamed since
                        ' Load is found, and stops at the first matching name.
                        sqlcmdtext = "SELECT * FROM GBRekeningen"
                        DBtabel = "GBRekeningen"
                        select_boekjaar_record()
                        MaxRowsG = dtGBRekeningen.Rows.Count
                        For indxG = 0 To MaxRowsG - 1
                            If dtGBRekeningen.Rows(indxG)(1) = reknumS Then
                                If dtGBRekeningen.Rows(indxG)(2) = 0 And dtGBRekeningen.Rows(indxG)(3) = 0 Then
                                    sqlcmdtext = "DELETE GBRekeningen WHERE Omschrijving ='" & reknumS.Replace("'", "''") & "'"
                                    DBtabel = "GBRekeningen"
                                    delete_boekjaar_record()
                                Else
                                    MsgBox("Er is reeds geboekt op deze rekening en kan daarom niet verwijderd worden!")
                                    Exit Sub
                                End If
                                Exit For
                            End If
                        Next
                    End If
                Catch ex As Exception
                    MsgBox("Fout: - " & Err.Number & vbCrLf & "Routine: " & calling_routine)
                    MsgBox(ex.Message)
                    querie_ok = False
                    MsgBox("Er is een fout opgetreden! Bestanden worden hersteld en bewerking wordt afgebroken.")
                    connBoekjaar.Close()
                    ' Per-year backups exist only for several running years; a single year has its
                    ' backup from backup_boekjaar.
                    If dtBoekjaren.Rows.Count > 1 Then
                        For b = 0 To dtBoekjaren.Rows.Count - 1
                            actiefboekjaar = dtBoekjaren.Rows(b)(0)
                            herstel_actiefboekjaar()
                        Next
                    Else
                        herstel_boekjaar()
                    End If
                    ' The bu_ok value left by the restore routines decides which message is shown.
                    If Not bu_ok Then
                        MsgBox("Herstel van bestanden is NIET gelukt! Meldt dit probleem bij Voorbeeld Softwarebeheer.")
                    Else
                        MsgBox("Bestanden zijn hersteld. Gegevens zijn NIET verwerkt.")
                    End If
                End Try
                If Not querie_ok Then
                    querie_ok = True
                    bu_ok = True
                    Exit Sub
                End If
                'terugplaatsing rekeningnummer in de grootboektabel
                sqlcmdtext = "INSERT INTO Grootboektabel (RekeningNummer, RekeningNaam, RekeningSoort, Selectie) VALUES (@0, @1, @2, @3)"
                RekeningNummer = dtGrootboekschema.Rows(indxS)(0)
                RekeningNaam = dtGrootboekschema.Rows(indxS)(1)
                RekeningSoort = dtGrootboekschema.Rows(indxS)(2)
                Selectie = dtGrootboekschema.Rows(indxS)(3)
                'verwerking toevoegen aan grootboectabel
                insert_update_grootboektabel(RekeningNummer, RekeningNaam, RekeningSoort, Selectie)
                check_result()
                If Not querie_ok Then
                    querie_ok = True
                    bu_ok = True
                    Exit Sub
                End If
                'verwijderen uit grootboekschema
                sqlcmdtext = "DELETE Grootboekschema WHERE RekeningNummer =" & reknumS.Substring(0, 4)
                DBtabel = "Grootboekschema"
                delete_vve_record()
                check_result()
                If Not querie_ok Then
                    querie_ok = True
                    bu_ok = True
                    Exit Sub
                End If
                MsgBox("Geselecteerde Grootboek rekening verwijderd uit het Schema")
            End If
        Next
        'toevoeging grootboekrekening laten zien van beschikbare rekeningen
        'indien filter zonder resultaat geen rekeningen tonen
        sqlcmdtext = "SELECT * FROM Grootboektabel"
        check_filter()
        'laad gegevens in listbox grootboektabel
        LaadListboxLijst()
        If Not querie_ok Then
            querie_ok = True
            MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens.- " & calling_routine)
            Exit Sub
        End If
        MaxRowsL = dtGrootboektabel.Rows.Count
        For indxL = 0 To MaxRowsL - 1
            With ListBoxGBRlijst
                .Items.Add(dtGrootboektabel.Rows(indxL)(1))
                .Sorted = True
            End With
        Next
        'verwijder gegevens uit vorige schema listbox
        LaadListboxSchema()
        If Not querie_ok Then
            querie_ok = True
            MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens.- " & calling_routine)
            Exit Sub
        End If
        MaxRowsS = dtGrootboekschema.Rows.Count
        For indxS = 0 To dtGrootboekschema.Rows.Count - 1
            With ListBoxGBRschema
                .Items.Add(dtGrootboekschema.Rows(indxS)(1))
                .Sorted = True
            End With
        Next
        ' The selection is gone after the reload, so the button waits for a new pick.
        ButtonUitSchema.Enabled = False
    End Sub

    Private Sub ButtonSluiten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSluiten.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Prepares a rename by splitting the selected text into number and name and showing the edit
    ''' controls. ButtonAanpassen becomes visible only here, so reknumS holds this selection when
    ''' that button is first clicked.
    ''' </summary>
    Private Sub ButtonGBRwijzigen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonGBRwijzigen.Click
        reknumS = ListBoxGBRschema.SelectedItem
        If reknumS Is Nothing Then Exit Sub
        Dim naam As String
        ' For "1234 - Naam", Substring(0, 4) gives "1234" and Substring(7) skips the seven
        ' characters "1234 - " to give "Naam". The text must be at least seven characters long, or
        ' Substring throws.
        Dim nummer As String = reknumS.Substring(0, 4)
        naam = reknumS.Substring(7)

        ' These numbers keep their names; the check compares only the four-character number.
        If nummer = "1300" Or nummer = "1310" Or nummer = "1320" _
        Or nummer = "1400" Or nummer = "1410" Or nummer = "1420" _
        Or nummer = "2180" Or nummer = "2500" Or nummer = "2600" _
        Or nummer = "9010" Then
            MsgBox("Deze naam kan helaas niet gewijzigd worden.")
        Else
            Label11.Visible = True
            TextBoxGBRnaam.Visible = True
            ButtonAanpassen.Visible = True
            TextBoxGBRnaam.Text = naam
        End If
    End Sub

    ''' <summary>
    ''' Turns the group chosen in ComboBoxGBRgroep into a Grootboektabel query that matches a prefix
    ''' of RekeningNummer. For example, "40xx - Verzekeringen" gives LIKE '40%', which matches 4010
    ''' but not 4100. The first matching text wins and exits, and text that matches no group leaves
    ''' sqlcmdtext unchanged, which is why the move handlers set the plain query just before the
    ''' call.
    ''' </summary>
    Private Sub check_filter()
        Dim sel As String = ComboBoxGBRgroep.Text
        If sel = "Alle beschikbare rekeningen" Then
            sqlcmdtext = "SELECT * FROM Grootboektabel"
            Exit Sub
        End If
        If sel = "01xx - Reserves" Then
            sqlcmdtext = "SELECT * FROM Grootboektabel WHERE RekeningNummer LIKE '01%'"
            Exit Sub
        End If
        If sel = "11xx - Kasboeken" Then
            sqlcmdtext = "SELECT * FROM Grootboektabel WHERE RekeningNummer LIKE '110%'"
            Exit Sub
        End If
        If sel = "112x - Bankrekeningen" Then
            sqlcmdtext = "SELECT * FROM Grootboektabel WHERE RekeningNummer LIKE '112%'"
            Exit Sub
        End If
        If sel = "114x - Spaarrekeningen" Then
            sqlcmdtext = "SELECT * FROM Grootboektabel WHERE RekeningNummer LIKE '113%'"
            Exit Sub
        End If
        If sel = "13xx - Vorderingen" Then
            sqlcmdtext = "SELECT * FROM Grootboektabel WHERE RekeningNummer LIKE '13%'"
            Exit Sub
        End If
        If sel = "14xx - Kortlopende schulden" Then
            sqlcmdtext = "SELECT * FROM Grootboektabel WHERE RekeningNummer LIKE '14%'"
            Exit Sub
        End If
        If sel = "21xx - Tussenrekeningen" Then
            sqlcmdtext = "SELECT * FROM Grootboektabel WHERE RekeningNummer LIKE '21%'"
            Exit Sub
        End If
        If sel = "40xx - Verzekeringen" Then
            sqlcmdtext = "SELECT * FROM Grootboektabel WHERE RekeningNummer LIKE '40%'"
            Exit Sub
        End If
        If sel = "41xx - Dagelijks onderhoud" Then
            sqlcmdtext = "SELECT * FROM Grootboektabel WHERE RekeningNummer LIKE '41%'"
            Exit Sub
        End If
        If sel = "42xx - Nutsvoorzieningen" Then
            sqlcmdtext = "SELECT * FROM Grootboektabel WHERE RekeningNummer LIKE '42%'"
            Exit Sub
        End If
        If sel = "43xx - Verenigingskosten" Then
            sqlcmdtext = "SELECT * FROM Grootboektabel WHERE RekeningNummer LIKE '43%'"
            Exit Sub
        End If
        If sel = "44xx - Dotaties reserve" Then
            sqlcmdtext = "SELECT * FROM Grootboektabel WHERE RekeningNummer LIKE '44%'"
            Exit Sub
        End If
        If sel = "45xx - Overige kosten" Then
            sqlcmdtext = "SELECT * FROM Grootboektabel WHERE RekeningNummer LIKE '45%'"
            Exit Sub
        End If
        If sel = "80xx - Opbrengsten" Then
            sqlcmdtext = "SELECT * FROM Grootboektabel WHERE RekeningNummer LIKE '80%'"
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Only the available list depends on the filter, so only that list is reloaded. This handler
    ''' does not preset sqlcmdtext, so a combo text that matches no group reuses whatever query ran
    ''' last.
    ''' </summary>
    Private Sub ComboBoxGBRgroep_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxGBRgroep.SelectedIndexChanged
        check_filter()
        'vul de listbox grootboektabel
        LaadListboxLijst()
        If Not querie_ok Then
            querie_ok = True
            MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens.- " & calling_routine)
            Exit Sub
        End If
        MaxRowsL = dtGrootboektabel.Rows.Count
        For indxL = 0 To MaxRowsL - 1
            With ListBoxGBRlijst
                .Items.Add(dtGrootboektabel.Rows(indxL)(1))
                .Sorted = True
            End With
        Next
    End Sub
    ''' <summary>
    ''' Applies the name typed in TextBoxGBRnaam. The chart is updated first and then GBRekeningen
    ''' in every running year, so both hold the same "number - name" text that the lists and the
    ''' name-based DELETE statements rely on.
    ''' </summary>
    Private Sub ButtonAanpassen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAanpassen.Click
        Dim naam As String
        Dim nummer As String
        calling_routine = "(FormGrootboekschema - Aanpassen)"
        '***** voer backup uit voor de zheer zeker *****
        backup_boekjaar()
        backup_vve()
        If Not bu_ok Then
            MsgBox("Er kan geen backup van de bestanden gemaakt worden! Bewerking wordt afgebroken.")
            bu_ok = True
            Exit Sub
        End If
        nummer = reknumS.Substring(0, 4)
        naam = TextBoxGBRnaam.Text
        'pas de naam aan in Grootboekschema en GBRekeningen
        sqlcmdtext = "UPDATE Grootboekschema SET RekeningNaam = @1 WHERE RekeningNummer = @0"
        ' The number prefix is rebuilt so the stored name keeps the "1234 - " form: number "1234"
        ' and the typed text "Nieuw" give "1234 - Nieuw".
        RekeningNaam = nummer & " - " & naam
        RekeningNummer = nummer
        insert_update_grootboekschema(RekeningNummer, RekeningNaam, RekeningSoort, Selectie)
        check_result()
        If Not querie_ok Then
            querie_ok = True
            bu_ok = True
            Exit Sub
        End If
        sqlcmdtext = "SELECT * FROM Boekjaren WHERE Status = 'Lopend (actief)'"
        DBtabel = "Boekjaren"
        select_vve_record()
        If Not querie_ok Then
            querie_ok = True
            MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens.- " & calling_routine)
            Exit Sub
        End If
        'pas alle boekjaren aan
        sqlcmdtext = "UPDATE GBRekeningen SET Omschrijving = @1 WHERE Rekeningnummer = @0"
        If dtBoekjaren.Rows.Count > 1 Then
            For x = 0 To dtBoekjaren.Rows.Count - 1
                actiefboekjaar = dtBoekjaren.Rows(x)(0)
                insert_all_gbrekeningen(RekeningNummer, RekeningNaam, TotaalDebet, TotaalCredit, Typerek, Saldo)
            Next
        Else
            insert_update_gbrekeningen(RekeningNummer, RekeningNaam, TotaalDebet, TotaalCredit, Typerek, Saldo)
        End If
        check_result()
        If Not querie_ok Then
            querie_ok = True
            bu_ok = True
            Exit Sub
        End If
        MsgBox("Aanpassing van grootboeknaam is uitgevoerd.")
        ' Hides the edit controls again and reloads only the chart list, because a rename does not
        ' change Grootboektabel.
        Label11.Visible = False
        TextBoxGBRnaam.Visible = False
        ButtonAanpassen.Visible = False
        LaadListboxSchema()
        If Not querie_ok Then
            querie_ok = True
            MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens.- " & calling_routine)
            Exit Sub
        End If
        MaxRowsS = dtGrootboekschema.Rows.Count
        For indxS = 0 To dtGrootboekschema.Rows.Count - 1
            With ListBoxGBRschema
                .Items.Add(dtGrootboekschema.Rows(indxS)(1))
                .Sorted = True
            End With
        Next
    End Sub
End Class
