''' <summary>
''' Tests the relation overview opened from FormMain's Relaties menu by adding, changing, viewing
''' and deleting relations and by checking required fields. Each test starts from fresh data and may
''' insert relations straight into the Relaties table through Relatie. It then drives the overview,
''' and the forms that open from it, through Overzicht, which posts each form's clicks to that
''' form's own message loop. Afterwards the test compares the recorded messages, skipping the first
''' one, and reads the table back with SQL to see what the forms wrote. Overzicht finds a grid row
''' by its composite name, so Relatie stores that name as surname, comma, initials.
''' </summary>
Public Class RelatiesTests
    Public Sub New()
        FreshData()
    End Sub

    Private Sub Relatie(ByVal naam As String, ByVal voorletters As String, ByVal categorie As String)
        ' Every row gets the same address and Debiteur 'nee', and CompositNaam is built from the
        ' surname, a comma and the initials, which is the value Overzicht looks for in column 52.
        ' The tests expect numbers in insert order: the first call gets 1 and the second gets 2.
        Vve("INSERT INTO Relaties (Naam, Voorletters, Adres, Postcode, Woonplaats, Categorie, Debiteur, CompositNaam, NaamAan1, Aanhef) VALUES ('" & naam & "', '" & voorletters & "', 'Dorpsstraat 1', '1234 AB', 'Ons Dorp', '" & categorie & "', 'nee', '" & naam & ", " & voorletters & "', 'De heer " & naam & "', 'heer " & naam & "')")
    End Sub

    ''' <summary>
    ''' Opens the overview from FormMain's menu, clicks the row header of the grid row that shows
    ''' this name (as the user does before Wijzigen, Details or Verwijderen), runs knoppen on the
    ''' overview and closes it. The forms that open from it go to formulier. Each form's clicks are
    ''' posted to its own loop, as a user's clicks come, so the boxes and forms they open are answered.
    ''' </summary>
    Private Sub Overzicht(ByVal composit As String, ByVal knoppen As Action(Of FormRelatieOverzicht), ByVal formulier As Action(Of Form))
        ' fout keeps the first exception thrown inside a posted action. It is rethrown after Run,
        ' so an assertion failing inside a form fails the test.
        Dim fout As Exception = Nothing
        ' bezig holds the forms whose posted action is pending or running, so a form handed to
        ' Handler again in the meantime is not driven twice.
        Dim bezig As New HashSet(Of Form)
        Handler = Sub(f As Form)
                      If Not bezig.Add(f) Then Exit Sub
                      ' Posting lets the form finish showing first and sends its clicks through
                      ' its own loop; the forms and boxes those clicks open then reach Handler in
                      ' turn.
                      f.BeginInvoke(New Action(Sub()
                                                   Try
                                                       If TypeOf f Is FormRelatieOverzicht Then
                                                           Dim o = CType(f, FormRelatieOverzicht)
                                                           If composit IsNot Nothing Then
                                                               ' Column 52 holds the composite name. The new row is
                                                               ' skipped, and First throws if no row shows that
                                                               ' name.
                                                               Dim row = o.RelatiesDataGridView.Rows.Cast(Of DataGridViewRow).First(Function(r) Not r.IsNewRow AndAlso r.Cells(52).Value.ToString = composit)
                                                               ClickCell(o.RelatiesDataGridView, row.Index)
                                                           End If
                                                           knoppen(o)
                                                       Else
                                                           formulier(f)
                                                       End If
                                                   Catch ex As Exception
                                                       ' Only the first failure is kept; later ones are
                                                       ' swallowed.
                                                       If fout Is Nothing Then fout = ex
                                                   End Try
                                                   ' Forms already closed by their own action, for
                                                   ' example through Sluiten, are not closed again. The
                                                   ' form then leaves bezig so it could be driven
                                                   ' again.
                                                   If f.Visible Then f.Close()
                                                   bezig.Remove(f)
                                               End Sub))
                  End Sub
        Run(Sub()
                Program.FormMain.Show()
                Program.FormMain.RelatiesToolStripMenuItem.PerformClick()
            End Sub)
        ' ExceptionDispatchInfo rethrows the exception with its original stack trace instead of
        ' one that starts here.
        If fout IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(fout).Throw()
    End Sub

    <Fact>
    Public Sub Adding_a_relation_from_the_menu_lists_it_in_the_overview()
        Dim listed As String = Nothing
        Overzicht(Nothing, Sub(o)
                               o.ButtonNieuw.PerformClick()
                               ' Read right after the add, so it checks that the overview reloaded
                               ' and shows the new relation in its first row, with its category in
                               ' column 8.
                               listed = o.RelatiesDataGridView.Rows(0).Cells(52).Value.ToString & " | " & o.RelatiesDataGridView.Rows(0).Cells(8).Value.ToString
                           End Sub,
                  Sub(f As Form)
                      Dim t = CType(f, FormRelatiesToevoegen)
                      t.TextBoxNaam.Text = "Berg"
                      t.TextBoxTussenvoegsel.Text = "van den"
                      t.TextBoxVoorletters.Text = "J."
                      t.TextBoxNaamAan1.Text = "De heer J. van den Berg"
                      t.TextBoxAanhef.Text = "heer Van den Berg"
                      t.TextBoxAdres.Text = "Kade 3"
                      t.TextBoxPostcode.Text = "1011 AA"
                      t.TextBoxWoonplaats.Text = "Amsterdam"
                      t.ComboBoxCategorie.Text = "App. Eigenaar"
                      t.CheckBoxDebiteur.Checked = True
                      t.TextBoxBankGiro.Text = "NL01BANK0123456789"
                      t.ButtonToevoegen.PerformClick()
                      t.ButtonSluiten.PerformClick()
                  End Sub)
        Assert.Equal({"Relatie is toegevoegd aan het bestand."}, Messages.Skip(1).ToArray())
        Assert.Equal("Berg, J. van den | App. Eigenaar", listed)
        Dim row = Vve("SELECT * FROM Relaties").Rows.Cast(Of DataRow).Single()
        Assert.Equal({"Berg", "van den", "J.", "Kade 3", "1011 AA", "Amsterdam", "App. Eigenaar", "ja", "nee", "NL01BANK0123456789", "nee"},
                     Enumerable.Range(1, 12).Where(Function(i) i <> 4).Select(Function(i) row(i).ToString).ToArray())
        ' The composite name joins surname, initials and tussenvoegsel in that order, and the
        ' third of these four columns is empty.
        Assert.Equal({"Berg, J. van den", "De heer J. van den Berg", "", "heer Van den Berg"}, Enumerable.Range(52, 4).Select(Function(i) row(i).ToString).ToArray())
        ' No column may be DBNull, so fields left unset are stored as empty strings.
        Assert.DoesNotContain(row.ItemArray, Function(v) v Is DBNull.Value)
    End Sub

    <Fact>
    Public Sub Wijzigen_saves_the_relation_of_the_current_row_and_Details_saves_nothing()
        Relatie("Zwart", "P.", "Overig")
        Relatie("Aalders", "K.", "Overig")
        Dim opened As New List(Of String)
        Dim wijzig = Sub(f As Form)
                         Dim w = CType(f, FormRelatieWijzigen)
                         opened.Add(w.TextBoxRelatienummer.Text & " " & w.TextBoxCompositNaam.Text & " " & w.ButtonWijzigen.Visible & " " & w.TextBoxAdres.ReadOnly)
                         w.TextBoxAdres.Text = "Nieuwe weg 9"
                         w.ComboBoxCategorie.Text = "App. Eigenaar"
                         w.CheckBoxDebiteur.Checked = True
                         w.ButtonWijzigen.PerformClick()
                         w.ButtonSluiten.PerformClick()
                     End Sub
        ' Details opens the change form with Wijzigen hidden and the address read-only. The
        ' handler's edits and click therefore save nothing, because PerformClick raises no Click
        ' on a hidden button.
        Overzicht("Aalders, K.", Sub(o) o.ButtonDetails.PerformClick(), wijzig)
        Assert.Equal("Dorpsstraat 1", Vve("SELECT Adres FROM Relaties WHERE Relatienummer = 2").Rows(0)(0))
        Overzicht("Aalders, K.", Sub(o) o.ButtonWijzigen.PerformClick(), wijzig)
        ' Both opens show relation 2, the row chosen by name. The last two values are Wijzigen's
        ' visibility and the address box's ReadOnly.
        Assert.Equal({"2 Aalders, K. False True", "2 Aalders, K. True False"}, opened.ToArray())
        Assert.Equal({"Wijziging is verwerkt."}, Messages.Skip(1).ToArray())
        Dim rows = Vve("SELECT Relatienummer, Adres, Categorie, Debiteur, CompositNaam FROM Relaties ORDER BY Relatienummer").Rows
        Assert.Equal({"1", "Dorpsstraat 1", "Overig", "nee", "Zwart, P."}, rows(0).ItemArray.Select(Function(v) v.ToString).ToArray())
        Assert.Equal({"2", "Nieuwe weg 9", "App. Eigenaar", "ja", "Aalders, K."}, rows(1).ItemArray.Select(Function(v) v.ToString).ToArray())
    End Sub

    <Fact>
    Public Sub Verwijderen_deletes_the_relation_of_the_current_row()
        Relatie("Aalders", "K.", "Notaris")
        Relatie("Zwart", "P.", "Overig")
        Dim left As Integer
        Overzicht("Zwart, P.", Sub(o)
                                   o.ButtonVerwijderen.PerformClick()
                                   left = o.RelatiesDataGridView.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow)
                               End Sub, Nothing)
        Assert.Equal({"U staat op het punt relatienummer: 2, uit het bestand te verwijderen! Doorgaan?", "Relatie is verwijderd uit het bestand."}, Messages.Skip(1).ToArray())
        ' One data row is left, so the grid reloaded after the delete.
        Assert.Equal(1, left)
        Assert.Equal("Aalders, K.", Vve("SELECT CompositNaam FROM Relaties").Rows.Cast(Of DataRow).Single()(0))
    End Sub

    <Fact>
    Public Sub A_required_field_left_empty_writes_nothing()
        Relatie("Zwart", "P.", "Overig")
        Overzicht("Zwart, P.", Sub(o)
                                   ' Nieuw leaves Voorletters among the boxes that are empty, and
                                   ' Wijzigen clears Woonplaats on the existing relation; both
                                   ' must be refused with the same message.
                                   o.ButtonNieuw.PerformClick()
                                   o.ButtonWijzigen.PerformClick()
                               End Sub,
                  Sub(f As Form)
                      If TypeOf f Is FormRelatiesToevoegen Then
                          Dim t = CType(f, FormRelatiesToevoegen)
                          t.TextBoxNaam.Text = "Berg"
                          t.TextBoxNaamAan1.Text = "De heer Berg"
                          t.TextBoxAdres.Text = "Kade 3"
                          t.TextBoxPostcode.Text = "1011 AA"
                          t.TextBoxWoonplaats.Text = "Amsterdam"
                          t.ComboBoxCategorie.Text = "Overig"
                          t.ButtonToevoegen.PerformClick()
                          t.ButtonSluiten.PerformClick()
                      Else
                          Dim w = CType(f, FormRelatieWijzigen)
                          w.TextBoxWoonplaats.Text = ""
                          w.TextBoxAdres.Text = "Nieuwe weg 9"
                          w.ButtonWijzigen.PerformClick()
                          w.ButtonSluiten.PerformClick()
                      End If
                  End Sub)
        Assert.Equal({"Niet alle gegevens zijn ingevoerd!", "Niet alle gegevens zijn ingevoerd!"}, Messages.Skip(1).ToArray())
        ' The only relation keeps its original address and place, so neither form wrote anything.
        Assert.Equal({"1 Dorpsstraat 1 Ons Dorp"}, Vve("SELECT Relatienummer || ' ' || Adres || ' ' || Woonplaats FROM Relaties").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString).ToArray())
    End Sub

    <Fact>
    Public Sub After_Wijzigen_Verwijderen_deletes_the_relation_shown_and_after_the_last_one_the_buttons_go_off()
        Relatie("Zwart", "P.", "Overig")
        Relatie("Aalders", "K.", "Overig")
        Overzicht("Zwart, P.", Sub(o)
                                   ' Verwijderen right after Wijzigen must delete relation 1, the
                                   ' one just edited.
                                   o.ButtonWijzigen.PerformClick()
                                   o.ButtonVerwijderen.PerformClick()
                                   ' Then the last grid row is clicked and deleted. The next
                                   ' Verwijderen, with no relation left, must show no message.
                                   ClickCell(o.RelatiesDataGridView, o.RelatiesDataGridView.Rows.Count - 1)
                                   o.ButtonVerwijderen.PerformClick()
                                   o.ButtonVerwijderen.PerformClick()
                                   ' With the grid empty, Wijzigen and Details must be off. This
                                   ' assertion runs in the posted action and reaches the test
                                   ' through fout.
                                   Assert.False(o.ButtonWijzigen.Enabled Or o.ButtonDetails.Enabled)
                               End Sub,
                  Sub(f As Form)
                      Dim w = CType(f, FormRelatieWijzigen)
                      w.TextBoxAdres.Text = "Nieuwe weg 9"
                      w.ButtonWijzigen.PerformClick()
                      w.ButtonSluiten.PerformClick()
                  End Sub)
        Assert.Equal({"Wijziging is verwerkt.", "U staat op het punt relatienummer: 1, uit het bestand te verwijderen! Doorgaan?", "Relatie is verwijderd uit het bestand.",
                      "U staat op het punt relatienummer: 2, uit het bestand te verwijderen! Doorgaan?", "Relatie is verwijderd uit het bestand."}, Messages.Skip(1).ToArray())
        ' Both deletes reached the table.
        Assert.Equal(0, Vve("SELECT * FROM Relaties").Rows.Count)
    End Sub
End Class
