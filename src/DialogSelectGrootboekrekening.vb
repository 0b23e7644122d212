''' <summary>
''' Fills a combo box with the Omschrijving of each row in GBRekeningen, sorts it alphabetically and
''' preselects the first entry. The query runs through the shared globals and
''' select_boekjaar_record, and the rows are read back from dtGBRekeningen. OK and Cancel only set
''' DialogResult and close.
''' </summary>
Public Class DialogSelectGrootboekrekening


    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    Private Sub DialogSelectGrootboekrekening_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        calling_routine = "DialogSelectGrootboekrekening-FormLoad"

        ComboBoxRekening.Items.Clear()

        sqlcmdtext = "SELECT Omschrijving FROM GBRekeningen"
        DBtabel = "GBRekeningen"
        select_boekjaar_record()
        If querie_ok = False Then
            MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
            ' Resetting the shared flag keeps this failure from carrying over to later queries.
            querie_ok = True
        Else

            For row = 0 To dtGBRekeningen.Rows.Count - 1
                ComboBoxRekening.Items.Add(dtGBRekeningen.Rows(row).Item(0))
            Next
            ' Turning on sorting after the items are added reorders them, so index 0 becomes the
            ' alphabetically first description.
            ComboBoxRekening.Sorted = True
            If ComboBoxRekening.Items.Count > 0 Then
                ComboBoxRekening.SelectedIndex = 0
            End If
        End If


    End Sub
End Class
