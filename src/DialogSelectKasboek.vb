''' <summary>
''' Lets the user pick one cash-book ledger account. On load it lists the GBRekeningen rows whose
''' account number starts with 110. Picking an entry fills the public fields GBRkas, KasTitel and
''' bkstprefix, which hold the choice after the dialog closes.
''' </summary>
Public Class DialogSelectKasboek

    ' eigenschap van DialogSelectKasboek
    Public bkstprefix As String
    Public GBRkas As String
    Public nKas As Integer
    Public KasTitel As String

    Private Sub get_kasboeken()
        ' Names this routine in the error message below.
        calling_routine = "DialogSelectKasboek-get_kasboeken"
        ListBoxKasboeken.Items.Clear()
        sqlcmdtext = "SELECT * FROM GBRekeningen WHERE Rekeningnummer LIKE '110%'"
        DBtabel = "GBRekeningen"
        select_boekjaar_record()
        If querie_ok = False Then
            MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
            ' Resets the shared flag after reporting the failure.
            querie_ok = True
            Exit Sub
        End If
        ' nKas keeps the number of cash accounts found, which is zero when none match.
        nKas = dtGBRekeningen.Rows.Count
        For i = 0 To nKas - 1
            ' The second column's text is parsed by character position when an entry is selected.
            ListBoxKasboeken.Items.Add(dtGBRekeningen.Rows(i).Item(1))
        Next
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub DialogSelectKasboek_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The choice starts empty on each load, so OK without a selection reads as none chosen.
        GBRkas = ""
        get_kasboeken()
    End Sub

    Private Sub ListBoxKasboeken_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBoxKasboeken.SelectedIndexChanged
        ' The first four characters are the account number, and the title starts at index 6.
        GBRkas = ListBoxKasboeken.SelectedItem.ToString.Substring(0, 4)
        KasTitel = ListBoxKasboeken.SelectedItem.ToString.Substring(6)
        ' Accounts 1100 to 1109 map in order to KAS1 to KAS10, so 1103 gives KAS4; any other code
        ' leaves bkstprefix unchanged.
        Select Case GBRkas
            Case "1100"
                bkstprefix = "KAS1"
            Case "1101"
                bkstprefix = "KAS2"
            Case "1102"
                bkstprefix = "KAS3"
            Case "1103"
                bkstprefix = "KAS4"
            Case "1104"
                bkstprefix = "KAS5"
            Case "1105"
                bkstprefix = "KAS6"
            Case "1106"
                bkstprefix = "KAS7"
            Case "1107"
                bkstprefix = "KAS8"
            Case "1108"
                bkstprefix = "KAS9"
            Case "1109"
                bkstprefix = "KAS10"
        End Select
    End Sub
End Class
