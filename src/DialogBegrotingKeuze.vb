''' <summary>
''' Lets the user pick a budget: the periodic one, or a one-off budget split by fractions or shared
''' equally, either an existing one from the Begrotingen table or a new one with a payment date. The
''' radio handlers fill the combo box through the shared query globals, and a combo selection
''' enables OK. The OK handler publishes EenmaligeKeuze and Betaaldatum and sets DialogResult. Load
''' must run first because it clears Betaaldatum, which OK uses to tell a new budget from an
''' existing one.
''' </summary>
Public Class DialogBegrotingKeuze
    ''' <summary>
    ''' Holds the combo box text on OK, either "Nieuwe eenmalige begroting" or "Begroting " followed
    ''' by the record's first column; the periodic option empties it.
    ''' </summary>
    Public EenmaligeKeuze As String
    Public Betaaldatum As String

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        EenmaligeKeuze = ComboBox1.Text
        ' Only a new one-off budget gets a date; in dd-MM-yyyy the year starts at index 6, which
        ' the check further down relies on.
        If ComboBox1.Text = "Nieuwe eenmalige begroting" Then Betaaldatum = Format(DateTimePicker1.Value, "dd-MM-yyyy")
        ' A date still on today's default must be confirmed; answering No returns Retry instead of
        ' OK and clears the selection.
        If ComboBox1.Text = "Nieuwe eenmalige begroting" And DateTimePicker1.Value = Today Then
            If MessageBox.Show("Hebt u de juiste betaaldatum ingesteld?", "Betaaldatum", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                Me.DialogResult = Windows.Forms.DialogResult.Retry
                ComboBox1.SelectedIndex = -1
            End If
        End If
        ' The year checks run only for the two one-off modes and are skipped after a Retry.
        If RadioButtonPeriodiek.Checked = False Then
            If Not DialogResult = Windows.Forms.DialogResult.Retry Then
                If Betaaldatum <> "" Then
                    ' Cancels when the year of the payment date differs from the open boekjaar.
                    If Not Betaaldatum.Substring(6, 4) = FormMain.boekjaar Then
                        MsgBox("Betaaldatum moet binnen het gekozen boekjaar liggen!")
                        Me.DialogResult = Windows.Forms.DialogResult.Cancel
                    End If
                Else
                    If ComboBox1.Text <> "Nieuwe eenmalige begroting" Then
                        ' For an existing budget, the four characters from index 16 are compared
                        ' with boekjaar. After the 10-character "Begroting " prefix these are
                        ' characters 7 to 10 of the record's first column, so that value must be
                        ' at least that long.
                        If Not FormMain.boekjaar = ComboBox1.Text.Substring(16, 4) Then
                            MsgBox("Kies eerst het boekjaar waarin de begroting gemaakt is!")
                            Me.DialogResult = Windows.Forms.DialogResult.Cancel
                        End If
                    End If
                End If
            End If
        End If

        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub RadioButtonEenmalig_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonEenmalig.CheckedChanged

        ' calling_routine is appended to the error message below.
        calling_routine = "FormDialogBegrotingKeuze-Eenmalige bijdrage breukdelen"
        Label2.Visible = True
        ComboBox1.Visible = True
        ComboBox1.Items.Clear()
        ComboBox1.Text = ""
        OK_Button.Enabled = False
        ' Selects budgets with the three Eenmalig statuses; the equal-split handler below differs
        ' only in its EenmaligG statuses and its label.
        sqlcmdtext = "SELECT * FROM Begrotingen WHERE Status = 'Eenmalig' or Status = 'EenmaligD' or Status = 'EenmaligDB'"
        DBtabel = "Begrotingen"
        ' Runs after sqlcmdtext and DBtabel are set; its outcome is read from querie_ok and
        ' dtBegrotingen.
        Call select_vve_record()
        If Not querie_ok Then
            MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
            ' Resets the shared flag after the error has been shown.
            querie_ok = True
        Else
            If Not dtBegrotingen.Rows.Count = 0 Then
                For i As Integer = 0 To dtBegrotingen.Rows.Count - 1
                    ComboBox1.Items.Add("Begroting " & dtBegrotingen.Rows(i).Item(0))
                Next
            End If
            ' A new budget is offered only while the booking year is still open.
            If Not FormMain.boekjaarafgesloten Then ComboBox1.Items.Add("Nieuwe eenmalige begroting")
        End If
    End Sub


    Private Sub DialogBegrotingKeuze_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        RadioButtonEenmalig.Checked = False
        RadioButtonPeriodiek.Checked = False
        RadioButtonEenmaligGV.Checked = False
        Label2.Visible = False
        Label3.Visible = False
        DateTimePicker1.Value = Today
        DateTimePicker1.Visible = False
        ComboBox1.Visible = False
        OK_Button.Enabled = False
        ' An empty Betaaldatum means no new budget, which sends the OK check down the
        ' existing-budget branch.
        Betaaldatum = ""
    End Sub

    Private Sub RadioButtonPeriodiek_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonPeriodiek.CheckedChanged
        Label2.Visible = False
        ComboBox1.Visible = False
        ComboBox1.Text = ""
        OK_Button.Enabled = True
        ' EenmaligeKeuze stays empty when the periodic option is chosen.
        EenmaligeKeuze = ""
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        If ComboBox1.Text = "Nieuwe eenmalige begroting" Then
            Label3.Visible = True
            DateTimePicker1.Visible = True
        End If
        ' Any selection enables OK, while the date picker is shown only for a new budget.
        OK_Button.Enabled = True
    End Sub


    Private Sub RadioButtonEenmaligGV_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonEenmaligGV.CheckedChanged

        calling_routine = "FormDialogBegrotingKeuze-Eenmalige bijdrage gelijke verdeling"
        Label2.Visible = True
        ComboBox1.Visible = True
        ComboBox1.Items.Clear()
        ComboBox1.Text = ""
        OK_Button.Enabled = False
        ' Same flow as the fractional handler, using the equal-distribution statuses.
        sqlcmdtext = "SELECT * FROM Begrotingen WHERE Status = 'EenmaligG' or Status = 'EenmaligGD' or Status = 'EenmaligGDB'"
        DBtabel = "Begrotingen"
        Call select_vve_record()
        If Not querie_ok Then
            MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
            querie_ok = True
        Else
            If Not dtBegrotingen.Rows.Count = 0 Then
                For i As Integer = 0 To dtBegrotingen.Rows.Count - 1
                    ComboBox1.Items.Add("Begroting " & dtBegrotingen.Rows(i).Item(0))
                Next
            End If
            If Not FormMain.boekjaarafgesloten Then ComboBox1.Items.Add("Nieuwe eenmalige begroting")
        End If
    End Sub
End Class
