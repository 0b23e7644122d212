''' <summary>
''' The year tasks of FormInstellingen, opened as the user does: FormMain → Financieel → Instellingen.
''' </summary>
Public Class JaarTests
    ''' <summary>
    ''' Set by the part Doe installs when it throws, and read by Instellingen after the run. xUnit
    ''' makes a new instance for every test, so a failure stored here never reaches another test.
    ''' </summary>
    Private fout As Exception

    Public Sub New()
        ' Every test starts from FreshData and builds the years it needs with Jaar, so the rows
        ' and files it asserts on are its own.
        FreshData()
    End Sub

    ''' <summary>
    ''' A year as DialogBoekjaar leaves it (the template file, a row in Boekjaren) with the given
    ''' GBRekeningen rows "(nr, TotaalDebet, TotaalCredit, Saldo)" added.
    ''' </summary>
    Private Sub Jaar(ByVal jaar As String, ByVal status As String, ByVal rekeningen As String)
        ' The year begins on 1 January of that year, runs 12 months and gets the status given,
        ' such as "Afgesloten" or "Lopend (actief)".
        Vve("INSERT INTO Boekjaren VALUES ('" & jaar & "','01-01-" & jaar & "','12','" & status & "')")
        ' File.Copy does not overwrite, so the year must not have a file yet; the copy starts from
        ' the template and gets its accounts in the loop below.
        IO.File.Copy(Application.StartupPath & "/AppData/DataNieuw/Boekjaar.sdf", Application.StartupPath & "/AppData/Data/" & jaar & ".sdf")
        ' Accounts are separated by ";" and the four fields of each by ",".
        For Each r In rekeningen.Split(";"c)
            Dim v = r.Split(","c)
            ' For example "1120,5000,0,5000" becomes ('1120','1120 -
            ' rekening',5000,0,'Balans',5000): debit total 5000, credit 0 and saldo 5000, the
            ' column order the first test reads back from the chart.
            Year(jaar, "INSERT INTO GBRekeningen VALUES ('" & v(0) & "','" & v(0) & " - rekening'," & v(1) & "," & v(2) & ",'Balans'," & v(3) & ")")
        Next
    End Sub

    ''' <summary>
    ''' Opens Instellingen with the year chosen; the Handler does the rest.
    ''' </summary>
    Private Sub Instellingen(ByVal jaar As String)
        ' FormInstellingen works on the year chosen in FormMain's combobox, so it is set before
        ' the menu click; Nothing leaves no year chosen, which the new-year and refusal tests rely
        ' on.
        Run(Sub()
                Program.FormMain.Show()
                Program.FormMain.ComboBoxBoekjaar.SelectedItem = jaar
                Program.FormMain.InstellingenToolStripMenuItem.PerformClick()
            End Sub)
        ' The stored exception is wrapped with its full text, so the report shows where inside the
        ' screen it went wrong.
        If fout IsNot Nothing Then Throw New Exception("In een scherm: " & fout.ToString)
    End Sub

    ''' <summary>
    ''' Gives each form that opens to the test once, posted so that the message boxes and forms its
    ''' clicks open are answered as well (the answering timer does not tick inside itself).
    ''' </summary>
    Private Sub Doe(ByVal deel As Action(Of Form))
        ' The same open form can be handed to Handler again on later ticks, so the set lets each
        ' form's part run only once.
        Dim gedaan As New HashSet(Of Form)
        Handler = Sub(f)
                      If gedaan.Add(f) Then f.BeginInvoke(Sub()
                                                              Try
                                                                  deel(f)
                                                              Catch ex As Exception
                                                                  fout = ex
                                                                  ' Closing the form whose part failed ends its modal
                                                                  ' loop, so the menu click in Instellingen returns
                                                                  ' and the stored exception can be thrown there.
                                                                  f.Close()
                                                              End Try
                                                          End Sub)
                  End Sub
    End Sub

    ''' <summary>Types text into a grid's cell as a user does: in the cell's editor, then the edit ends.</summary>
    Private Shared Sub Typ(ByVal grid As DataGridView, ByVal rij As Integer, ByVal kolom As Integer, ByVal tekst As String)
        ' BeginEdit and EditingControl act on the current cell only, so the cell is made current
        ' first.
        grid.CurrentCell = grid.Rows(rij).Cells(kolom)
        ' BeginEdit(True) selects the existing text of the cell, so setting Text replaces all of
        ' it.
        grid.BeginEdit(True)
        grid.EditingControl.Text = tekst
        ' EndEdit commits the typed text to the cell through the grid's own end-of-edit handling,
        ' as leaving a cell by keyboard would.
        grid.EndEdit()
    End Sub

    ''' <summary>Beginbalans, overnemen, in the year given.</summary>
    Private Sub Overnemen(ByVal jaar As String)
        ' Button3 chooses the opening balance task and Button8 carries it out, which opens
        ' DialogBeginbalans; there the take-over option is chosen and confirmed.
        Doe(Sub(f)
                      If TypeOf f Is FormInstellingen Then
                          CType(f, FormInstellingen).Button3.PerformClick()
                          CType(f, FormInstellingen).Button8.PerformClick()
                      ElseIf TypeOf f Is DialogBeginbalans Then
                          CType(f, DialogBeginbalans).RadioButtonOvernemen.Checked = True
                          CType(f, DialogBeginbalans).OK_Button.PerformClick()
                      End If
                  End Sub)
        Instellingen(jaar)
    End Sub

    ''' <summary>
    ''' Each row becomes its values joined by "|"; DBNull gives an empty string, and numbers follow
    ''' the current culture's format, as in "1250,5" below.
    ''' </summary>
    Private Function Rijen(ByVal table As DataTable) As String()
        Return table.Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray.Select(Function(c) c.ToString))).ToArray()
    End Function

    <Fact>
    Public Sub A_new_year_gets_its_file_its_months_and_the_accounts_of_the_chart()
        ' No year exists yet: ButtonBoekjaar opens DialogBoekjaar, where year 2025 starting on 1
        ' January is saved.
        Doe(Sub(f)
                      If TypeOf f Is FormInstellingen Then
                          CType(f, FormInstellingen).ButtonBoekjaar.PerformClick()
                      ElseIf TypeOf f Is DialogBoekjaar Then
                          Dim d = CType(f, DialogBoekjaar)
                          d.NumericUpDownBoekjaar.Value = 2025
                          d.IngangsdatumDateTimePicker.Value = New Date(2025, 1, 1)
                          d.ButtonOpslaan.PerformClick()
                      End If
                  End Sub)
        Instellingen(Nothing)
        ' FormMain's year list is read inside Run, like every other read of its controls here.
        Run(Sub() Assert.Equal({"2025"}, Program.FormMain.ComboBoxBoekjaar.Items.Cast(Of Object).Select(Function(i) i.ToString).ToArray()))
        Assert.Contains("Gegevens zijn opgeslagen en bestanden voor het nieuwe boekjaar zijn aangemaakt.", Messages)
        Assert.Equal({"2025|01-01-2025|12|Lopend (actief)"}, Rijen(Vve("SELECT * FROM Boekjaren")))
        Assert.Equal({"2025|Voorlopig"}, Rijen(Vve("SELECT Boekjaar, Status FROM Begrotingen")))
        ' A new year's file gets one Prolongatie row per month, each named by its Dutch month and
        ' starting Open.
        Dim maanden = Rijen(Year("2025", "SELECT * FROM Prolongatie"))
        Assert.Equal(12, maanden.Length)
        Assert.Equal("januari|Open", maanden(0))
        Assert.Equal("december|Open", maanden(11))
        ' The year's accounts must equal the chart in Grootboekschema, with debit, credit and
        ' saldo all 0, in account order.
        Assert.Equal(Rijen(Vve("SELECT RekeningNummer, RekeningNaam, 0, 0, RekeningSoort, 0 FROM Grootboekschema ORDER BY 1")),
                     Rijen(Year("2025", "SELECT * FROM GBRekeningen ORDER BY 1")))
    End Sub

    <Fact>
    Public Sub The_opening_balance_is_taken_over_from_the_previous_year()
        ' The closed 2025 has credit saldo 5300 on 0800 and debit saldos 5000 and 300 on 1120 and
        ' 1300; 2600 has saldo 0 and 2026 has no 9010, so only 0800, 1120 and 1300 get lines.
        Jaar("2025", "Afgesloten", "0800,0,5300,-5300;1120,5000,0,5000;1300,300,0,300;2600,0,0,0;9010,5300,0,5300")
        Jaar("2026", "Lopend (actief)", "0800,0,0,0;1120,0,0,0;1300,0,0,0;2600,0,0,0")
        Overnemen("2026")
        Assert.Contains("Beginbalans is overgenomen uit vorig boekjaar.", Messages)
        ' Each carried account n gets a pair dated 1 January with sort key 0101: BB:n puts its
        ' saldo on the account and BB-n the opposite amount on 2600, so for 0800 that is credit
        ' 5300 on 0800 and debit 5300 on 2600.
        Assert.Equal({"BB:1|01-01-2026|Beginsaldo|0|5300|0800|0101", "BB-1|01-01-2026|Beginsaldo Rek. 0800|5300|0|2600|0101",
                      "BB:2|01-01-2026|Beginsaldo|5000|0|1120|0101", "BB-2|01-01-2026|Beginsaldo Rek. 1120|0|5000|2600|0101",
                      "BB:3|01-01-2026|Beginsaldo|300|0|1300|0101", "BB-3|01-01-2026|Beginsaldo Rek. 1300|0|300|2600|0101"},
                     Rijen(Year("2026", "SELECT * FROM GBKaarten")))
        ' The totals are rebuilt from those lines: 2600 gets debit 5300 from BB-1 and credit 5000
        ' + 300 from BB-2 and BB-3, so its saldo is 0.
        Assert.Equal({"0800|0|5300|-5300", "1120|5000|0|5000", "1300|300|0|300", "2600|5300|5300|0"},
                     Rijen(Year("2026", "SELECT Rekeningnummer, TotaalDebet, TotaalCredit, Saldo FROM GBRekeningen ORDER BY 1")))
    End Sub

    <Fact>
    Public Sub Taking_over_in_the_first_year_fails_and_leaves_no_file_of_the_year_before()
        ' 2025 is the only year, so there is no 2024 to take the opening balance from.
        Jaar("2025", "Lopend (actief)", "1120,0,0,0")
        Overnemen("2025")
        Assert.Equal("Ophalen van gegevens vorig boekjaar is mislukt!", Messages.Last())
        ' The failed take-over must not create a file for the year before.
        Assert.False(IO.File.Exists(Application.StartupPath & "/AppData/Data/2024.sdf"))
    End Sub

    <Fact>
    Public Sub The_opening_balance_entered_by_hand_replaces_the_earlier_one()
        ' 2026 already holds an opening balance of 100 on 0800 and 1120 with counter lines on
        ' 2600; the grid below lists only 0800, 1120 and 1300, so 2600 and 8010 are not in it.
        Jaar("2026", "Lopend (actief)", "0800,0,100,-100;1120,100,0,100;1300,0,0,0;2600,100,100,0;8010,0,0,0")
        Year("2026", "INSERT INTO GBKaarten VALUES ('BB:1','01-01-2026','Beginsaldo',0,100,'0800','0101'), ('BB-1','01-01-2026','Beginsaldo Rek. 0800',100,0,'2600','0101')," &
                     "('BB:2','01-01-2026','Beginsaldo',100,0,'1120','0101'), ('BB-2','01-01-2026','Beginsaldo Rek. 1120',0,100,'2600','0101')")
        Dim getoond As String() = Nothing
        Doe(Sub(f)
                      If TypeOf f Is FormInstellingen Then
                          CType(f, FormInstellingen).Button3.PerformClick()
                          CType(f, FormInstellingen).Button8.PerformClick()
                      ElseIf TypeOf f Is DialogBeginbalans Then
                          CType(f, DialogBeginbalans).RadioButtonInvoeren.Checked = True
                          CType(f, DialogBeginbalans).OK_Button.PerformClick()
                      ElseIf TypeOf f Is FormBeginbalans Then
                          Dim b = CType(f, FormBeginbalans)
                          ' The grid is read before any edit: cell 0 is the account, cells 2 and 3
                          ' its debit and credit, filled from the existing BB lines.
                          getoond = b.DataGridViewBeginbalans.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value & "|" & r.Cells(2).Value & "|" & r.Cells(3).Value)).ToArray()
                          ' A text that is no number goes into 1120's debit cell first, and saving
                          ' must refuse it with a message.
                          Typ(b.DataGridViewBeginbalans, 1, 2, "duizend")
                          b.ButtonOpslaan.PerformClick()
                          ' The second entry credits 0800 and debits 1300 with 1250,50 each and
                          ' empties 1120, so both sides stay even and 1120 leaves the opening
                          ' balance.
                          Typ(b.DataGridViewBeginbalans, 0, 3, "1250,50")
                          Typ(b.DataGridViewBeginbalans, 1, 2, "")
                          Typ(b.DataGridViewBeginbalans, 2, 2, "1250,50")
                          b.ButtonOpslaan.PerformClick()
                          b.ButtonSluiten.PerformClick()
                      End If
                  End Sub)
        Instellingen("2026")
        Assert.Equal({"0800|0|100", "1120|100|0", "1300|0|0"}, getoond)
        ' Skip(1) passes the first message of the list, the licence notice the run opens with.
        Assert.Equal({"Het bedrag bij rekening 1120 is geen getal!", "De beginbalans is opgeslagen."}, Messages.Skip(1).ToArray())
        ' The old BB lines are gone and the new pairs are numbered from 1 again in grid order, so
        ' 1300's pair is BB:2; 1250,50 reads back as 1250,5.
        Assert.Equal({"BB:1|01-01-2026|Beginsaldo|0|1250,5|0800|0101", "BB-1|01-01-2026|Beginsaldo Rek. 0800|1250,5|0|2600|0101",
                      "BB:2|01-01-2026|Beginsaldo|1250,5|0|1300|0101", "BB-2|01-01-2026|Beginsaldo Rek. 1300|0|1250,5|2600|0101"},
                     Rijen(Year("2026", "SELECT * FROM GBKaarten")))
        ' 1120 drops to 0 because its only lines were the replaced ones, and 8010 keeps its zero
        ' row.
        Assert.Equal({"0800|0|1250,5|-1250,5", "1120|0|0|0", "1300|1250,5|0|1250,5", "2600|1250,5|1250,5|0", "8010|0|0|0"},
                     Rijen(Year("2026", "SELECT Rekeningnummer, TotaalDebet, TotaalCredit, Saldo FROM GBRekeningen ORDER BY 1")))
    End Sub

    <Fact>
    Public Sub An_account_added_to_the_chart_and_removed_in_the_same_opening_leaves_the_year()
        ' 2025 has no 1100, so moving 1100 - Kas into the chart and straight back out must leave
        ' the year's accounts as they were.
        Jaar("2025", "Lopend (actief)", "1120,0,0,0")
        Doe(Sub(f)
                      If TypeOf f Is FormInstellingen Then
                          CType(f, FormInstellingen).ButtonGrootboekschema.PerformClick()
                          CType(f, FormInstellingen).Button8.PerformClick()
                      ElseIf TypeOf f Is FormGrootboekschema Then
                          Dim g = CType(f, FormGrootboekschema)
                          g.ListBoxGBRlijst.SelectedItem = "1100 - Kas"
                          g.ButtonNaarSchema.PerformClick()
                          g.ListBoxGBRschema.SelectedItem = "1100 - Kas"
                          g.ButtonUitSchema.PerformClick()
                          g.ButtonSluiten.PerformClick()
                      End If
                  End Sub)
        Instellingen("2025")
        Assert.Equal({"1120"}, Rijen(Year("2025", "SELECT Rekeningnummer FROM GBRekeningen")))
        ' Taken out of the chart again, 1100 is back in Grootboektabel, where the next test
        ' deletes an account once it is in the chart.
        Assert.Equal({"1100"}, Rijen(Vve("SELECT RekeningNummer FROM Grootboektabel WHERE RekeningNummer = '1100'")))
    End Sub

    <Fact>
    Public Sub The_opening_balance_of_a_closed_year_can_only_be_read()
        ' A closed year, opened below for entering the opening balance by hand.
        Jaar("2025", "Afgesloten", "1120,0,0,0")
        Dim staat As String = Nothing
        Doe(Sub(f)
                      If TypeOf f Is FormInstellingen Then
                          CType(f, FormInstellingen).Button3.PerformClick()
                          CType(f, FormInstellingen).Button8.PerformClick()
                      ElseIf TypeOf f Is DialogBeginbalans Then
                          CType(f, DialogBeginbalans).RadioButtonInvoeren.Checked = True
                          CType(f, DialogBeginbalans).OK_Button.PerformClick()
                      ElseIf TypeOf f Is FormBeginbalans Then
                          Dim b = CType(f, FormBeginbalans)
                          ' Records whether saving is enabled and whether row 0's debit and credit
                          ' cells are read-only, as "True"/"False" text joined by "|".
                          staat = b.ButtonOpslaan.Enabled & "|" & b.DataGridViewBeginbalans.Rows(0).Cells(2).ReadOnly & "|" & b.DataGridViewBeginbalans.Rows(0).Cells(3).ReadOnly
                          b.ButtonSluiten.PerformClick()
                      End If
                  End Sub)
        Instellingen("2025")
        Assert.Equal("False|True|True", staat)
    End Sub

    <Fact>
    Public Sub The_operating_result_is_posted_as_a_memo_on_2500_9010_and_0800()
        ' 8010 carries a credit saldo of 5300; 2500, 9010 and 0800 start at zero.
        Jaar("2025", "Lopend (actief)", "0800,0,0,0;1120,5000,0,5000;1300,300,0,300;2500,0,0,0;8010,0,5300,-5300;9010,0,0,0")
        Doe(Sub(f)
                      If TypeOf f Is FormInstellingen Then
                          ' Button.PerformClick does nothing for a button that cannot be selected,
                          ' so the second tab is shown first to make ButtonExplResultaat and
                          ' Button9 visible.
                          CType(f, FormInstellingen).TabControl1.SelectedIndex = 1
                          CType(f, FormInstellingen).ButtonExplResultaat.PerformClick()
                          CType(f, FormInstellingen).Button9.PerformClick()
                      End If
                  End Sub)
        Instellingen("2025")
        ' The memo is booked on today's date with a sort key of month and day, so the query below
        ' finds only the memo's lines.
        Dim vandaag = Format(Today, "dd-MM-yyyy")
        Dim sorteer = Format(Today, "MMdd")
        Assert.Contains("Het exploitatieresultaat is geboekt in de administratie.", Messages)
        ' One Memoriaal row, number 1, of 5300 from 9010 to 0800 with status Geboekt.
        Assert.Equal({"1|" & vandaag & "|Exploitatieresultaat 2025|5300|Geboekt|9010 - Exploitatieresultaat|0800 - Nog te bestemmen exploitatieresultaat"},
                     Rijen(Year("2025", "SELECT * FROM Memoriaal")))
        ' Four lines: 2500 is debited and credited 5300 (MEMO;1 and MEMO=1), 9010 is debited and
        ' 0800 credited 5300.
        Assert.Equal({"MEMO;1|2500|5300|0", "MEMO=1|2500|0|5300", "MEMO:1|9010|5300|0", "MEMO-1|0800|0|5300"},
                     Rijen(Year("2025", "SELECT RefBoekstuk, Rekeningnummer, Debet, Credit FROM GBKaarten WHERE Datum = '" & vandaag & "' AND Sorteer = '" & sorteer & "'")))
        ' 2500 nets to 0, 9010 ends at 5300 and 0800 at -5300; 1120, 1300 and 8010 are untouched.
        Assert.Equal({"0800|0|5300|-5300", "1120|5000|0|5000", "1300|300|0|300", "2500|5300|5300|0", "8010|0|5300|-5300", "9010|5300|0|5300"},
                     Rijen(Year("2025", "SELECT Rekeningnummer, TotaalDebet, TotaalCredit, Saldo FROM GBRekeningen ORDER BY 1")))
    End Sub

    <Fact>
    Public Sub Closing_a_year_marks_it_closed_and_FormMain_then_reports_it()
        Jaar("2025", "Lopend (actief)", "1400,0,0,0")
        ' One booked purchase invoice, to see what closing the year does to it.
        Year("2025", "INSERT INTO Inkoopfacturen (Leverancier, Bedrag, Status) VALUES ('Schilder', 500, 'Geboekt')")
        Doe(Sub(f)
                      If TypeOf f Is FormInstellingen Then
                          CType(f, FormInstellingen).TabControl1.SelectedIndex = 1
                          ' Button6 chooses closing the year and Button9 carries it out, both on
                          ' the second tab.
                          CType(f, FormInstellingen).Button6.PerformClick()
                          CType(f, FormInstellingen).Button9.PerformClick()
                      End If
                  End Sub)
        Instellingen("2025")
        Assert.Contains("Boekjaar 2025 is afgesloten.", Messages)
        Assert.Equal({"Afgesloten"}, Rijen(Vve("SELECT Status FROM Boekjaren WHERE Boekjaar = '2025'")))
        ' Closing the year turns the booked invoice into one in payment.
        Assert.Equal({"In betaling"}, Rijen(Year("2025", "SELECT Status FROM Inkoopfacturen")))
        ' After closing, FormMain holds 2025 as its year, flags it closed and shows Afgesloten.
        Run(Sub()
                Assert.Equal("2025", Program.FormMain.boekjaar)
                Assert.True(Program.FormMain.boekjaarafgesloten)
                Assert.Equal("Afgesloten", Program.FormMain.LabelStatus.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub The_reserve_fund_share_opens_the_letters_on_that_letter()
        Jaar("2025", "Lopend (actief)", "1400,0,0,0")
        Dim brief As String = Nothing
        Doe(Sub(f)
                      If TypeOf f Is FormInstellingen Then
                          CType(f, FormInstellingen).TabControl1.SelectedIndex = 1
                          ' Button7 chooses the reserve fund share; carrying it out opens
                          ' FormCorrespondentie, whose chosen letter model is recorded before it
                          ' is closed.
                          CType(f, FormInstellingen).Button7.PerformClick()
                          CType(f, FormInstellingen).Button9.PerformClick()
                      ElseIf TypeOf f Is FormCorrespondentie Then
                          brief = CType(f, FormCorrespondentie).ComboBoxBriefmodellen.Text
                          f.Close()
                      End If
                  End Sub)
        Instellingen("2025")
        Assert.Equal("Aandeel in reservefonds - aan eigenaars.", brief)
        ' Once the letters are closed, FormInstellingen's jaareinde flag must be False.
        Run(Sub() Assert.False(Program.FormInstellingen.jaareinde))
    End Sub

    <Fact>
    Public Sub Year_tasks_refuse_without_a_chosen_year_and_a_new_year_that_exists_or_starts_outside_it()
        ' Year 2025 exists, but none is chosen because Instellingen gets Nothing below.
        Jaar("2025", "Lopend (actief)", "1400,0,0,0")
        Doe(Sub(f)
                      If TypeOf f Is FormInstellingen Then
                          Dim i = CType(f, FormInstellingen)
                          i.ButtonGrootboekschema.PerformClick()
                          i.Button3.PerformClick()
                          i.TabControl1.SelectedIndex = 1
                          ' These three, with ButtonGrootboekschema and Button3 above, must each
                          ' refuse with the no-year message, five in all.
                          For Each knop In {i.ButtonExplResultaat, i.Button6, i.Button7}
                              knop.PerformClick()
                          Next
                          i.TabControl1.SelectedIndex = 0
                          i.ButtonBoekjaar.PerformClick()
                      ElseIf TypeOf f Is DialogBoekjaar Then
                          Dim d = CType(f, DialogBoekjaar)
                          ' Saving 2025 hits the existing year; raising the number to 2026 keeps
                          ' the start date 1-1-2025, which lies outside it, so both saves refuse
                          ' and Cancel closes the dialog.
                          d.NumericUpDownBoekjaar.Value = 2025
                          d.IngangsdatumDateTimePicker.Value = New Date(2025, 1, 1)
                          d.ButtonOpslaan.PerformClick()
                          d.NumericUpDownBoekjaar.Value = 2026
                          d.ButtonOpslaan.PerformClick()
                          d.Cancel_Button.PerformClick()
                      End If
                  End Sub)
        Instellingen(Nothing)
        Assert.Equal(Enumerable.Repeat("Er is geen boekjaar geselecteerd!", 5).Concat({"Dit boekjaar bestaat al!", "De ingangsdatum valt buiten het gekozen boekjaar!"}).ToArray(),
                     Messages.Skip(1).ToArray())
        ' Neither refused save may add a row or a 2026 file.
        Assert.Equal({"2025"}, Rijen(Vve("SELECT Boekjaar FROM Boekjaren")))
        Assert.False(IO.File.Exists(Application.StartupPath & "/AppData/Data/2026.sdf"))
    End Sub

    <Fact>
    Public Sub A_new_year_with_a_typed_term_that_is_no_number_is_refused()
        Doe(Sub(f)
                      If TypeOf f Is FormInstellingen Then
                          CType(f, FormInstellingen).ButtonBoekjaar.PerformClick()
                      ElseIf TypeOf f Is DialogBoekjaar Then
                          Dim d = CType(f, DialogBoekjaar)
                          d.NumericUpDownBoekjaar.Value = 2025
                          d.IngangsdatumDateTimePicker.Value = New Date(2025, 1, 1)
                          ' A term typed as text that is no number must be refused like an empty
                          ' choice, with no row and no file written.
                          d.LooptijdComboBox.Text = "een jaar"
                          d.ButtonOpslaan.PerformClick()
                          d.Cancel_Button.PerformClick()
                      End If
                  End Sub)
        Instellingen(Nothing)
        Assert.Equal("Selecteer een looptijd voor het boekjaar!", Messages.Last())
        Assert.Equal(0, Vve("SELECT * FROM Boekjaren").Rows.Count)
        Assert.False(IO.File.Exists(Application.StartupPath & "/AppData/Data/2025.sdf"))
    End Sub

    <Fact>
    Public Sub An_account_one_running_year_lacks_leaves_the_chart_and_renaming_waits_for_a_choice()
        ' 2026 has account 1100 and 2025 lacks it.
        Jaar("2025", "Lopend (actief)", "1120,0,0,0")
        Jaar("2026", "Lopend (actief)", "1120,0,0,0;1100,0,0,0")
        ' 1100 is put in the chart and deleted from Grootboektabel, so the chart is its only
        ' place.
        Vve("INSERT INTO Grootboekschema VALUES ('1100','1100 - rekening','Balans','nee')")
        Vve("DELETE FROM Grootboektabel WHERE RekeningNummer = '1100'")
        Doe(Sub(f)
                      If TypeOf f Is FormInstellingen Then
                          CType(f, FormInstellingen).ButtonGrootboekschema.PerformClick()
                          CType(f, FormInstellingen).Button8.PerformClick()
                      ElseIf TypeOf f Is FormGrootboekschema Then
                          Dim g = CType(f, FormGrootboekschema)
                          ' ButtonGBRwijzigen is pressed with no account chosen, and the removal
                          ' after it must still go through.
                          g.ButtonGBRwijzigen.PerformClick()
                          g.ListBoxGBRschema.SelectedItem = "1100 - rekening"
                          g.ButtonUitSchema.PerformClick()
                          g.ButtonSluiten.PerformClick()
                      End If
                  End Sub)
        Instellingen("2026")
        ' Taking 1100 out of the chart removes it from 2026, the year that had it.
        Assert.Equal({"1120"}, Rijen(Year("2026", "SELECT Rekeningnummer FROM GBRekeningen")))
        ' 1100 returns to Grootboektabel under the name it had in the chart.
        Assert.Equal({"1100 - rekening"}, Rijen(Vve("SELECT RekeningNaam FROM Grootboektabel WHERE RekeningNummer = '1100'")))
    End Sub

    <Fact>
    Public Sub Taking_over_carries_an_account_of_another_group_with_its_own_saldo()
        ' 1200 is a debit account like 1120 and is carried with its own saldo of 700.
        Jaar("2025", "Afgesloten", "1120,5000,0,5000;1200,700,0,700")
        Jaar("2026", "Lopend (actief)", "1120,0,0,0;1200,0,0,0;2600,0,0,0")
        Overnemen("2026")
        ' 2600 takes the counter amounts of both, credit 5000 + 700 = 5700 and saldo -5700, since
        ' no credit account offsets them here.
        Assert.Equal({"1120|5000|0|5000", "1200|700|0|700", "2600|0|5700|-5700"},
                     Rijen(Year("2026", "SELECT Rekeningnummer, TotaalDebet, TotaalCredit, Saldo FROM GBRekeningen ORDER BY 1")))
    End Sub

    <Fact>
    Public Sub Taking_over_restores_the_year_when_an_old_opening_line_has_no_account()
        ' 2026's earlier opening balance has a third line, BB:2, on account 1500, which 2026 does
        ' not have.
        Jaar("2025", "Afgesloten", "1120,5000,0,5000")
        Jaar("2026", "Lopend (actief)", "1120,100,0,100;2600,0,100,-100")
        Year("2026", "INSERT INTO GBKaarten VALUES ('BB:1','01-01-2026','Beginsaldo',100,0,'1120','0101'), ('BB-1','01-01-2026','Beginsaldo Rek. 1120',0,100,'2600','0101')," &
                     "('BB:2','01-01-2026','Beginsaldo',50,0,'1500','0101')")
        Overnemen("2026")
        Assert.Equal("Het verwijderen van de voorgaande beginbalans is mislukt!", Messages.Last())
        ' The failure leaves all three old lines and the account totals exactly as they were.
        Assert.Equal(3, Year("2026", "SELECT * FROM GBKaarten").Rows.Count)
        Assert.Equal({"1120|100|0|100", "2600|0|100|-100"}, Rijen(Year("2026", "SELECT Rekeningnummer, TotaalDebet, TotaalCredit, Saldo FROM GBRekeningen ORDER BY 1")))
    End Sub

    <Fact>
    Public Sub Taking_over_stops_when_the_backup_file_is_in_use()
        Jaar("2025", "Afgesloten", "1120,5000,0,5000")
        Jaar("2026", "Lopend (actief)", "1120,0,0,0;2600,0,0,0")
        ' The year's backup file is held open with no sharing for the whole take-over, so the
        ' program cannot use it.
        Using inGebruik As New IO.FileStream(Application.StartupPath & "/AppData/Data/buboekjaar.sdf", IO.FileMode.Create, IO.FileAccess.ReadWrite, IO.FileShare.None)
            Overnemen("2026")
        End Using
        Assert.Equal("Het verwijderen van de voorgaande beginbalans is mislukt!", Messages.Last())
    End Sub

    <Fact>
    Public Sub A_backup_onto_a_file_in_use_is_reported()
        ' An empty folder in the temp directory on every run, the target of the backup.
        Dim map = IO.Path.Combine(IO.Path.GetTempPath(), "vve-backup-jaar")
        If IO.Directory.Exists(map) Then IO.Directory.Delete(map, True)
        IO.Directory.CreateDirectory(map)
        ' Every form handed to the handler is closed with OK, so each dialog of the backup
        ' accepts.
        Handler = Sub(f) f.DialogResult = DialogResult.OK
        ' VVE.sdf in the target folder is locked exclusively while the backup runs, so writing it
        ' there fails.
        Using inGebruik As New IO.FileStream(IO.Path.Combine(map, "VVE.sdf"), IO.FileMode.Create, IO.FileAccess.ReadWrite, IO.FileShare.None)
            Run(Sub()
                    Program.FormMain.Show()
                    Program.FormMain.FolderBrowserDialog1.SelectedPath = map
                    Program.FormMain.BackupToolStripMenuItem.PerformClick()
                End Sub)
        End Using
        ' The failure must reach the user as a message starting with "Fout: Backup/Restore".
        Assert.Contains(Messages, Function(m) m.StartsWith("Fout: Backup/Restore"))
    End Sub
End Class
