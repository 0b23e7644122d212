''' <summary>
''' Shows every purchase invoice with status 'Geboekt', ordered by Boekstuk, in a multi-select list
''' and asks for a payment date. On load, the shared query globals are set and
''' select_boekjaar_record is called, then the rows are read back from dtInkoopfacturen. OK stays
''' disabled until the selection changes, and it is refused while the date is still today.
''' </summary>
Public Class DialogSelectFactuur

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' The picker starts at today on load, so the user must change the date before OK is
        ' accepted.
        If DateTimePickerBetaaldatum.Value.Date = Today Then
            MsgBox("Vandaag is geen geldige betaaldatum.")
        Else
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub DialogSelectFactuur_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        calling_routine = "DialogSelectFactuur-Form load"

        DateTimePickerBetaaldatum.Value = Today
        ListBoxSelectFactuur.Items.Clear()
        ' MultiSimple lets each click toggle one invoice, so several can be selected without
        ' modifier keys.
        ListBoxSelectFactuur.SelectionMode = SelectionMode.MultiSimple

        sqlcmdtext = "SELECT * FROM Inkoopfacturen " & _
            "WHERE Status = 'Geboekt' " & _
            "ORDER BY Boekstuk"
        DBtabel = "Inkoopfacturen"
        select_boekjaar_record()
        If querie_ok = False Then
            MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
            ' The shared flag is reset so this failure does not carry over to the next query.
            querie_ok = True
        Else

            For row = 0 To dtInkoopfacturen.Rows.Count - 1
                ' Columns are read by position (0, 1, 2 and 6), so a change in the table's column
                ' order changes this text.
                ListBoxSelectFactuur.Items.Add("Bkst.: " & dtInkoopfacturen.Rows(row).Item(0) & "   -  " & dtInkoopfacturen.Rows(row).Item(1) & " - Fact.nr " & dtInkoopfacturen.Rows(row).Item(2) & " - Bedrag: € " & dtInkoopfacturen.Rows(row).Item(6))


            Next
            OK_Button.Enabled = False

        End If
    End Sub

    Private Sub ListBoxSelectFactuur_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBoxSelectFactuur.SelectedIndexChanged
        OK_Button.Enabled = True
    End Sub
End Class
