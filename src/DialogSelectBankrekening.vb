''' <summary>
''' Lets the user pick one bank account from the VvEBankrekeningen table and hands that row's
''' details to the caller through public fields, which the caller reads after the dialog closes.
''' Load clears the fields and fills the list box. Each change of selection copies values from the
''' matching row and works out a booking prefix from its ledger account. The list and the selection
''' handler share the rows in dtVvEBankrekeningen and the count nBank, so the table must stay
''' unchanged from loading until a selection is made.
''' </summary>
Public Class DialogSelectBankrekening
    Public SelRek As String
    Private nBank As Integer
    Public rekeningnr As String
    Public boekGBR As String
    Public Banknaam As String
    Public bkstprefix As String
    Private Sub get_bankrekeningen()
        calling_routine = "DialogSelectBankrekening-get_bankrekeningen"
        ListBoxRekeningen.Items.Clear()
        sqlcmdtext = "SELECT * FROM VvEBankrekeningen ORDER BY ID"
        DBtabel = "VvEBankrekeningen"
        select_vve_record()
        ' If the query fails, the error is shown and querie_ok is set back to True before leaving,
        ' so the list stays empty.
        If Not querie_ok Then
            MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
            querie_ok = True
            Exit Sub
        End If
        nBank = dtVvEBankrekeningen.Rows.Count
        For I As Integer = 0 To nBank - 1
            ' Each entry joins column 4, column 0 and column 3 from its ninth character on;
            ' Substring(8) throws if column 3 holds fewer than eight characters.
            ListBoxRekeningen.Items.Add(dtVvEBankrekeningen.Rows(I).Item(4) & " - " & dtVvEBankrekeningen.Rows(I).Item(0) & " - " & dtVvEBankrekeningen.Rows(I).Item(3).ToString.Substring(8))
        Next I
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' OK only closes the dialog; the fields already hold the last selection, or empty strings
        ' if nothing was selected.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub DialogSelectBankrekening_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Clearing the fields here stops a reused form from passing on an earlier choice.
        SelRek = ""
        rekeningnr = ""
        boekGBR = ""
        Banknaam = ""
        bkstprefix = ""
        get_bankrekeningen()
    End Sub

    Private Sub ListBoxRekeningen_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBoxRekeningen.SelectedIndexChanged
        For I As Integer = 0 To nBank - 1
            ' Finds the row by searching the selected text for each row's shortened column 3.
            ' Every row is checked and the last match wins, so two accounts with the same tail
            ' resolve to the later row.
            If InStr(ListBoxRekeningen.SelectedItem.ToString, dtVvEBankrekeningen.Rows(I).Item(3).ToString.Substring(8)) <> 0 Then
                Banknaam = dtVvEBankrekeningen.Rows(I).Item(0)
                rekeningnr = dtVvEBankrekeningen.Rows(I).Item(3).ToString.Substring(8)
                boekGBR = dtVvEBankrekeningen.Rows(I).Item(7).ToString
                SelRek = dtVvEBankrekeningen.Rows(I).Item(4)
            End If
        Next I
        ' A ledger account not listed here gets an empty bkstprefix, as at the start of Load.
        Select Case boekGBR
            ' Ledger accounts 1120 to 1129 map to BK1 to BK10, 1130 to 1140 map to SP1 to SP11,
            ' and 1150 and 1160 map to SP12 and SP13; for example, a row whose column 7 is "1125"
            ' gives "BK6".
            Case "1120"
                bkstprefix = "BK1"
            Case "1121"
                bkstprefix = "BK2"
            Case "1122"
                bkstprefix = "BK3"
            Case "1123"
                bkstprefix = "BK4"
            Case "1124"
                bkstprefix = "BK5"
            Case "1125"
                bkstprefix = "BK6"
            Case "1126"
                bkstprefix = "BK7"
            Case "1127"
                bkstprefix = "BK8"
            Case "1128"
                bkstprefix = "BK9"
            Case "1129"
                bkstprefix = "BK10"
            Case "1130"
                bkstprefix = "SP1"
            Case "1131"
                bkstprefix = "SP2"
            Case "1132"
                bkstprefix = "SP3"
            Case "1133"
                bkstprefix = "SP4"
            Case "1134"
                bkstprefix = "SP5"
            Case "1135"
                bkstprefix = "SP6"
            Case "1136"
                bkstprefix = "SP7"
            Case "1137"
                bkstprefix = "SP8"
            Case "1138"
                bkstprefix = "SP9"
            Case "1139"
                bkstprefix = "SP10"
            Case "1140"
                bkstprefix = "SP11"
            Case "1150"
                bkstprefix = "SP12"
            Case "1160"
                bkstprefix = "SP13"
            Case Else
                bkstprefix = ""
        End Select
    End Sub
End Class
