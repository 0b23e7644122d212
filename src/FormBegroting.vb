''' <summary>
''' The budget chosen in DialogBegrotingKeuze: the yearly budget of the chosen year (table Begroting)
''' or a one-off budget (table BegrotingEM, keyed by its Betaaldatum). Keeps the budget lines, each on
''' an allocation key, and computes the contribution per apartment: per month into Servicekosten, or
''' once into Eenmaligebijdrage. FormServicekosten and FormEenmaligebijdrage invoice these.
''' </summary>
Public Class FormBegroting
    ''' <summary>
    ''' True when the dialog chose the yearly budget; it decides, in every method below, whether
    ''' Begroting and Servicekosten or BegrotingEM and Eenmaligebijdrage are used.
    ''' </summary>
    Dim periodiek As Boolean
    ''' <summary>
    ''' Only read when periodiek is False: True spreads each line in equal parts over the key's
    ''' apartments, False spreads it by Breukdeel.
    ''' </summary>
    Dim gelijk As Boolean
    Dim Betaaldatum As String
    ''' <summary>
    ''' Begrotingen.Boekjaar of this budget: the year, or the Betaaldatum of a one-off budget.
    ''' </summary>
    Dim BoekjaarB As String
    ''' <summary>
    ''' The Status column of this budget's Begrotingen row, or "" when it has no row yet.
    ''' </summary>
    Dim Status As String
    ''' <summary>
    ''' The table shown in DataGridViewBegroting; ButtonBerekenen reads the lines from it, so it
    ''' must hold the budget that is on screen.
    ''' </summary>
    Dim posten As DataTable
    ''' <summary>
    ''' ID of the line last clicked in the grid, used as the key by Wijzigen and Verwijderen.
    ''' </summary>
    Dim ID As Integer
    ''' <summary>
    ''' The Boekjaren value that ButtonBerekenen divides the yearly total by for the per-period
    ''' Servicekosten amount.
    ''' </summary>
    Dim Looptijd As Integer

    ''' <summary>
    ''' Reads the dialog's choice, makes sure a one-off budget has a Begrotingen row, then loads
    ''' keys, lines and contributions, and sets which buttons may change them.
    ''' </summary>
    Private Sub FormBegroting_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The dialog has just closed with OK; its radio buttons and choice still hold the selection.
        periodiek = DialogBegrotingKeuze.RadioButtonPeriodiek.Checked
        gelijk = DialogBegrotingKeuze.RadioButtonEenmaligGV.Checked
        If periodiek Then
            BoekjaarB = FormMain.boekjaar
            LabelBegroting.Text = "Jaarlijkse begroting " & BoekjaarB & " (maandelijkse servicekosten)"
        Else
            ' An existing budget is listed as "Begroting " plus its Betaaldatum.
            If DialogBegrotingKeuze.EenmaligeKeuze = "Nieuwe eenmalige begroting" Then
                Betaaldatum = DialogBegrotingKeuze.Betaaldatum
            Else
                ' Substring(10) drops exactly the ten characters of "Begroting ", leaving the
                ' Betaaldatum that keys BegrotingEM and Eenmaligebijdrage.
                Betaaldatum = DialogBegrotingKeuze.EenmaligeKeuze.Substring(10)
            End If
            BoekjaarB = Betaaldatum
            If gelijk Then
                LabelBegroting.Text = "Eenmalige begroting " & Betaaldatum & " (gelijke verdeling)"
            Else
                LabelBegroting.Text = "Eenmalige begroting " & Betaaldatum & " (volgens breukdelen)"
            End If
        End If
        ' The status must be read first: an empty Status is what tells the next line that this
        ' one-off budget still needs its Begrotingen row.
        get_status()
        ' A yearly budget never gets a row here; it only gets one through the UPDATE in
        ' ButtonBerekenen_Click.
        If querie_ok And Status = "" And Not periodiek Then nieuwe_begroting()
        get_verdeelsleutels()
        get_begroting()
        get_bijdrage()
        If querie_ok = False Then
            MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
            querie_ok = True
        End If
        init_invoer()
        ' A closed year, and a one-off budget that is already invoiced, are shown but not changed.
        ButtonToevoegen.Enabled = Not FormMain.boekjaarafgesloten And Not Status.EndsWith("DB")
        ButtonBerekenen.Enabled = ButtonToevoegen.Enabled
    End Sub

    ''' <summary>
    ''' Loads this budget's Begrotingen row by BoekjaarB; no row leaves Status empty, and a query
    ''' error sets querie_ok to False.
    ''' </summary>
    Private Sub get_status()
        calling_routine = "FormBegroting-get_status"
        Status = ""
        Try
            sqlcmdtext = "SELECT * FROM Begrotingen WHERE Boekjaar = @0"
            GetConnectionVVE()
            dtBegrotingen = data.GetTableVVE(sqlcmdtext, New Object() {BoekjaarB})
            ' Item(1) is the Status column; Boekjaar is the key, so at most the first row is read.
            If dtBegrotingen.Rows.Count <> 0 Then Status = dtBegrotingen.Rows(0).Item(1).ToString
        Catch ex As Exception
            MsgBox("Fout: - " & Err.Number & " - " & calling_routine)
            MsgBox(ex.Message)
            querie_ok = False
        Finally
            connVVE.Close()
        End Try
    End Sub

    Private Sub nieuwe_begroting()
        ' A new one-off budget is listed in Begrotingen under its Betaaldatum.
        calling_routine = "FormBegroting-nieuwe_begroting"
        backup_boekjaar()
        backup_vve()
        If bu_ok = False Then
            MsgBox("Er kan geen backup van de bestanden gemaakt worden! Bewerking wordt afgebroken.")
            bu_ok = True
            Exit Sub
        End If
        ' "EenmaligG" marks an equal-split budget and "Eenmalig" one by Breukdeel; ButtonBerekenen
        ' later turns them into "EenmaligGD" and "EenmaligD".
        If gelijk Then Status = "EenmaligG" Else Status = "Eenmalig"
        sqlcmdtext = "INSERT INTO Begrotingen (Boekjaar, Status) VALUES (@0, @1)"
        ' The @ numbers in sqlcmdtext follow the argument order of the insert_update helper:
        ' BoekjaarB is @0 and Status @1, and Nothing fills the Datum slot the INSERT leaves out.
        insert_update_begrotingen(BoekjaarB, Status, Nothing)
        check_result()
        If querie_ok = False Then
            querie_ok = True
            bu_ok = True
        End If
    End Sub

    ''' <summary>
    ''' Fills the key choice with "Code - second column" items; the code before " - " is what the
    ''' budget lines store and what the other handlers split off again.
    ''' </summary>
    Private Sub get_verdeelsleutels()
        calling_routine = "FormBegroting-get_verdeelsleutels"
        sqlcmdtext = "SELECT * FROM VvEVerdeelsleutels ORDER BY Code"
        DBtabel = "VvEVerdeelsleutels"
        select_vve_record()
        ComboBoxVerdeelsleutel.Items.Clear()
        ' select_vve_record has loaded dtVvEVerdeelsleutels from the sqlcmdtext and DBtabel set
        ' just above, so both must be set before the call.
        For Each row As DataRow In dtVvEVerdeelsleutels.Rows
            ComboBoxVerdeelsleutel.Items.Add(row.Item(0).ToString & " - " & row.Item(1).ToString)
        Next
    End Sub

    Private Sub get_begroting()
        calling_routine = "FormBegroting-get_begroting"
        GetConnectionBoekjaar()
        Try
            If periodiek Then
                sqlcmdtext = "SELECT * FROM Begroting ORDER BY ID"
                dtBegroting = data.GetTableBoekjaar(sqlcmdtext)
                ' posten refers to the same table, so ButtonBerekenen uses exactly the lines this
                ' method loaded.
                posten = dtBegroting
            Else
                sqlcmdtext = "SELECT * FROM BegrotingEM WHERE Betaaldatum = @0 ORDER BY ID"
                dtBegrotingEM = data.GetTableBoekjaar(sqlcmdtext, New Object() {Betaaldatum})
                posten = dtBegrotingEM
            End If
            DataGridViewBegroting.DataSource = posten
            ' The ID column stays in the grid, hidden, because the click handler reads it by name
            ' as the key for Wijzigen and Verwijderen.
            DataGridViewBegroting.Columns("ID").Visible = False
        Catch ex As Exception
            MsgBox("Fout: - " & Err.Number & " - " & calling_routine)
            MsgBox(ex.Message)
            querie_ok = False
        Finally
            connBoekjaar.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Shows the computed contributions: all Servicekosten rows for the yearly budget, or only the
    ''' Eenmaligebijdrage rows with this Betaaldatum.
    ''' </summary>
    Private Sub get_bijdrage()
        calling_routine = "FormBegroting-get_bijdrage"
        GetConnectionBoekjaar()
        Try
            If periodiek Then
                sqlcmdtext = "SELECT * FROM Servicekosten ORDER BY Appartement"
                dtServicekosten = data.GetTableBoekjaar(sqlcmdtext)
                DataGridViewBijdrage.DataSource = dtServicekosten
            Else
                sqlcmdtext = "SELECT * FROM Eenmaligebijdrage WHERE Betaaldatum = @0 ORDER BY Appartement"
                dtEenmaligebijdrage = data.GetTableBoekjaar(sqlcmdtext, New Object() {Betaaldatum})
                DataGridViewBijdrage.DataSource = dtEenmaligebijdrage
            End If
            DataGridViewBijdrage.Columns("ID").Visible = False
        Catch ex As Exception
            MsgBox("Fout: - " & Err.Number & " - " & calling_routine)
            MsgBox(ex.Message)
            querie_ok = False
        Finally
            connBoekjaar.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Clears the input fields; Wijzigen and Verwijderen stay off until a line is clicked again, so
    ''' an old ID cannot be reused by mistake.
    ''' </summary>
    Private Sub init_invoer()
        TextBoxPost.Text = ""
        TextBoxBedrag.Text = ""
        ComboBoxVerdeelsleutel.SelectedIndex = -1
        ButtonWijzigen.Enabled = False
        ButtonVerwijderen.Enabled = False
    End Sub

    ''' <summary>
    ''' Both a row-header click and a cell click choose the line; cells 0, 1 and 2 are the post, the
    ''' amount and the key code.
    ''' </summary>
    Private Sub DataGridViewBegroting_RowHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridViewBegroting.RowHeaderMouseClick, DataGridViewBegroting.CellMouseClick
        ' A click on a column header (RowIndex -1) chooses no row.
        If e.RowIndex < 0 Then Exit Sub
        If DataGridViewBegroting.Rows.Count = 0 Then Exit Sub
        Dim regel As DataGridViewRow = DataGridViewBegroting.Rows(e.RowIndex)
        ID = regel.Cells("ID").Value
        TextBoxPost.Text = regel.Cells(0).Value.ToString
        TextBoxBedrag.Text = regel.Cells(1).Value.ToString
        ComboBoxVerdeelsleutel.SelectedIndex = -1
        For i As Integer = 0 To ComboBoxVerdeelsleutel.Items.Count - 1
            ' Selects the item whose code before " - " equals the stored key; with no match the
            ' selection stays at -1 and invoer_ok will refuse the line.
            If Split(ComboBoxVerdeelsleutel.Items(i), " - ")(0) = regel.Cells(2).Value.ToString Then ComboBoxVerdeelsleutel.SelectedIndex = i
        Next
        ' The buttons follow ButtonToevoegen, so a closed year or a locked budget still allows
        ' looking but not changing.
        ButtonWijzigen.Enabled = ButtonToevoegen.Enabled
        ButtonVerwijderen.Enabled = ButtonToevoegen.Enabled
    End Sub

    Private Function invoer_ok() As Boolean
        If TextBoxPost.Text = "" Or TextBoxBedrag.Text = "" Or ComboBoxVerdeelsleutel.Text = "" Then
            MsgBox("Niet alle gegevens zijn ingevoerd!")
            Return False
        End If
        ' IsNumeric here keeps the CDec in the callers from throwing on the same text.
        If Not IsNumeric(TextBoxBedrag.Text) Then
            MsgBox("Bedrag kan alleen een numerieke waarde hebben!")
            Return False
        End If
        Return True
    End Function

    Private Sub ButtonToevoegen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonToevoegen.Click
        If Not invoer_ok() Then Exit Sub
        If periodiek Then
            sqlcmdtext = "INSERT INTO Begroting (Begrotingspost, Bedrag, Verdeelsleutel) VALUES (@0, @1, @2)"
        Else
            sqlcmdtext = "INSERT INTO BegrotingEM (Begrotingspost, Bedrag, Verdeelsleutel, Betaaldatum) VALUES (@0, @1, @2, @3)"
        End If
        opslaan(TextBoxPost.Text, CDec(TextBoxBedrag.Text), Split(ComboBoxVerdeelsleutel.Text, " - ")(0), 0, "De begrotingspost is toegevoegd.")
    End Sub

    Private Sub ButtonWijzigen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonWijzigen.Click
        If Not invoer_ok() Then Exit Sub
        If periodiek Then
            sqlcmdtext = "UPDATE Begroting SET Begrotingspost = @0, Bedrag = @1, Verdeelsleutel = @2 WHERE ID = @3"
        Else
            ' The ID is @4 because regelID is the fifth argument of insert_update_begrotingem,
            ' after Betaaldatum; in the yearly variant it is the fourth, hence @3.
            sqlcmdtext = "UPDATE BegrotingEM SET Begrotingspost = @0, Bedrag = @1, Verdeelsleutel = @2 WHERE ID = @4"
        End If
        opslaan(TextBoxPost.Text, CDec(TextBoxBedrag.Text), Split(ComboBoxVerdeelsleutel.Text, " - ")(0), ID, "De wijziging is opgeslagen.")
    End Sub

    Private Sub ButtonVerwijderen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonVerwijderen.Click
        If MsgBox("U staat op het punt begrotingspost '" & TextBoxPost.Text & "' te verwijderen! Doorgaan?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        If periodiek Then
            sqlcmdtext = "DELETE FROM Begroting WHERE ID = @3"
        Else
            sqlcmdtext = "DELETE FROM BegrotingEM WHERE ID = @4"
        End If
        ' A delete only uses the ID, so the other values are empty.
        opslaan("", 0, "", ID, "De begrotingspost is verwijderd.")
    End Sub

    ''' <summary>
    ''' Runs sqlcmdtext on the budget lines with these values, between backups and check_result.
    ''' </summary>
    Private Sub opslaan(ByVal Post As String, ByVal Bedrag As Decimal, ByVal Verdeelsleutel As String, ByVal regelID As Integer, ByVal melding As String)
        calling_routine = "FormBegroting-opslaan"
        backup_boekjaar()
        backup_vve()
        If bu_ok = False Then
            MsgBox("Er kan geen backup van de bestanden gemaakt worden! Bewerking wordt afgebroken.")
            bu_ok = True
            Exit Sub
        End If
        If periodiek Then
            insert_update_begroting(Post, Bedrag, Verdeelsleutel, regelID)
        Else
            insert_update_begrotingem(Post, Bedrag, Verdeelsleutel, Betaaldatum, regelID)
        End If
        ' check_result decides from querie_ok whether the change stands; on failure both flags are
        ' reset for the next action and the grid is not reloaded.
        check_result()
        If querie_ok = False Then
            querie_ok = True
            bu_ok = True
            Exit Sub
        End If
        MsgBox(melding)
        ' Reloads posten and the grid so the shown lines and a later Berekenen match the database.
        get_begroting()
        init_invoer()
    End Sub

    Private Sub get_gegevens()
        ' The apartments with their Breukdeel, the current owners and the year's Looptijd.
        calling_routine = "FormBegroting-get_gegevens"
        sqlcmdtext = "SELECT * FROM VvEAppartementen ORDER BY Indexnummer"
        DBtabel = "VvEAppartementen"
        select_vve_record()
        sqlcmdtext = "SELECT * FROM Eigenaarregister WHERE Einddatum = '00-00-0000' ORDER BY Eigenaar"
        DBtabel = "Eigenaarregister"
        select_vve_record()
        Try
            sqlcmdtext = "SELECT * FROM Boekjaren WHERE Boekjaar = @0"
            GetConnectionVVE()
            ' Item(2) of the year's Boekjaren row is the Looptijd; a missing row throws on
            ' Rows(0), which sets querie_ok to False and stops ButtonBerekenen.
            Looptijd = CInt(data.GetTableVVE(sqlcmdtext, New Object() {FormMain.boekjaar}).Rows(0).Item(2))
        Catch ex As Exception
            MsgBox("Fout: - " & Err.Number & " - " & calling_routine)
            MsgBox(ex.Message)
            querie_ok = False
        Finally
            connVVE.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Computes the total share per apartment from all lines, replaces the stored contributions
    ''' with it and marks the budget definitive in Begrotingen.
    ''' </summary>
    Private Sub ButtonBerekenen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonBerekenen.Click
        get_gegevens()
        If querie_ok = False Then
            MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
            querie_ok = True
            Exit Sub
        End If
        Dim aantalA As Integer = dtVvEAppartementen.Rows.Count
        Dim bijdrage(aantalA) As Decimal
        ' Each line is spread over the apartments its key covers (AppIndex "01;02;03:"): by
        ' Breukdeel out of the key's Breukdelen, or in equal parts for an equal-split budget.
        For Each post As DataRow In posten.Rows
            For Each sleutel As DataRow In dtVvEVerdeelsleutels.Rows
                If sleutel.Item(0).ToString = post.Item(2).ToString Then
                    ' Item(3) is the key's AppIndex: "01;02;03:" is trimmed to "01;02;03" and
                    ' split into three indexes, so in an equal split a line of 900 gives 300 to
                    ' each of those apartments.
                    Dim indexen() As String = Split(sleutel.Item(3).ToString.TrimEnd(":"c), ";")
                    For a As Integer = 0 To aantalA - 1
                        If Array.IndexOf(indexen, dtVvEAppartementen.Rows(a).Item(0).ToString) >= 0 Then
                            If gelijk Then
                                bijdrage(a) += CDec(post.Item(1)) / indexen.Length
                            Else
                                ' Item(4) is the apartment's Breukdeel and Item(2) the key's total
                                ' Breukdelen: a line of 900 with Breukdeel 25 out of 100 gives 900
                                ' * 25 / 100 = 225.
                                bijdrage(a) += CDec(post.Item(1)) * CInt(dtVvEAppartementen.Rows(a).Item(4)) / CInt(sleutel.Item(2))
                            End If
                        End If
                    Next
                End If
            Next
        Next

        backup_boekjaar()
        backup_vve()
        If bu_ok = False Then
            MsgBox("Er kan geen backup van de bestanden gemaakt worden! Bewerking wordt afgebroken.")
            bu_ok = True
            Exit Sub
        End If
        calling_routine = "FormBegroting-Berekenen"
        ' What an earlier run computed for this budget is replaced.
        If periodiek Then
            ' Every Servicekosten row goes, since the table holds only the yearly budget's
            ' contributions.
            sqlcmdtext = "DELETE FROM Servicekosten"
            DBtabel = "Servicekosten"
            delete_boekjaar_record()
        Else
            ' Only the rows of this Betaaldatum are removed; Betaaldatum is the fourth argument,
            ' so @3, and the other values are not used.
            sqlcmdtext = "DELETE FROM Eenmaligebijdrage WHERE Betaaldatum = @3"
            insert_update_eenmaligebijdrage("", "", 0, Betaaldatum, 0)
        End If
        For a As Integer = 0 To aantalA - 1
            ' An apartment that no key covers gets no contribution row at all.
            If bijdrage(a) <> 0 Then
                ' The apartment is stored by its Registernaam, which starts with the Indexnummer;
                ' the owner is the current one in Eigenaarregister.
                Dim appartement As String = dtVvEAppartementen.Rows(a).Item(5).ToString
                Dim eigenaar As String = ""
                For Each row As DataRow In dtEigenaarregister.Rows
                    ' An owner belongs to the apartment whose Indexnummer starts its Registernaam;
                    ' with several matches the last one wins, and with none the owner stays "".
                    If row.Item(1).ToString.StartsWith(dtVvEAppartementen.Rows(a).Item(0).ToString) Then eigenaar = row.Item(2).ToString
                Next
                If periodiek Then
                    sqlcmdtext = "INSERT INTO Servicekosten (Appartement, Eigenaar, Bijdrage) VALUES (@0, @1, @2)"
                    ' The yearly total is spread over Looptijd and rounded to cents: 1000 over 12
                    ' gives 83.333 and is stored as 83.33.
                    insert_update_servicekosten(appartement, eigenaar, Math.Round(bijdrage(a) / Looptijd, 2), 0)
                Else
                    sqlcmdtext = "INSERT INTO Eenmaligebijdrage (Appartement, Eigenaar, Bijdrage, Betaaldatum) VALUES (@0, @1, @2, @3)"
                    insert_update_eenmaligebijdrage(appartement, eigenaar, Math.Round(bijdrage(a), 2), Betaaldatum, 0)
                End If
            End If
        Next
        ' 'EenmaligD' and 'EenmaligGD' are what FormEenmaligebijdrage offers for invoicing.
        If periodiek Then
            Status = "Definitief"
        ElseIf gelijk Then
            Status = "EenmaligGD"
        Else
            Status = "EenmaligD"
        End If
        ' Datum is the day the budget was made definitive, which the letters print.
        sqlcmdtext = "UPDATE Begrotingen SET Status = @1, Datum = @2 WHERE Boekjaar = @0"
        ' Boekjaar is @0, Status @1 and the date @2 in the helper's argument order, matching the
        ' placeholders of this UPDATE.
        insert_update_begrotingen(BoekjaarB, Status, Format(Today, "dd-MM-yyyy"))
        check_result()
        If querie_ok = False Then
            querie_ok = True
            bu_ok = True
            Exit Sub
        End If
        If periodiek Then
            MsgBox("De maandelijkse servicekosten per appartement zijn berekend.")
        Else
            MsgBox("De eenmalige bijdrage per appartement is berekend.")
        End If
        ' Reloads the contributions grid from the rows just written.
        get_bijdrage()
    End Sub

    Private Sub ButtonSluiten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSluiten.Click
        Close()
    End Sub
End Class
