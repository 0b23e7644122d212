''' <summary>
''' Decides at start-up whether the program may be used, based on the single row of the VvEAlgemeen
''' table in VVE.sdf. Licence reads that row and classifies the licence field (column 10), together
''' with column 7, into a case. Depending on the case it starts a 30-day temporary licence, checks
''' the days left on a temporary licence, compares a permanent code with the value regenerate
''' computes from columns 7 to 9, or opens a reset dialog. regenerate reads the module-level
''' dtLicence and leaves its result in LC, so it must run only after dtLicence holds the current
''' row. LicenceReset writes the "T0" marker, which sends the next Licence call into the reset case.
''' </summary>
Module ModuleLicenceCheck
    Dim templic As Boolean = False
    ''' <summary>
    ''' Holds the result of regenerate. A value of 0 skips every code comparison in Licence.
    ''' </summary>
    Dim LC As Integer
    Dim TC As Integer
    Dim verloopdatum As String
    Dim restdagen As Integer
    ''' <summary>
    ''' Shared between Licence and regenerate. Licence reloads it after each write so that
    ''' regenerate sees the stored values.
    ''' </summary>
    Dim dtLicence As New DataTable
    ''' <summary>
    ''' When False, the permanent-code and reset paths write multiple=ja to vve.ini. Nothing in this
    ''' module sets it.
    ''' </summary>
    Public multivve As Boolean

    Function Licence() As Boolean 'Controle op datum van licentie en start van de tijdelijke licentie indien nodig.
        ' Shown in the general error message, so a failure can be traced to this function.
        calling_routine = "Module Licence check-Function licence"
        ' Starts as True, and only failing branches set it to False. If no case matches, the check
        ' passes.
        Licence = True 'Standaard is de licentie in orde
        Dim verschilDagen As Integer
        Dim licType As String
        sqlcmdtext = "SELECT * FROM VvEAlgemeen"
        Try
            GetConnectionVVE()

            ' Only row 0 is read. If the table is empty, Rows(0) throws, and one of the Catch
            ' blocks ends the check with False.
            dtLicence = data.GetTableVVE(sqlcmdtext, Nothing)
            licType = ""
            ' The Ifs run in order and later matches overwrite earlier ones. For example, if
            ' column 10 is "0" and column 7 is not "0", licType first becomes "nieuw" and is then
            ' overwritten to "vve+LC" by the check on the first character. "T0" is tested last, so
            ' it wins over both date cases. If column 7 is "0" and column 10 is neither "0" nor
            ' starts with "T", licType stays empty.
            If dtLicence.Rows(0).Item(10) = "0" Then licType = "nieuw"

            If dtLicence.Rows(0).Item(7) = "0" And dtLicence.Rows(0).Item(10).ToString.Substring(0, 1) = "T" Then licType = "datum"

            If dtLicence.Rows(0).Item(7) <> "0" And dtLicence.Rows(0).Item(10).ToString.Substring(0, 1) = "T" Then licType = "vve+datum"
            If dtLicence.Rows(0).Item(7) <> "0" And dtLicence.Rows(0).Item(10).ToString.Substring(0, 1) <> "T" Then licType = "vve+LC"
            If dtLicence.Rows(0).Item(10) = "T0" Then licType = "reset"

            Select Case licType

                Case "nieuw"
                    'Nieuwe tijdelijke licentie maken
                    'Datum van licentie einde bepalen

                    Dim currentTime As Date = DateAndTime.Now
                    ' Stored as month, four-digit year and day. With the "T" prefix added at the
                    ' write, this is the layout the date cases parse back.
                    verloopdatum = Format(DateAdd(DateInterval.Day, 30, currentTime), "MMyyyydd")

                    sqlcmdtext = "UPDATE VvEAlgemeen SET Licentie = @0"
                    Dim parameter(0) As Object
                    parameter(0) = "T" & verloopdatum
                    ' The row is reloaded so dtLicence matches what was just written. Licence
                    ' stays True on this path.
                    Dim rowaffected = data.UpdateTableVVE(sqlcmdtext, parameter)
                    sqlcmdtext = "SELECT * FROM VvEAlgemeen"
                    dtLicence = data.GetTableVVE(sqlcmdtext, Nothing)

                    MsgBox("Dit programma draait onder een tijdelijke licentie met een geldigheid van 30 dagen.")

                Case "datum"
                    'Tijdelijke licentie controleren op einddatum
                    verloopdatum = dtLicence.Rows(0).Item(10).ToString.Substring(1)
                    ' Restores a missing leading zero so the fixed offsets still line up: month at
                    ' 0-1, year at 2-5, day at 6-7.
                    If verloopdatum.Length = 7 Then verloopdatum = "0" & verloopdatum
                    ' Rearranged to dd-MM-yyyy so that DateDiff, which converts string dates with
                    ' the current culture's rules, can read it. Today's date is formatted the same
                    ' way on the next line.
                    verloopdatum = verloopdatum.Substring(6, 2) & "-" & verloopdatum.Substring(0, 2) & "-" & verloopdatum.Substring(2, 4)
                    restdagen = DateDiff("d", Format(DateAndTime.Now, "dd-MM-yyyy"), verloopdatum, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)
                    ' New temporary licences are written 30 days ahead, so more than 100 days left
                    ' fails the check without any message.
                    If restdagen > 100 Then
                        Licence = False 'De licentie is niet in orde

                    Else
                        ' Zero days left counts as expired, so the licence is valid only while at
                        ' least one full day remains.
                        If restdagen < 1 Then
                            MsgBox("De geldigheid van de tijdelijke licentie is verlopen.")
                            Licence = False 'De licentie is niet in orde

                        Else
                            'licentie nog geldig
                            MsgBox("De tijdelijke licentie is nog " & restdagen & " dag(en) geldig.")


                        End If
                    End If


                Case "vve+datum"

                    'Tijdelijke licentie controleren op einddatum + beide
                    verloopdatum = dtLicence.Rows(0).Item(10).ToString.Substring(1)
                    If verloopdatum.Length = 7 Then verloopdatum = "0" & verloopdatum
                    verloopdatum = verloopdatum.Substring(6, 2) & "-" & verloopdatum.Substring(0, 2) & "-" & verloopdatum.Substring(2, 4)
                    restdagen = DateDiff("d", Format(DateAndTime.Now, "dd-MM-yyyy"), verloopdatum, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)
                    If restdagen > 100 Then
                        Licence = False 'De licentie is niet in orde

                    Else

                        If restdagen < 1 Then
                            'verlopen
                            MsgBox("De geldigheid van de tijdelijke licentie is verlopen.")
                            ' After expiry, the entered text is written to the licence field
                            ' before it is compared. A wrong entry is therefore stored and also
                            ' returns False.
                            Dim message, title, defaultValue As String
                            Dim rowaffected As Integer

                            'Voer licentie in
                            message = "Voer de licentie code in a.u.b."   ' Set prompt.
                            title = ""    ' Set title.
                            defaultValue = ""   ' Set default value.

                            ' Display message, title, and default value.
                            Dim lic As String = InputBox(message, title, defaultValue)
                            sqlcmdtext = "UPDATE VvEAlgemeen SET Licentie = @0"
                            Dim parameter(0) As Object
                            parameter(0) = lic

                            rowaffected = data.UpdateTableVVE(sqlcmdtext, parameter)
                            sqlcmdtext = "SELECT * FROM VvEAlgemeen"

                            dtLicence = data.GetTableVVE(sqlcmdtext, Nothing)
                            regenerate()
                            ' LC is 0 only when columns 7 to 9 add up to zero. In that case the
                            ' entered code is not compared.
                            If LC <> 0 Then
                                If dtLicence.Rows(0).Item(10) <> LC.ToString Then Licence = False
                            End If

                        Else
                            If MessageBox.Show("De tijdelijke licentie is nog " & restdagen & " dag(en) geldig." & vbCrLf & vbCrLf &
                                       "Permanente licentie code invoeren?", "Licentie controle", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

                                Dim message, title, defaultValue As String
                                Dim rowaffected As Integer

                                'Voer licentie in
                                message = "Voer de licentie code in a.u.b."  ' Set prompt.
                                title = ""    ' Set title.
                                defaultValue = ""   ' Set default value.

                                ' Display message, title, and default value.
                                Dim lic As String = InputBox(message, title, defaultValue)
                                ' An empty entry leaves the stored temporary licence unchanged,
                                ' and the result stays True because days are still left.
                                If lic <> "" Then
                                    sqlcmdtext = "UPDATE VvEAlgemeen SET Licentie = @0"
                                    Dim parameter(0) As Object
                                    parameter(0) = lic

                                    rowaffected = data.UpdateTableVVE(sqlcmdtext, parameter)
                                    sqlcmdtext = "SELECT * FROM VvEAlgemeen"

                                    dtLicence = data.GetTableVVE(sqlcmdtext, Nothing)
                                    regenerate()
                                    If LC <> 0 Then
                                        If dtLicence.Rows(0).Item(10) <> LC.ToString Then Licence = False
                                    End If

                                End If
                            End If
                        End If
                    End If
                Case "vve+LC"
                    'optellen en controleren Controle met licentie code
                    regenerate()
                    If LC <> 0 Then
                        ' These two stored values fail the check whatever LC works out to,
                        ' provided LC is not 0.
                        If dtLicence.Rows(0).Item(10) = "51878835" Then Licence = False
                        If dtLicence.Rows(0).Item(10) = "2026863" Then Licence = False
                        If dtLicence.Rows(0).Item(10) <> LC.ToString Then Licence = False
                    End If
                    ' Records multiple=ja in the ini file under DataNieuw whenever multivve is
                    ' False.
                    If multivve = False Then
                        Dim myDatafile As IniFile
                        myDatafile = New IniFile(Application.StartupPath & "\AppData\DataNieuw\vve.ini")
                        myDatafile.WriteValue("beheer", "multiple", "ja")
                    End If

                Case "reset"
                    'reset Licentie
                    MsgBox("Er heeft een reset plaatsgevonden van de licentie gegevens. Controleer en corrigeer indien nodig de gegevens in het volgende scherm en vul de correcte licentie code opnieuw in.")
                    ' The dialog may change the row, so on OK the row is reloaded before
                    ' regenerate runs. Cancel fails the check.
                    DialogLCreset.ShowDialog()
                    Select Case DialogLCreset.DialogResult
                        Case Windows.Forms.DialogResult.Cancel
                            Licence = False
                        Case Windows.Forms.DialogResult.OK
                            sqlcmdtext = "SELECT * FROM VvEAlgemeen"
                            dtLicence = data.GetTableVVE(sqlcmdtext, Nothing)
                            regenerate()
                            If LC <> 0 Then
                                If dtLicence.Rows(0).Item(10) <> LC.ToString Then Licence = False
                                If multivve = False Then
                                    Dim myDatafile As IniFile
                                    myDatafile = New IniFile(Application.StartupPath & "\AppData\DataNieuw\vve.ini")
                                    myDatafile.WriteValue("beheer", "multiple", "ja")
                                End If
                            End If
                    End Select

            End Select

        Catch ex As Exception When Err.Number = 5
            ' Error numbers 5, 6 and 13 are VB's invalid-argument, overflow and type-mismatch
            ' codes. They occur, for example, when CInt gets non-numeric text or when LC grows
            ' past the Integer range. They end the check with False and show no message.
            Licence = False
        Catch ex As Exception When Err.Number = 6
            Licence = False
        Catch ex As Exception When Err.Number = 13
            Licence = False

        Catch ex As Exception

            ' Any other error is shown together with calling_routine before the check fails.
            MsgBox("Fout: - " & Err.Number & " - " & calling_routine)
            MsgBox(ex.Message)
            Licence = False
        Finally
            ' Runs on every exit path, so the connection opened at the start is closed and
            ' GetConnectionVVE can set its connection string again on the next call.
            connVVE.Close()

        End Try
    End Function
    ''' <summary>
    ''' Computes the expected code into LC. It starts from three times the sum of columns 7 to 9,
    ''' then runs k×k rounds that add a running digit total. Example: if the columns sum to 1, LC
    ''' starts at 3 and k is 1; the single round makes waarde 3 and LC 6, and the outer step then
    ''' gives 9.
    ''' </summary>
    Private Sub regenerate()
        Dim i, j, n, k, waarde As Integer
        waarde = 0
        k = 0
        ' CInt on the first field forces numeric addition. Without it, two text fields would be
        ' concatenated instead of summed.
        LC = (CInt(dtLicence.Rows(0).Item(7)) + dtLicence.Rows(0).Item(8) + dtLicence.Rows(0).Item(9)) * 3
        ' k is fixed from the starting digit count. For a positive start, LC only grows, so
        ' reading the first k digits of the current value never runs out of digits.
        k = LC.ToString.Length
        For i = 0 To k - 1
            For j = 0 To k - 1
                For n = 0 To k - 1
                    ' waarde is never reset, so each round adds the digit sum of the current LC on
                    ' top of all earlier sums.
                    waarde = waarde + CInt(LC.ToString.Substring(n, 1))
                Next
                LC = LC + waarde
            Next
            LC = LC + waarde
        Next
    End Sub

    ''' <summary>
    ''' Writes "T0" to the licence field, which makes the next Licence call open the reset dialog.
    ''' </summary>
    Public Function LicenceReset() As Boolean 'Zet de licentie terug naar de resetwaarde.
        calling_routine = "Module Licence check-Function licenceReset"
        Dim tableName As String
        LicenceReset = True 'Standaard is de licentie in orde
        Dim verschilDagen As Integer
        Dim ds As New DataTable
        Try
            GetConnectionVVE()

            sqlcmdtext = "UPDATE VvEAlgemeen SET Licentie = @0"
            Dim parameter(0) As Object
            parameter(0) = "T0"
            ' The update has no WHERE clause, so every row of VvEAlgemeen gets the marker.
            Dim rowaffected = data.UpdateTableVVE(sqlcmdtext, parameter)


            ' True is returned without checking rowaffected. Only an exception makes the result
            ' False.
            LicenceReset = True 'De licentie is in orde

        Catch ex As Exception

            MsgBox("Fout: - " & Err.Number & " - " & calling_routine)
            MsgBox(ex.Message)
            LicenceReset = False
        Finally
            connVVE.Close()

        End Try
    End Function

End Module
