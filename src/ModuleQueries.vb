''' <summary>
''' Reads, deletes and writes records for two databases through one shared Class_Sql instance: the
''' VvE file, reached through connVVE, and the year's file, reached through connBoekjaar. Before
''' calling a routine, a caller sets sqlcmdtext, sets DBtabel for selects and deletes, and sets
''' calling_routine. Each routine calls the matching GetConnection routine, runs the command, and
''' closes that connection in a Finally block. Selects replace one of the module-level DataTables.
''' No failure is rethrown: each is shown in message boxes and recorded by setting querie_ok to
''' False, and check_result later turns that into a restore of both files.
''' </summary>
Module ModuleQueries

    ''' <summary>
    ''' Every routine in this module goes through this one Class_Sql instance. It is created with
    ''' New when the module loads, so it already exists the first time a form calls in.
    ''' </summary>
    Public data As New Class_Sql
    ''' <summary>
    ''' Every routine reads this command text when it is called instead of taking it as an argument,
    ''' and nothing here changes it. It must therefore be set just before each call, or the previous
    ''' command runs again.
    ''' </summary>
    Public sqlcmdtext As String
    ''' <summary>
    ''' Holds what UpdateTableVVE or UpdateTableBoekjaar returns. It is private to the module and
    ''' each write or delete overwrites it.
    ''' </summary>
    Dim recordcount As Integer
    ''' <summary>
    ''' The select and delete routines compare this table name in their Select Case blocks. None of
    ''' those blocks has a Case Else, so a name that matches no case runs no command and changes no
    ''' DataTable.
    ''' </summary>
    Public DBtabel As String
    ''' <summary>
    ''' One DataTable for each VvE-file table, from dtBegrotingen to dtVvEVerdeelsleutels. Each
    ''' holds the latest select_vve_record result for its table, and delete_vve_record calls
    ''' AcceptChanges on it.
    ''' </summary>
    Public dtBegrotingen As New DataTable
    Public dtBoekjaren As New DataTable
    Public dtContracten As New DataTable
    Public dtEigenaarregister As New DataTable
    Public dtEigendomsoverdracht As New DataTable
    Public dtGrootboekschema As New DataTable
    Public dtGrootboektabel As New DataTable
    Public dtOnderhoud As New DataTable
    Public dtReparaties As New DataTable
    Public dtRelaties As New DataTable
    Public dtVvEAlgemeen As New DataTable
    Public dtVvEAppartementen As New DataTable
    Public dtVvEBankrekeningen As New DataTable
    Public dtVvEBestuur As New DataTable
    Public dtVvEVerdeelsleutels As New DataTable
    ''' <summary>
    ''' One DataTable for each table in the year's file, from dtBankafschriften to dtVoorschot.
    ''' select_boekjaar_record fills them and delete_boekjaar_record calls AcceptChanges on them.
    ''' </summary>
    Public dtBankafschriften As New DataTable
    Public dtBegroting As New DataTable
    Public dtBegrotingEM As New DataTable
    Public dtEenmaligebijdrage As New DataTable
    Public dtGBKaarten As New DataTable
    Public dtGBRekeningen As New DataTable
    Public dtInkoopfacturen As New DataTable
    Public dtKasboek As New DataTable
    Public dtMemoriaal As New DataTable
    Public dtProlongatie As New DataTable
    Public dtServicekosten As New DataTable
    Public dtSpaarafschriften As New DataTable
    Public dtVerkoopfacturen As New DataTable
    Public dtVoorschot As New DataTable
    ''' <summary>
    ''' Starts True and is set to False by a failed query, here or in a form. It records that
    ''' some query failed, and check_result reads it later.
    ''' </summary>
    Public querie_ok As Boolean = True
    ''' <summary>
    ''' Set by the caller and used only inside the error messages, so the user can see which
    ''' routine's query failed.
    ''' </summary>
    Public calling_routine As String

    ''' <summary>
    ''' Turns a recorded failure into a restore. When querie_ok is True it does nothing. When it is
    ''' False it closes connBoekjaar, restores the year's file and then the VvE file, and reports
    ''' the result from bu_ok. querie_ok is not reset here, so calling this again after the same
    ''' failure repeats the whole restore.
    ''' </summary>
    Function check_result() As Boolean

        If querie_ok = False Then
            MsgBox("Er is een fout opgetreden! Bestanden worden hersteld en bewerking wordt afgebroken.")
            ' A caller's open connection to the year's file would keep the backup from being
            ' copied over it.
            connBoekjaar.Close()
            ' Both restore calls always run, one after the other, before any result is shown.
            herstel_boekjaar()
            herstel_vve()

            ' bu_ok is not set in this module. Whatever value it holds after both restore calls
            ' decides which of the two messages the user sees.
            If bu_ok = False Then
                MsgBox("Herstel van bestanden is NIET gelukt! Meldt dit probleem bij Beheerbureau Noord.")
            Else
                MsgBox("Bestanden zijn hersteld. Gegevens zijn NIET verwerkt.")
            End If

        End If
    End Function

    ''' <summary>
    ''' Loads rows from the VvE file into the DataTable that DBtabel names, using sqlcmdtext as the
    ''' query. Example: with DBtabel = "Relaties", only the Relaties case runs, so dtRelaties is
    ''' emptied and then pointed at the table GetTableVVE returns, and every other dt field is left
    ''' untouched.
    ''' </summary>
    Function select_vve_record() As Boolean

        ' This call sits outside the Try. An exception from it therefore leaves this routine
        ' uncaught, and querie_ok is not set.
        GetConnectionVVE()

        Try
            ' DBtabel must equal one of these case strings. Any other value falls through, runs no
            ' query, and leaves every DataTable as it was.
            Select Case DBtabel
                Case "Begrotingen"
                    ' Clear empties the old DataTable object before the field is pointed at the
                    ' new one. Anything still holding the old object, such as a bound control,
                    ' then sees an empty table, and the new rows exist only in the returned
                    ' object. If GetTableVVE throws, the field still points to the old object,
                    ' which is now empty.
                    dtBegrotingen.Clear()
                    dtBegrotingen = data.GetTableVVE(sqlcmdtext)
                Case "Boekjaren"
                    dtBoekjaren.Clear()
                    dtBoekjaren = data.GetTableVVE(sqlcmdtext)
                Case "Contracten"
                    dtContracten.Clear()
                    dtContracten = data.GetTableVVE(sqlcmdtext)
                Case "Eigenaarregister"
                    dtEigenaarregister.Clear()
                    dtEigenaarregister = data.GetTableVVE(sqlcmdtext)
                Case "Eigendomsoverdracht"
                    dtEigendomsoverdracht.Clear()
                    dtEigendomsoverdracht = data.GetTableVVE(sqlcmdtext)
                Case "Grootboekschema"
                    dtGrootboekschema.Clear()
                    dtGrootboekschema = data.GetTableVVE(sqlcmdtext)
                Case "Grootboektabel"
                    dtGrootboektabel.Clear()
                    dtGrootboektabel = data.GetTableVVE(sqlcmdtext)
                Case "Onderhoud"
                    dtOnderhoud.Clear()
                    dtOnderhoud = data.GetTableVVE(sqlcmdtext)
                Case "Reparaties"
                    dtReparaties.Clear()
                    dtReparaties = data.GetTableVVE(sqlcmdtext)
                Case "Relaties"
                    dtRelaties.Clear()
                    dtRelaties = data.GetTableVVE(sqlcmdtext)
                Case "VvEAlgemeen"
                    dtVvEAlgemeen.Clear()
                    dtVvEAlgemeen = data.GetTableVVE(sqlcmdtext)
                Case "VvEAppartementen"
                    dtVvEAppartementen.Clear()
                    dtVvEAppartementen = data.GetTableVVE(sqlcmdtext)
                Case "VvEBankrekeningen"
                    dtVvEBankrekeningen.Clear()
                    dtVvEBankrekeningen = data.GetTableVVE(sqlcmdtext)
                Case "VvEBestuur"
                    dtVvEBestuur.Clear()
                    dtVvEBestuur = data.GetTableVVE(sqlcmdtext)
                Case "VvEVerdeelsleutels"
                    dtVvEVerdeelsleutels.Clear()
                    dtVvEVerdeelsleutels = data.GetTableVVE(sqlcmdtext)
            End Select

        Catch ex As Exception
            ' Any exception from the query lands here. Two message boxes show the table,
            ' Err.Number, calling_routine and the exception text. querie_ok is then set to False
            ' instead of rethrowing, so the caller carries on and must check the flag, usually
            ' through check_result.
            MsgBox("Fout: Query-select " & DBtabel & " - Error nr.: " & Err.Number & vbCrLf & _
            "Routine: " & calling_routine)
            MsgBox(ex.Message)
            querie_ok = False
        Finally
            ' Runs after success and after failure, so connVVE is closed after every select,
            ' including one where DBtabel matched no case.
            connVVE.Close()
        End Try

    End Function

    ''' <summary>
    ''' Same pattern as select_vve_record, applied to the year's file. It uses
    ''' GetConnectionBoekjaar, data.GetTableBoekjaar and the DataTables from dtBankafschriften to
    ''' dtVoorschot, and closes connBoekjaar at the end.
    ''' </summary>
    Function select_boekjaar_record() As Boolean

        GetConnectionBoekjaar()

        Try
            ' Only these year-file table names are accepted. A VvE-file name such as "Relaties"
            ' matches nothing here and runs no query.
            Select Case DBtabel
                Case "Bankafschriften"
                    ' As in select_vve_record, the old object is emptied first. If
                    ' GetTableBoekjaar throws, the chosen table is left empty rather than holding
                    ' its previous rows.
                    dtBankafschriften.Clear()
                    dtBankafschriften = data.GetTableBoekjaar(sqlcmdtext)
                Case "Begroting"
                    dtBegroting.Clear()
                    dtBegroting = data.GetTableBoekjaar(sqlcmdtext)
                Case "BegrotingEM"
                    dtBegrotingEM.Clear()
                    dtBegrotingEM = data.GetTableBoekjaar(sqlcmdtext)
                Case "Eenmaligebijdrage"
                    dtEenmaligebijdrage.Clear()
                    dtEenmaligebijdrage = data.GetTableBoekjaar(sqlcmdtext)
                Case "GBKaarten"
                    dtGBKaarten.Clear()
                    dtGBKaarten = data.GetTableBoekjaar(sqlcmdtext)
                Case "GBRekeningen"
                    dtGBRekeningen.Clear()
                    dtGBRekeningen = data.GetTableBoekjaar(sqlcmdtext)
                Case "Inkoopfacturen"
                    dtInkoopfacturen.Clear()
                    dtInkoopfacturen = data.GetTableBoekjaar(sqlcmdtext)
                Case "Kasboek"
                    dtKasboek.Clear()
                    dtKasboek = data.GetTableBoekjaar(sqlcmdtext)
                Case "Memoriaal"
                    dtMemoriaal.Clear()
                    dtMemoriaal = data.GetTableBoekjaar(sqlcmdtext)
                Case "Prolongatie"
                    dtProlongatie.Clear()
                    dtProlongatie = data.GetTableBoekjaar(sqlcmdtext)
                Case "Servicekosten"
                    dtServicekosten.Clear()
                    dtServicekosten = data.GetTableBoekjaar(sqlcmdtext)
                Case "Spaarafschriften"
                    dtSpaarafschriften.Clear()
                    dtSpaarafschriften = data.GetTableBoekjaar(sqlcmdtext)
                Case "Verkoopfacturen"
                    dtVerkoopfacturen.Clear()
                    dtVerkoopfacturen = data.GetTableBoekjaar(sqlcmdtext)
                Case "Voorschot"
                    dtVoorschot.Clear()
                    dtVoorschot = data.GetTableBoekjaar(sqlcmdtext)
            End Select

        Catch ex As Exception
            ' Same handling as the VvE select: the failure is reported and recorded in querie_ok,
            ' not rethrown.
            MsgBox("Fout: Query-select " & DBtabel & " - Error nr.: " & Err.Number & vbCrLf & _
            "Routine: " & calling_routine)
            MsgBox(ex.Message)
            querie_ok = False
        Finally
            ' Closes connBoekjaar whether the select succeeded, failed or matched no case.
            connBoekjaar.Close()
        End Try

    End Function

    ''' <summary>
    ''' Runs the delete in sqlcmdtext against the VvE file, then calls AcceptChanges on the
    ''' DataTable that DBtabel names. Rows the caller has already marked Deleted in that table are
    ''' then dropped from it, and the remaining rows go back to Unchanged. This keeps the in-memory
    ''' table in line with the file without reloading it.
    ''' </summary>
    Function delete_vve_record() As Boolean

        GetConnectionVVE()

        Try
            ' Every case runs the same command, and DBtabel only picks which DataTable gets
            ' AcceptChanges. No case here is named "Relaties", so that name runs no delete in this
            ' routine, even though select_vve_record accepts it.
            Select Case DBtabel
                Case "Begrotingen"
                    ' The value returned by the command is kept in recordcount, which the next
                    ' call overwrites.
                    recordcount = data.UpdateTableVVE(sqlcmdtext)
                    ' AcceptChanges runs only after the command returns. If UpdateTableVVE throws,
                    ' it is skipped and the table keeps its pending changes, just as the file
                    ' keeps its rows.
                    dtBegrotingen.AcceptChanges()
                Case "Boekjaren"
                    recordcount = data.UpdateTableVVE(sqlcmdtext)
                    dtBoekjaren.AcceptChanges()
                Case "Contracten"
                    recordcount = data.UpdateTableVVE(sqlcmdtext)
                    dtContracten.AcceptChanges()
                Case "Eigenaarregister"
                    recordcount = data.UpdateTableVVE(sqlcmdtext)
                    dtEigenaarregister.AcceptChanges()
                Case "Eigendomsoverdracht"
                    recordcount = data.UpdateTableVVE(sqlcmdtext)
                    dtEigendomsoverdracht.AcceptChanges()
                Case "Grootboekschema"
                    recordcount = data.UpdateTableVVE(sqlcmdtext)
                    dtGrootboekschema.AcceptChanges()
                Case "Grootboektabel"
                    recordcount = data.UpdateTableVVE(sqlcmdtext)
                    dtGrootboektabel.AcceptChanges()
                Case "Onderhoud"
                    recordcount = data.UpdateTableVVE(sqlcmdtext)
                    dtOnderhoud.AcceptChanges()
                Case "Reparaties"
                    recordcount = data.UpdateTableVVE(sqlcmdtext)
                    dtReparaties.AcceptChanges()
                Case "VvEAlgemeen"
                    recordcount = data.UpdateTableVVE(sqlcmdtext)
                    dtVvEAlgemeen.AcceptChanges()
                Case "VvEAppartementen"
                    recordcount = data.UpdateTableVVE(sqlcmdtext)
                    dtVvEAppartementen.AcceptChanges()
                Case "VvEBankrekeningen"
                    recordcount = data.UpdateTableVVE(sqlcmdtext)
                    dtVvEBankrekeningen.AcceptChanges()
                Case "VvEBestuur"
                    recordcount = data.UpdateTableVVE(sqlcmdtext)
                    dtVvEBestuur.AcceptChanges()
                Case "VvEVerdeelsleutels"
                    recordcount = data.UpdateTableVVE(sqlcmdtext)
                    dtVvEVerdeelsleutels.AcceptChanges()
            End Select
        Catch ex As Exception
            ' Failure handling matches the selects: two message boxes, then querie_ok is set to
            ' False, and the exception goes no further.
            MsgBox("Fout: Query-delete " & DBtabel & " - Error nr.: " & Err.Number & vbCrLf & _
            "Routine: " & calling_routine)
            MsgBox(ex.Message)
            querie_ok = False

        Finally
            ' Closes connVVE after every delete attempt, including one where no case matched.
            connVVE.Close()

        End Try

    End Function

    ''' <summary>
    ''' Mirror of delete_vve_record for the year's file, using UpdateTableBoekjaar and the year's
    ''' DataTables. The order is the same: the command runs first, and AcceptChanges runs only if
    ''' the command returned without an exception.
    ''' </summary>
    Function delete_boekjaar_record() As Boolean

        GetConnectionBoekjaar()

        Try
            ' Accepts the same table names as select_boekjaar_record. Any other name runs no
            ' command, but the connection is still opened and closed.
            Select Case DBtabel
                Case "Bankafschriften"
                    recordcount = data.UpdateTableBoekjaar(sqlcmdtext)
                    dtBankafschriften.AcceptChanges()
                Case "Begroting"
                    recordcount = data.UpdateTableBoekjaar(sqlcmdtext)
                    dtBegroting.AcceptChanges()
                Case "BegrotingEM"
                    recordcount = data.UpdateTableBoekjaar(sqlcmdtext)
                    dtBegrotingEM.AcceptChanges()
                Case "Eenmaligebijdrage"
                    recordcount = data.UpdateTableBoekjaar(sqlcmdtext)
                    dtEenmaligebijdrage.AcceptChanges()
                Case "GBKaarten"
                    recordcount = data.UpdateTableBoekjaar(sqlcmdtext)
                    dtGBKaarten.AcceptChanges()
                Case "GBRekeningen"
                    recordcount = data.UpdateTableBoekjaar(sqlcmdtext)
                    dtGBRekeningen.AcceptChanges()
                Case "Inkoopfacturen"
                    recordcount = data.UpdateTableBoekjaar(sqlcmdtext)
                    dtInkoopfacturen.AcceptChanges()
                Case "Kasboek"
                    recordcount = data.UpdateTableBoekjaar(sqlcmdtext)
                    dtKasboek.AcceptChanges()
                Case "Memoriaal"
                    recordcount = data.UpdateTableBoekjaar(sqlcmdtext)
                    dtMemoriaal.AcceptChanges()
                Case "Prolongatie"
                    recordcount = data.UpdateTableBoekjaar(sqlcmdtext)
                    dtProlongatie.AcceptChanges()
                Case "Servicekosten"
                    recordcount = data.UpdateTableBoekjaar(sqlcmdtext)
                    dtServicekosten.AcceptChanges()
                Case "Spaarafschriften"
                    recordcount = data.UpdateTableBoekjaar(sqlcmdtext)
                    dtSpaarafschriften.AcceptChanges()
                Case "Verkoopfacturen"
                    recordcount = data.UpdateTableBoekjaar(sqlcmdtext)
                    dtVerkoopfacturen.AcceptChanges()
                Case "Voorschot"
                    recordcount = data.UpdateTableBoekjaar(sqlcmdtext)
                    ' Voorschot follows the same order as every other case, so a failed command
                    ' leaves dtVoorschot's pending deletions in place.
                    dtVoorschot.AcceptChanges()
            End Select

        Catch ex As Exception
            ' Reported and recorded in querie_ok like the VvE deletes. Nothing is rethrown to the
            ' caller.
            MsgBox("Fout: Query-delete " & DBtabel & " - Error nr.: " & Err.Number & vbCrLf & _
            "Routine: " & calling_routine)
            MsgBox(ex.Message)
            querie_ok = False
        Finally
            connBoekjaar.Close()

        End Try

    End Function


    ''' <summary>
    ''' Writes one Begrotingen row with the insert or update command in sqlcmdtext; that text alone
    ''' decides whether it inserts or updates. The parameters have no declared type, so they arrive
    ''' as Object and go into the value array unchanged.
    ''' </summary>
    Sub insert_update_begrotingen(ByVal BoekjaarB, ByVal Status, ByVal Datum)

        GetConnectionVVE()

        Try
            ' The value array carries no names, so position alone links each value to the command.
            ' sqlcmdtext must expect BoekjaarB, Status and Datum in that order.
            recordcount = data.UpdateTableVVE(sqlcmdtext, {BoekjaarB, Status, Datum})

        Catch ex As Exception
            ' All insert and update routines share this handling: report, set querie_ok to False,
            ' and let Finally close the connection. None of them touches a DataTable, so a caller
            ' must select again to see the change in memory.
            MsgBox("Fout: Query-insert/update Begrotingen - Error nr.: " & Err.Number & vbCrLf & _
            "Routine: " & calling_routine)
            MsgBox(ex.Message)
            querie_ok = False
        Finally
            connVVE.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Every Boekjaren value is a String, including Ingangsdatum and Looptijd. Dates and numbers
    ''' therefore travel as text, in whatever format the caller built.
    ''' </summary>
    Sub insert_update_boekjaren(ByVal Boekjaar As String, ByVal Ingangsdatum As String, ByVal Looptijd As String, ByVal Status As String)

        GetConnectionVVE()

        Try
            ' The four values go in the order Boekjaar, Ingangsdatum, Looptijd, Status, and
            ' sqlcmdtext must expect them in that order.
            recordcount = data.UpdateTableVVE(sqlcmdtext, {Boekjaar, Ingangsdatum, Looptijd, Status})
        Catch ex As Exception
            MsgBox("Fout: Query-insert/update Boekjaren - Error nr.: " & Err.Number & vbCrLf & _
            "Routine: " & calling_routine)
            MsgBox(ex.Message)
            querie_ok = False
        Finally
            connVVE.Close()
        End Try

    End Sub
    ''' <summary>
    ''' ID is first in the array, ahead of the contract fields. Unlike most year-file writers below,
    ''' which put ID last, this command must expect ID first.
    ''' </summary>
    Sub insert_update_contracten(ByVal ID As Integer, ByVal Leverancier As String, ByVal Bijzonderheden As String, ByVal ContractNummer As String, _
ByVal Start As String, ByVal Eind As String, ByVal Verlenging As String, ByVal Map As String)

        GetConnectionVVE()

        Try
            ' Eight values, with Map last. Start, Eind and Verlenging are passed as strings, so
            ' their format is whatever the caller supplied.
            recordcount = data.UpdateTableVVE(sqlcmdtext, {ID, Leverancier, Bijzonderheden, ContractNummer, Start, Eind, Verlenging, Map})
        Catch ex As Exception
            MsgBox("Fout: Query-insert/update Contracten - Error nr.: " & Err.Number & vbCrLf & _
            "Routine: " & calling_routine)
            MsgBox(ex.Message)
            querie_ok = False
        Finally
            connVVE.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Five values with ID first, and dates passed as strings. An empty Einddatum is passed on as
    ''' an empty string, not turned into a null here.
    ''' </summary>
    Sub insert_update_eigenaarregister(ByVal ID As Integer, ByVal Appartement As String, _
    ByVal Eigenaar As String, ByVal Begindatum As String, ByVal Einddatum As String)

        GetConnectionVVE()

        Try
            recordcount = data.UpdateTableVVE(sqlcmdtext, {ID, Appartement, Eigenaar, Begindatum, Einddatum})
        Catch ex As Exception
            MsgBox("Fout: Query-insert/update Eigenaarregister - Error nr.: " & Err.Number & vbCrLf & _
            "Routine: " & calling_routine)
            MsgBox(ex.Message)
            querie_ok = False
        Finally
            connVVE.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Eight values with ID first and AkteGepasseerd last. Status and AkteGepasseerd are strings,
    ''' so any yes/no meaning depends on the text the caller passes.
    ''' </summary>
    Sub insert_update_eigendomsoverdracht(ByVal ID As Integer, ByVal DatumOverdracht As String, _
    ByVal Verkoper As String, ByVal Koper As String, ByVal Notaris As String, ByVal Status As String, _
    ByVal AppIndex As String, ByVal AkteGepasseerd As String)

        GetConnectionVVE()

        Try
            recordcount = data.UpdateTableVVE(sqlcmdtext, {ID, DatumOverdracht, Verkoper, Koper, Notaris, Status, AppIndex, AkteGepasseerd})
        Catch ex As Exception
            MsgBox("Fout: Query-insert/update Eigendomsoverdracht - Error nr.: " & Err.Number & vbCrLf & _
            "Routine: " & calling_routine)
            MsgBox(ex.Message)
            querie_ok = False
        Finally
            connVVE.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Takes the same four values in the same order as insert_update_grootboektabel and differs
    ''' only in the table named in its error message. Which table is actually written depends only
    ''' on sqlcmdtext.
    ''' </summary>
    Sub insert_update_grootboekschema(ByVal RekeningNummer As String, ByVal RekeningNaam As String, _
    ByVal RekeningSoort As String, ByVal Selectie As String)

        GetConnectionVVE()

        Try
            recordcount = data.UpdateTableVVE(sqlcmdtext, {RekeningNummer, RekeningNaam, RekeningSoort, Selectie})

        Catch ex As Exception
            MsgBox("Fout: Query-insert/update Grootboekschema - Error nr.: " & Err.Number & vbCrLf & _
            "Routine: " & calling_routine)
            MsgBox(ex.Message)
            querie_ok = False
        Finally
            connVVE.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Same four values and order as insert_update_grootboekschema. Only the error message text
    ''' differs.
    ''' </summary>
    Sub insert_update_grootboektabel(ByVal RekeningNummer As String, ByVal RekeningNaam As String, _
    ByVal RekeningSoort As String, ByVal Selectie As String)

        GetConnectionVVE()

        Try
            recordcount = data.UpdateTableVVE(sqlcmdtext, {RekeningNummer, RekeningNaam, RekeningSoort, Selectie})

        Catch ex As Exception
            MsgBox("Fout: Query-insert/update Grootboektabel - Error nr.: " & Err.Number & vbCrLf & _
            "Routine: " & calling_routine)
            MsgBox(ex.Message)
            querie_ok = False
        Finally
            connVVE.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Twelve values, ID first, then Plandatum through DatumUitgevoerd exactly as listed.
    ''' VveContact is the ninth value here.
    ''' </summary>
    Sub insert_update_onderhoud(ByVal ID As Integer, ByVal Plandatum As String, ByVal SoortWerk As String, _
        ByVal Status As String, ByVal Omschrijving As String, ByVal Uitvoerende As String, _
        ByVal Locatie As String, ByVal Leverancier As String, ByVal VveContact As String, ByVal DatumOpgevoerd As String, _
        ByVal DatumAfspraak As String, ByVal DatumUitgevoerd As String)

        GetConnectionVVE()

        Try
            recordcount = data.UpdateTableVVE(sqlcmdtext, {ID, Plandatum, SoortWerk, Status, Omschrijving, Uitvoerende, Locatie, Leverancier, VveContact, DatumOpgevoerd, DatumAfspraak, DatumUitgevoerd})

        Catch ex As Exception
            MsgBox("Fout: Query-insert/update Onderhoud - Error nr.: " & Err.Number & vbCrLf & _
            "Routine: " & calling_routine)
            MsgBox(ex.Message)
            querie_ok = False
        Finally
            connVVE.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Thirteen values, ID first. VVEcontact comes last here, whereas the Onderhoud writer passes
    ''' it ninth, so the two commands cannot share a value layout.
    ''' </summary>
    Sub insert_update_reparaties(ByVal ID As Integer, ByVal DatumMelding As String, ByVal SoortReparatie As String, _
    ByVal Status As String, ByVal Omschrijving As String, ByVal Melder As String, _
    ByVal Uitvoerende As String, ByVal Locatie As String, ByVal Leverancier As String, _
    ByVal DatumInBehandeling As String, ByVal DatumAfspraak As String, ByVal DatumAfgehandeld As String, _
    ByVal VVEcontact As String)

        GetConnectionVVE()

        Try
            recordcount = data.UpdateTableVVE(sqlcmdtext, {ID, DatumMelding, SoortReparatie, Status, _
            Omschrijving, Melder, Uitvoerende, Locatie, Leverancier, DatumInBehandeling, DatumAfspraak, _
            DatumAfgehandeld, VVEcontact})
        Catch ex As Exception
            MsgBox("Fout: Query-insert/update Reparaties - Error nr.: " & Err.Number & vbCrLf & _
            "Routine: " & calling_routine)
            MsgBox(ex.Message)
            querie_ok = False
        Finally
            connVVE.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Thirteen values with no ID. TotaalStemmen and TotaalBreukdelen, the ninth and tenth, are
    ''' passed as Integer and every other value as a String.
    ''' </summary>
    Sub insert_update_vvealgemeen(ByVal AkteNaam As String, ByVal CorrespNaam As String, ByVal AdresSecr As String, _
    ByVal Postcode As String, ByVal Plaats As String, ByVal Kadaster As String, ByVal Modelreglement As String, ByVal KVKnummer As String, _
    ByVal TotaalStemmen As Integer, ByVal TotaalBreukdelen As Integer, ByVal Licentie As String, _
    ByVal Telefoonummer As String, ByVal Email As String)

        GetConnectionVVE()

        Try
            recordcount = data.UpdateTableVVE(sqlcmdtext, {AkteNaam, CorrespNaam, AdresSecr, Postcode, Plaats, Kadaster, Modelreglement, KVKnummer, TotaalStemmen, TotaalBreukdelen, Licentie, Telefoonummer, Email})
        Catch ex As Exception
            MsgBox("Fout: Query-insert/update VvEAlgemeen - Error nr.: " & Err.Number & vbCrLf & _
            "Routine: " & calling_routine)
            MsgBox(ex.Message)
            querie_ok = False
        Finally
            connVVE.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Six values keyed by Indexnummer, with no separate ID. Stemmen and Breukdeel are the fourth
    ''' and fifth values, both Integer.
    ''' </summary>
    Sub insert_update_vveappartementen(ByVal Indexnummer As String, ByVal Naam As String, ByVal Bestemming As String, _
    ByVal Stemmen As Integer, ByVal Breukdeel As Integer, ByVal Registernaam As String)

        GetConnectionVVE()

        Try
            recordcount = data.UpdateTableVVE(sqlcmdtext, {Indexnummer, Naam, Bestemming, Stemmen, Breukdeel, Registernaam})
        Catch ex As Exception
            MsgBox("Fout: Query-insert/update VvEAppartementen - Error nr.: " & Err.Number & vbCrLf & _
            "Routine: " & calling_routine)
            MsgBox(ex.Message)
            querie_ok = False
        Finally
            connVVE.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Saldo is declared ByRef but is only read here. Its current value is copied into the array,
    ''' and ID and gbrB follow it as the seventh and eighth values.
    ''' </summary>
    Sub insert_update_vvebankrekeningen(ByVal Banknaam As String, ByVal Tnv As String, ByVal Plaats As String, ByVal Rekeningnr As String, _
    ByVal SoortRekening As String, ByRef Saldo As Decimal, ByVal ID As Integer, ByVal gbrB As String)

        GetConnectionVVE()

        Try
            recordcount = data.UpdateTableVVE(sqlcmdtext, {Banknaam, Tnv, Plaats, Rekeningnr, SoortRekening, Saldo, ID, gbrB})
        Catch ex As Exception When Err.Number = 5
            MsgBox("Rekening " & Rekeningnr & " bestaat al!")
        Catch ex As Exception
            MsgBox("Fout: Query-insert/update VvEBankrekeningen - Error nr.: " & Err.Number & vbCrLf & _
            "Routine: " & calling_routine)
            MsgBox(ex.Message)
            querie_ok = False
        Finally
            connVVE.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Five values, ID first. Begindatum and Einddatum are strings, as in the owner register
    ''' writer.
    ''' </summary>
    Sub insert_update_vvebestuur(ByVal ID As Integer, ByVal Naam As String, _
       ByVal Functie As String, ByVal Begindatum As String, ByVal Einddatum As String)

        GetConnectionVVE()

        Try
            recordcount = data.UpdateTableVVE(sqlcmdtext, {ID, Naam, Functie, Begindatum, Einddatum})
        Catch ex As Exception
            MsgBox("Fout: Query-insert/update VvEBestuur - Error nr.: " & Err.Number & vbCrLf & _
            "Routine: " & calling_routine)
            MsgBox(ex.Message)
            querie_ok = False
        Finally
            connVVE.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Four values keyed by Code. Breukdelen is the third value and the only Integer among them.
    ''' </summary>
    Sub insert_update_vveverdeelsleutels(ByVal Code As String, ByVal Omschrijving As String, _
    ByVal Breukdelen As Integer, ByVal AppIndex As String)

        GetConnectionVVE()

        Try
            recordcount = data.UpdateTableVVE(sqlcmdtext, {Code, Omschrijving, Breukdelen, AppIndex})
        Catch ex As Exception
            MsgBox("Fout: Query-insert/update VvEVerdeelsleutels - Error nr.: " & Err.Number & vbCrLf & _
            "Routine: " & calling_routine)
            MsgBox(ex.Message)
            querie_ok = False
        Finally
            connVVE.Close()
        End Try

    End Sub

    ''' <summary>
    ''' First writer for the year's file. It opens connBoekjaar and passes ten values, with Boekstuk
    ''' first as an Integer, Af and Bij as Decimal amounts, and GBR last.
    ''' </summary>
    Sub insert_update_bankafschriften(ByVal Boekstuk As Integer, ByVal Datum As String, ByVal Afschriftnummer As String, _
    ByVal Tegenrekening As String, ByVal Omschrijving As String, ByVal Af As Decimal, ByVal Bij As Decimal, _
    ByVal Status As String, ByVal Referentie As String, ByVal GBR As String)

        GetConnectionBoekjaar()

        Try
            recordcount = data.UpdateTableBoekjaar(sqlcmdtext, {Boekstuk, Datum, Afschriftnummer, Tegenrekening, _
            Omschrijving, Af, Bij, Status, Referentie, GBR})

        Catch ex As Exception
            MsgBox("Fout: Query-insert/update Bankafschriften - Error nr.: " & Err.Number & vbCrLf & _
            "Routine: " & calling_routine)
            MsgBox(ex.Message)
            querie_ok = False
        Finally
            connBoekjaar.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Four values with ID last. Bedrag is a Decimal and goes in the second position.
    ''' </summary>
    Sub insert_update_begroting(ByVal Begrotingspost As String, ByVal Bedrag As Decimal, ByVal Verdeelsleutel As String, _
    ByVal ID As Integer)

        GetConnectionBoekjaar()

        Try
            recordcount = data.UpdateTableBoekjaar(sqlcmdtext, {Begrotingspost, Bedrag, Verdeelsleutel, ID})

        Catch ex As Exception
            MsgBox("Fout: Query-insert/update Begroting - Error nr.: " & Err.Number & vbCrLf & _
            "Routine: " & calling_routine)
            MsgBox(ex.Message)
            querie_ok = False
        Finally
            connBoekjaar.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Same layout as insert_update_begroting, with Betaaldatum added before ID, making five values
    ''' with ID last.
    ''' </summary>
    Sub insert_update_begrotingem(ByVal Begrotingspost As String, ByVal Bedrag As Decimal, ByVal Verdeelsleutel As String, _
    ByVal Betaaldatum As String, ByVal ID As Integer)

        GetConnectionBoekjaar()

        Try
            recordcount = data.UpdateTableBoekjaar(sqlcmdtext, {Begrotingspost, Bedrag, Verdeelsleutel, Betaaldatum, ID})

        Catch ex As Exception
            MsgBox("Fout: Query-insert/update BegrotingEM - Error nr.: " & Err.Number & vbCrLf & _
            "Routine: " & calling_routine)
            MsgBox(ex.Message)
            querie_ok = False
        Finally
            connBoekjaar.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Five values with ID last. Bijdrage is a Decimal and goes in the third position.
    ''' </summary>
    Sub insert_update_eenmaligebijdrage(ByVal Appartement As String, ByVal Eigenaar As String, ByVal Bijdrage As Decimal, _
    ByVal Betaaldatum As String, ByVal ID As Integer)

        GetConnectionBoekjaar()

        Try
            recordcount = data.UpdateTableBoekjaar(sqlcmdtext, {Appartement, Eigenaar, Bijdrage, Betaaldatum, ID})

        Catch ex As Exception
            MsgBox("Fout: Query-insert/update Eenmaligebijdrage - Error nr.: " & Err.Number & vbCrLf & _
            "Routine: " & calling_routine)
            MsgBox(ex.Message)
            querie_ok = False
        Finally
            connBoekjaar.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Seven values with no ID. Debet and Credit are Decimal amounts in the fourth and fifth
    ''' positions, and Sorteer is last.
    ''' </summary>
    Sub insert_update_gbkaarten(ByVal RefBoekstuk As String, ByVal Datum As String, ByVal Omschrijving As String, _
    ByVal Debet As Decimal, ByVal Credit As Decimal, ByVal Rekeningnummer As String, ByVal Sorteer As String)

        GetConnectionBoekjaar()

        Try
            recordcount = data.UpdateTableBoekjaar(sqlcmdtext, {RefBoekstuk, Datum, Omschrijving, Debet, Credit, Rekeningnummer, Sorteer})

        Catch ex As Exception
            MsgBox("Fout: Query-insert/update GBKaarten - Error nr.: " & Err.Number & vbCrLf & _
            "Routine: " & calling_routine)
            MsgBox(ex.Message)
            querie_ok = False
        Finally
            connBoekjaar.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Six values keyed by RekeningNummer. TotaalDebet, TotaalCredit and Saldo are Decimal amounts
    ''' passed exactly as the caller worked them out.
    ''' </summary>
    Sub insert_update_gbrekeningen(ByVal RekeningNummer As String, ByVal RekeningNaam As String, ByVal TotaalDebet As Decimal, _
    ByVal TotaalCredit As Decimal, ByVal Typerek As String, ByVal Saldo As Decimal)

        GetConnectionBoekjaar()

        Try
            recordcount = data.UpdateTableBoekjaar(sqlcmdtext, {RekeningNummer, RekeningNaam, TotaalDebet, TotaalCredit, Typerek, Saldo})

        Catch ex As Exception
            MsgBox("Fout: Query-insert/update GBRekeningen - Error nr.: " & Err.Number & vbCrLf & _
            "Routine: " & calling_routine)
            MsgBox(ex.Message)
            querie_ok = False
        Finally
            connBoekjaar.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Takes the same six values in the same order as insert_update_gbrekeningen. The only
    ''' difference is the connection routine it calls before the command.
    ''' </summary>
    Sub insert_all_gbrekeningen(ByVal RekeningNummer As String, ByVal RekeningNaam As String, ByVal TotaalDebet As Decimal, _
    ByVal TotaalCredit As Decimal, ByVal Typerek As String, ByVal Saldo As Decimal)

        ' Calls GetConnectionSelectedBoekjaar instead of GetConnectionBoekjaar. The command still
        ' goes through UpdateTableBoekjaar, and the Finally still closes connBoekjaar.
        GetConnectionSelectedBoekjaar()

        Try
            recordcount = data.UpdateTableBoekjaar(sqlcmdtext, {RekeningNummer, RekeningNaam, TotaalDebet, TotaalCredit, Typerek, Saldo})

        Catch ex As Exception
            MsgBox("Fout: Query-insert all GBRekeningen - Error nr.: " & Err.Number & vbCrLf & _
            "Routine: " & calling_routine)
            MsgBox(ex.Message)
            querie_ok = False
        Finally
            connBoekjaar.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Nine values, with Boekstuk first as an Integer, Bedrag as a Decimal in seventh place, and
    ''' Status last.
    ''' </summary>
    Sub insert_update_inkoopfacturen(ByVal Boekstuk As Integer, ByVal Leverancier As String, ByVal Factuurnummer As String, _
    ByVal Factuurdatum As String, ByVal Betaaldatum As String, ByVal Omschrijving As String, ByVal Bedrag As Decimal, _
    ByVal Grootboekrekening As String, ByVal Status As String)

        GetConnectionBoekjaar()

        Try
            recordcount = data.UpdateTableBoekjaar(sqlcmdtext, {Boekstuk, Leverancier, Factuurnummer, Factuurdatum, Betaaldatum, Omschrijving, Bedrag, Grootboekrekening, Status})
        Catch ex As Exception
            MsgBox("Fout: Query-insert/update Inkoopfacturen - Error nr.: " & Err.Number & vbCrLf & _
            "Routine: " & calling_routine)
            MsgBox(ex.Message)
            querie_ok = False
        Finally
            connBoekjaar.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Eight values, with Uitgegeven and Ontvangen as Decimal amounts in the fifth and sixth
    ''' positions and GBR last.
    ''' </summary>
    Sub insert_update_kasboek(ByVal Boekstuk As Integer, ByVal Datum As String, ByVal Omschrijving As String, _
    ByVal Tegenrekening As String, ByVal Uitgegeven As Decimal, ByVal Ontvangen As Decimal, ByVal Status As String, _
    ByVal GBR As String)

        GetConnectionBoekjaar()

        Try
            recordcount = data.UpdateTableBoekjaar(sqlcmdtext, {Boekstuk, Datum, Omschrijving, Tegenrekening, Uitgegeven, Ontvangen, Status, GBR})
        Catch ex As Exception
            MsgBox("Fout: Query-insert/update Kasboek - Error nr.: " & Err.Number & vbCrLf & _
            "Routine: " & calling_routine)
            MsgBox(ex.Message)
            querie_ok = False
        Finally
            connBoekjaar.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Seven values. A single Bedrag is passed together with both GBRvan and GBRnaar, which are the
    ''' last two values, in that order.
    ''' </summary>
    Sub insert_update_memoriaal(ByVal Boekstuk As Integer, ByVal Datum As String, ByVal Omschrijving As String, _
    ByVal Bedrag As Decimal, ByVal Status As String, ByVal GBRvan As String, ByVal GBRnaar As String)

        GetConnectionBoekjaar()

        Try
            recordcount = data.UpdateTableBoekjaar(sqlcmdtext, {Boekstuk, Datum, Omschrijving, Bedrag, Status, GBRvan, GBRnaar})
        Catch ex As Exception
            MsgBox("Fout: Query-insert/update Memoriaal - Error nr.: " & Err.Number & vbCrLf & _
            "Routine: " & calling_routine)
            MsgBox(ex.Message)
            querie_ok = False
        Finally
            connBoekjaar.Close()
        End Try

    End Sub

    ''' <summary>
    ''' The smallest writer: only Maand and then Status, both strings.
    ''' </summary>
    Sub insert_update_prolongatie(ByVal Maand As String, ByVal Status As String)

        GetConnectionBoekjaar()

        Try
            recordcount = data.UpdateTableBoekjaar(sqlcmdtext, {Maand, Status})
        Catch ex As Exception
            MsgBox("Fout: Query-insert/update Prolongatie - Error nr.: " & Err.Number & vbCrLf & _
            "Routine: " & calling_routine)
            MsgBox(ex.Message)
            querie_ok = False
        Finally
            connBoekjaar.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Four values with ID last. Bijdrage is a Decimal and goes third.
    ''' </summary>
    Sub insert_update_servicekosten(ByVal Appartement As String, ByVal Eigenaar As String, ByVal Bijdrage As Decimal, _
    ByVal ID As Integer)

        GetConnectionBoekjaar()

        Try
            recordcount = data.UpdateTableBoekjaar(sqlcmdtext, {Appartement, Eigenaar, Bijdrage, ID})
        Catch ex As Exception
            MsgBox("Fout: Query-insert/update Servicekosten - Error nr.: " & Err.Number & vbCrLf & _
            "Routine: " & calling_routine)
            MsgBox(ex.Message)
            querie_ok = False
        Finally
            connBoekjaar.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Same first eight values as insert_update_bankafschriften, without Referentie and GBR.
    ''' </summary>
    Sub insert_update_spaarafschriften(ByVal Boekstuk As Integer, ByVal Datum As String, ByVal Afschriftnummer As String, _
    ByVal Tegenrekening As String, ByVal Omschrijving As String, ByVal Af As Decimal, ByVal Bij As Decimal, _
    ByVal Status As String)

        GetConnectionBoekjaar()

        Try
            recordcount = data.UpdateTableBoekjaar(sqlcmdtext, {Boekstuk, Datum, Afschriftnummer, Tegenrekening, _
            Omschrijving, Af, Bij, Status})
        Catch ex As Exception
            MsgBox("Fout: Query-insert/update Spaarafschriften - Error nr.: " & Err.Number & vbCrLf & _
            "Routine: " & calling_routine)
            MsgBox(ex.Message)
            querie_ok = False
        Finally
            connBoekjaar.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Eight values, with Boekstuk first. Relatienumer is an Integer in sixth place, and
    ''' AutoIncasso and Bankrekening are passed as strings.
    ''' </summary>
    Sub insert_update_verkoopfacturen(ByVal Boekstuk As Integer, ByVal Debiteur As String, ByVal Factuurmaand As String, _
    ByVal Omschrijving As String, ByVal Bedrag As Decimal, ByVal Relatienumer As Integer, _
    ByVal AutoIncasso As String, ByVal Bankrekening As String)

        GetConnectionBoekjaar()

        Try
            recordcount = data.UpdateTableBoekjaar(sqlcmdtext, {Boekstuk, Debiteur, Factuurmaand, Omschrijving, Bedrag, Relatienumer, AutoIncasso, Bankrekening})
        Catch ex As Exception
            MsgBox("Fout: Query-insert/update Verkoopfacturen - Error nr.: " & Err.Number & vbCrLf & _
            "Routine: " & calling_routine)
            MsgBox(ex.Message)
            querie_ok = False
        Finally
            connBoekjaar.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Five values with ID last. Bedrag is a Decimal and goes second, with GBR fourth.
    ''' </summary>
    Sub insert_update_voorschot(ByVal Relatie As String, ByVal Bedrag As Decimal, ByVal Omschrijving As String, _
    ByVal GBR As String, ByVal ID As Integer)

        GetConnectionBoekjaar()

        Try
            recordcount = data.UpdateTableBoekjaar(sqlcmdtext, {Relatie, Bedrag, Omschrijving, GBR, ID})
        Catch ex As Exception
            MsgBox("Fout: Query-insert/update Voorschot - Error nr.: " & Err.Number & vbCrLf & _
            "Routine: " & calling_routine)
            MsgBox(ex.Message)
            querie_ok = False
        Finally
            ' As in every routine here, connBoekjaar is closed whether the write succeeded or
            ' failed.
            connBoekjaar.Close()
        End Try

    End Sub

End Module
