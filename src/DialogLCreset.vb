''' <summary>
''' Lets the user view and change four general association values stored in table VvEAlgemeen. On
''' load, getLicence copies columns 7 to 10 of the table's first row into the four text boxes. OK
''' checks the boxes, and only if every check passes does updateAlgemeen write them back, re-read
''' the table and close the dialog with result OK. Cancel closes without writing. Both data routines
''' set the shared calling_routine before querying, so their error messages name the routine.
''' </summary>
Public Class DialogLCreset

    ' Dialog to fill or correct the VvE general data: KvKnummer, TotaalStemmen, TotaalBreukdelen and Licentie code

    Private TotaalStemmen As Integer
    Private TotaalBreukdelen As Integer
    Private KVKnummer As String
    Private Licentie As String
    Private updateTableAlgemeen As Boolean = False

    ''' <summary>
    ''' Holds VvEAlgemeen as last read, filled on load and refreshed after each save.
    ''' </summary>
    Private dtLicence As New DataTable

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' check all data on validity

        If KVKTextBox.Text = "" Or BreukdelenTextBox.Text = "" Or StemmenTextBox.Text = "" Or LicentieTextBox.Text = "" Then
            MsgBox("Niet alle gegevens zijn ingevoerd!")
        Else
            ' Only the licence code may be non-numeric. It is just required to be non-empty.
            If Not IsNumeric(BreukdelenTextBox.Text) Or Not IsNumeric(StemmenTextBox.Text) Or Not IsNumeric(KVKTextBox.Text) Then
                MsgBox("KvK nummer, Totaal breukdeel en Totaal stemmen kunnen alleen een numerieke waarde hebben!")
            Else
                ' Text such as "0" passes IsNumeric but is rejected here, so each numeric field
                ' must be nonzero.
                If CDbl(KVKTextBox.Text) = 0 Or CDbl(BreukdelenTextBox.Text) = 0 Or CDbl(StemmenTextBox.Text) = 0 Then
                    MsgBox("Niet alle gegevens zijn ingevoerd!")
                Else
                    ' updateAlgemeen catches its own exceptions and shows a message, so the OK
                    ' result below is set either way.
                    updateAlgemeen()
                    Me.DialogResult = System.Windows.Forms.DialogResult.OK
                    Me.Close()
                End If
            End If
        End If

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub WindowClose()
    End Sub

    Private Sub getLicence()
        calling_routine = "DialogLCreset-getLicence"

        sqlcmdtext = "SELECT * FROM VvEAlgemeen"
        Try
            dtLicence = data.GetTableVVE(sqlcmdtext, Nothing)
            ' Columns are read by position. On an empty table, Rows(0) throws and the boxes stay
            ' blank.
            KVKTextBox.Text = dtLicence.Rows(0).Item(7).ToString
            StemmenTextBox.Text = dtLicence.Rows(0).Item(8).ToString
            BreukdelenTextBox.Text = dtLicence.Rows(0).Item(9).ToString
            LicentieTextBox.Text = dtLicence.Rows(0).Item(10).ToString
        Catch ex As Exception
            MsgBox("Er is een fout opgetreden bij het ophalen van de gegevens. " & calling_routine)
        End Try

    End Sub

    Private Sub updateAlgemeen()
        calling_routine = "DialogLCreset-updateAlgemeen"

        Dim query_result As Integer
        Dim params(3) As Object

        Try
            ' With no WHERE clause, every row in VvEAlgemeen gets these values. Placeholders @0 to
            ' @3 match params indexes 0 to 3.
            sqlcmdtext = "UPDATE VvEAlgemeen SET " & _
                    "KVKnummer = @0, " & _
                    "TotaalStemmen = @1, " & _
                    "TotaalBreukdelen = @2, " & _
                    "Licentie = @3"

            params(0) = KVKTextBox.Text
            params(1) = StemmenTextBox.Text
            params(2) = BreukdelenTextBox.Text
            params(3) = LicentieTextBox.Text

            query_result = data.UpdateTableVVE(sqlcmdtext, params)

            sqlcmdtext = "SELECT * FROM VvEAlgemeen"
            dtLicence = data.GetTableVVE(sqlcmdtext, Nothing)

            MsgBox("De gegevens zijn opgeslagen.")

        Catch ex As Exception
            MsgBox("Er is een fout opgetreden bij het opslaan van de gegevens. " & calling_routine)
        End Try

    End Sub

    Private Sub DialogLCreset_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The boxes are filled before the dialog is shown.
        getLicence()
    End Sub
End Class
