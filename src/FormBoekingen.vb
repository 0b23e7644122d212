''' <summary>
''' The Boekingen screen of the chosen book year. Each button opens a booking screen through its
''' default instance, because those screens read their choices back from default instances too.
''' </summary>
Public Class FormBoekingen
    ''' <summary>
    ''' The type of the bank account chosen for the statements ('Betaalrekening', 'Bankrekening' or
    ''' 'Spaarrekening'). FormBankafschriften shows it in its title and offers the savings choices
    ''' for 'Spaarrekening'.
    ''' </summary>
    Public Afschriftenrekening As String
    Dim Boekstuk As Integer
    Dim Leverancier As String
    Dim Factuurnummer As String
    Dim Factuurdatum As String
    Dim Betaaldatum As String
    Dim Omschrijving As String
    Dim Bedrag As Decimal
    Dim Grootboekrekening As String
    Dim Status As String

    ''' <summary>
    ''' FormBankafschriften works on the ledger account and IBAN of the account chosen in
    ''' DialogSelectBankrekening, so it is only shown after OK with an account chosen.
    ''' </summary>
    Private Sub ButtonBankafschriften_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonBankafschriften.Click
        DialogSelectBankrekening.ShowDialog()
        If DialogSelectBankrekening.DialogResult = Windows.Forms.DialogResult.OK Then
            Select Case (DialogSelectBankrekening.SelRek)
                Case "Betaalrekening", "Bankrekening", "Spaarrekening"
                    Afschriftenrekening = DialogSelectBankrekening.SelRek
                Case Else
                    MsgBox("Er is geen bank-, betaal-, of spaarrekening gekozen!")
                    Exit Sub
            End Select
            FormBankafschriften.ShowDialog()
        End If
    End Sub

    Private Sub ButtonMemoriaal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonMemoriaal.Click
        FormMemoriaal.ShowDialog()
    End Sub

    Private Sub ButtonProlongatie_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonProlongatie.Click
        FormServicekosten.ShowDialog()
    End Sub

    Private Sub ButtonEenmaligebijdrage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonEenmaligebijdrage.Click
        FormEenmaligebijdrage.ShowDialog()
    End Sub

    ''' <summary>
    ''' Puts the purchase invoices chosen in DialogSelectFactuur 'In betaling' with the chosen
    ''' payment date. FormBankafschriften matches a payment against these invoices, and the year
    ''' close takes them over.
    ''' </summary>
    Private Sub ButtonFacturenBetalen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonFacturenBetalen.Click
        calling_routine = "FormBoekingen-Facturen betalen"
        DialogSelectFactuur.ShowDialog()
        If DialogSelectFactuur.DialogResult <> Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If
        backup_boekjaar()
        backup_vve()
        If bu_ok = False Then
            MsgBox("Er kan geen backup van de bestanden gemaakt worden! Bewerking wordt afgebroken.")
            bu_ok = True
            Exit Sub
        End If
        ' Only Status, Betaaldatum and the key appear in the statement.
        sqlcmdtext = "UPDATE Inkoopfacturen SET Status = @8, Betaaldatum = @4 WHERE Boekstuk = @0"
        Betaaldatum = Format(DialogSelectFactuur.DateTimePickerBetaaldatum.Value, "dd-MM-yyyy")
        Status = "In betaling"
        ' List index i of the dialog is row i of dtInkoopfacturen, which the dialog filled.
        For Each index As Integer In DialogSelectFactuur.ListBoxSelectFactuur.SelectedIndices
            Boekstuk = dtInkoopfacturen.Rows(index).Item(0)
            insert_update_inkoopfacturen(Boekstuk, Leverancier, Factuurnummer, Factuurdatum, Betaaldatum, Omschrijving, Bedrag, Grootboekrekening, Status)
            check_result()
            If querie_ok = False Then
                querie_ok = True
                bu_ok = True
                Exit Sub
            End If
        Next
        MsgBox("De gekozen facturen staan in betaling per " & Betaaldatum & ".")
    End Sub

    Private Sub ButtonSluiten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSluiten.Click
        Me.Close()
    End Sub
End Class
