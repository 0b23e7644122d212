''' <summary>
''' Loads what the letters read and nothing else sets: the association's own data, the relations
''' by category (read by position, so always SELECT * FROM Relaties), the lists the boxes offer,
''' and the helpers the letters call. The tables dtServicekosten, dtRelaties and
''' dtEigendomsoverdracht are this form's own fields (they hide ModuleQueries' tables of the same
''' name) and are filled here directly; dtVoorschot is ModuleQueries' table.
''' </summary>
Partial Public Class FormCorrespondentie
    Inherits System.Windows.Forms.Form

    Private Sub FormCorrespondentie_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        get_vvegegevens()
        get_relaties()
        If querie_ok = False Then
            MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
            querie_ok = True
            Exit Sub
        End If

        ComboBox2.Items.Clear()
        For Each row As DataRow In dtIncasso.Rows
            ComboBox2.Items.Add(row(52).ToString)
        Next
        ' De datum van de brief, b.v. "5 maart 2025".
        DatumBrief = Format(Today, "d MMMM yyyy")
        ' Geopend met "Aandeel reservefonds" in FormInstellingen: het scherm begint op die brief.
        If FormInstellingen.jaareinde Then ComboBoxBriefmodellen.SelectedItem = "Aandeel in reservefonds - aan eigenaars." : FormInstellingen.jaareinde = False
    End Sub

    ''' <summary>
    ''' ComboBox1 offers what the chosen letter looks for: the one-off budgets (brief2), the sellers
    ''' or buyers of the transfers (brief8, brief9), all relations (brief11, brief14) or the owners.
    ''' </summary>
    Private Sub ComboBoxBriefmodellen_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxBriefmodellen.SelectedIndexChanged
        ComboBox1.Items.Clear()
        ComboBox1.Text = ""
        Select Case ComboBoxBriefmodellen.Text
            Case "Mededeling eenmalige bijdrage - aan eigenaars."
                get_eenmaligebegrotingen()
            Case "Informatie aan notaris i.v.m. eigendomsoverdracht.", "Welkom aan nieuwe eigenaar."
                ' De notaris krijgt de gegevens van een ingevoerde overdracht, de koper wordt
                ' welkom geheten na de verwerking.
                If ComboBoxBriefmodellen.Text = "Welkom aan nieuwe eigenaar." Then
                    StatusOverdracht = "Verwerkt"
                Else
                    StatusOverdracht = "Ingevoerd"
                End If
                sqlcmdtext = "SELECT * FROM Eigendomsoverdracht WHERE Status = @0"
                get_eigendomsoverdracht(New Object() {StatusOverdracht})
                For Each row As DataRow In dtEigendomsoverdracht.Rows
                    If StatusOverdracht = "Verwerkt" Then
                        ComboBox1.Items.Add(row(3).ToString)
                    Else
                        ComboBox1.Items.Add(row(2).ToString)
                    End If
                Next
            Case "Uitnodiging + volmacht voor jaarvergadering - aan eigenaars.", "Standaard brief in vrij formaat."
                For Each row As DataRow In dtRelaties.Rows
                    ComboBox1.Items.Add(row(52).ToString)
                Next
            Case Else
                For Each row As DataRow In dtEigenaren.Rows
                    ComboBox1.Items.Add(row(52).ToString)
                Next
        End Select
    End Sub

    Private Sub get_vvegegevens()
        Dim dtAlgemeen, dtBank, dtBegroting, dtJaar As DataTable
        calling_routine = "FormCorrespondentie-get_vvegegevens"
        GetConnectionVVE()
        Try
            sqlcmdtext = "SELECT * FROM VvEAlgemeen"
            dtAlgemeen = data.GetTableVVE(sqlcmdtext)
            AkteNaamVve = dtAlgemeen.Rows(0)(0).ToString
            CorrespNaamVve = dtAlgemeen.Rows(0)(1).ToString
            AdresBeheer = dtAlgemeen.Rows(0)(2).ToString
            PCWBeheerder = dtAlgemeen.Rows(0)(3).ToString & " " & dtAlgemeen.Rows(0)(4).ToString
            PlaatsVan = dtAlgemeen.Rows(0)(4).ToString
            TelefoonBeheerder = dtAlgemeen.Rows(0)(11).ToString
            EmailVve = dtAlgemeen.Rows(0)(12).ToString

            ' De betaalrekening; het nummer bevat de BIC (8 tekens) voor de IBAN.
            sqlcmdtext = "SELECT * FROM VvEBankrekeningen WHERE SoortRekening = @0"
            dtBank = data.GetTableVVE(sqlcmdtext, New Object() {"Betaalrekening"})
            If dtBank.Rows.Count <> 0 Then
                BankTnv = dtBank.Rows(0)(1).ToString
                BankPlaats = dtBank.Rows(0)(2).ToString
                BankVve = dtBank.Rows(0)(3).ToString.Substring(8)
            End If

            ' Begroting en ingangsdatum van het gekozen boekjaar.
            sqlcmdtext = "SELECT * FROM Begrotingen WHERE Boekjaar = @0"
            dtBegroting = data.GetTableVVE(sqlcmdtext, New Object() {FormMain.boekjaar})
            If dtBegroting.Rows.Count <> 0 Then DatumBegrotingOK = dtBegroting.Rows(0)(2).ToString
            sqlcmdtext = "SELECT * FROM Boekjaren WHERE Boekjaar = @0"
            dtJaar = data.GetTableVVE(sqlcmdtext, New Object() {FormMain.boekjaar})
            If dtJaar.Rows.Count <> 0 Then DatumBegrotingST = dtJaar.Rows(0)(1).ToString
        Catch ex As Exception
            MsgBox("Fout: - " & Err.Number)
            MsgBox(ex.Message)
            querie_ok = False
            Exit Sub
        Finally
            connVVE.Close()
        End Try
    End Sub

    Private Sub get_relaties()
        calling_routine = "FormCorrespondentie-get_relaties"
        GetConnectionVVE()
        Try
            sqlcmdtext = "SELECT * FROM Relaties ORDER BY CompositNaam"
            dtRelaties = data.GetTableVVE(sqlcmdtext)
            sqlcmdtext = "SELECT * FROM Relaties WHERE Categorie = @0 ORDER BY CompositNaam"
            dtEigenaren = data.GetTableVVE(sqlcmdtext, New Object() {"App. Eigenaar"})
            dtNotaris = data.GetTableVVE(sqlcmdtext, New Object() {"Notaris"})
            dtIncasso = data.GetTableVVE(sqlcmdtext, New Object() {"Incassobureau"})
        Catch ex As Exception
            MsgBox("Fout: - " & Err.Number)
            MsgBox(ex.Message)
            querie_ok = False
            Exit Sub
        Finally
            connVVE.Close()
        End Try
    End Sub

    Private Sub get_eenmaligebegrotingen()
        Dim dtEenmalig As DataTable
        calling_routine = "FormCorrespondentie-get_eenmaligebegrotingen"
        GetConnectionVVE()
        Try
            ' Bij een eenmalige begroting is kolom 0 de betaaldatum.
            sqlcmdtext = "SELECT * FROM Begrotingen WHERE Status LIKE @0"
            dtEenmalig = data.GetTableVVE(sqlcmdtext, New Object() {"Eenmalig%"})
            For Each row As DataRow In dtEenmalig.Rows
                ComboBox1.Items.Add(row(0).ToString)
            Next
        Catch ex As Exception
            MsgBox("Fout: - " & Err.Number)
            MsgBox(ex.Message)
            querie_ok = False
            Exit Sub
        Finally
            connVVE.Close()
        End Try
    End Sub

    Private Sub get_servicekosten()
        calling_routine = "FormCorrespondentie-get_servicekosten"
        GetConnectionBoekjaar()
        Try
            sqlcmdtext = "SELECT * FROM Servicekosten"
            dtServicekosten = data.GetTableBoekjaar(sqlcmdtext)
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
    ''' dtVoorschot is ModuleQueries' table, which select_boekjaar_record fills.
    ''' </summary>
    Private Sub get_voorschot()
        calling_routine = "FormCorrespondentie-get_voorschot"
        sqlcmdtext = "SELECT * FROM Voorschot ORDER BY GBR"
        DBtabel = "Voorschot"
        select_boekjaar_record()
    End Sub

    ''' <summary>
    ''' brief2 adds up dtServicekosten: the one-off contributions of the budget chosen in ComboBox1
    ''' have the same columns (0 Appartement, 1 Eigenaar, 2 Bijdrage).
    ''' </summary>
    Private Sub get_eenmaligebijdrage()
        calling_routine = "FormCorrespondentie-get_eenmaligebijdrage"
        GetConnectionBoekjaar()
        Try
            sqlcmdtext = "SELECT * FROM Eenmaligebijdrage WHERE Betaaldatum = @0"
            dtServicekosten = data.GetTableBoekjaar(sqlcmdtext, New Object() {ComboBox1.Text})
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
    ''' Runs sqlcmdtext as the caller set it (brief8 and brief9 filter on status and person).
    ''' </summary>
    Private Sub get_eigendomsoverdracht(Optional ByVal waarden() As Object = Nothing)
        calling_routine = "FormCorrespondentie-get_eigendomsoverdracht"
        GetConnectionVVE()
        Try
            dtEigendomsoverdracht = data.GetTableVVE(sqlcmdtext, waarden)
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
    ''' The relation where the meeting of brief11 is held.
    ''' </summary>
    Private Sub get_vergadering()
        calling_routine = "FormCorrespondentie-get_vergadering"
        GetConnectionVVE()
        Try
            sqlcmdtext = "SELECT * FROM Relaties WHERE CompositNaam = @0"
            dtVergadering = data.GetTableVVE(sqlcmdtext, New Object() {NaamLocatie})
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
    ''' Reserve: the reserves (01xx) of the chosen year, credit shown positive, as text.
    ''' breukdeelPE(i, 0..2) per owner of dtEigenaren: the owner, the breukdelen of the apartments
    ''' the owner holds now (Eigenaarregister), and the share of the reserve as printed text.
    ''' </summary>
    Private Sub aandeel_reserve()
        Dim dtReserve, dtAlgemeen, dtBreukdelen As DataTable
        Dim totaalReserve As Decimal = 0
        Dim totaalBreukdelen, breukdelen As Integer
        calling_routine = "FormCorrespondentie-aandeel_reserve"
        GetConnectionBoekjaar()
        Try
            sqlcmdtext = "SELECT Saldo FROM GBRekeningen WHERE Rekeningnummer LIKE @0"
            dtReserve = data.GetTableBoekjaar(sqlcmdtext, New Object() {"01%"})
            For Each row As DataRow In dtReserve.Rows
                totaalReserve = totaalReserve + Math.Abs(row(0))
            Next
        Catch ex As Exception
            MsgBox("Fout: - " & Err.Number)
            MsgBox(ex.Message)
            querie_ok = False
            Exit Sub
        Finally
            connBoekjaar.Close()
        End Try
        Reserve = Format(totaalReserve, "0.00")

        GetConnectionVVE()
        Try
            sqlcmdtext = "SELECT * FROM VvEAlgemeen"
            dtAlgemeen = data.GetTableVVE(sqlcmdtext)
            totaalBreukdelen = dtAlgemeen.Rows(0)(9)
            sqlcmdtext = "SELECT Eigenaarregister.Eigenaar, VvEAppartementen.Breukdeel FROM Eigenaarregister, VvEAppartementen " & _
                         "WHERE Eigenaarregister.Appartement = VvEAppartementen.Registernaam AND Eigenaarregister.Einddatum = @0"
            dtBreukdelen = data.GetTableVVE(sqlcmdtext, New Object() {"00-00-0000"})
        Catch ex As Exception
            MsgBox("Fout: - " & Err.Number)
            MsgBox(ex.Message)
            querie_ok = False
            Exit Sub
        Finally
            connVVE.Close()
        End Try

        ReDim breukdeelPE(dtEigenaren.Rows.Count - 1, 2)
        For i As Integer = 0 To dtEigenaren.Rows.Count - 1
            breukdelen = 0
            For Each row As DataRow In dtBreukdelen.Rows
                If row(0).ToString = dtEigenaren.Rows(i)(52).ToString Then breukdelen = breukdelen + row(1)
            Next
            breukdeelPE(i, 0) = dtEigenaren.Rows(i)(52).ToString
            breukdeelPE(i, 1) = breukdelen
            ' Het aandeel naar breukdelen, b.v. 10/100 van € 5000,00 is € 500,00.
            breukdeelPE(i, 2) = "€ " & Format(totaalReserve * breukdelen / totaalBreukdelen, "0.00")
        Next
    End Sub

End Class
