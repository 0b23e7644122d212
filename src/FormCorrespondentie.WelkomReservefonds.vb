' Builds Word letters for an owners' association from data already held on the form: a welcome
' letter to the buyer chosen in ComboBox1, giving the monthly contribution and its start date, and
' a batch of reserve-fund statements with one page per owner. Both procedures first call helper
' routines, then read the shared tables dtEigenaren, dtServicekosten and dtEigendomsoverdracht
' together with form-level fields. Each run starts its own Word instance through late-bound COM
' and types the text at the selection. Word is shown only once the text is complete, and on an
' exception it is closed without saving.
Imports Microsoft.Office.Interop

Partial Public Class FormCorrespondentie
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' brief10 reads this table after aandeel_reserve: column 0 is compared with the owner key in
    ''' column 52 of dtEigenaren, and column 2 is printed as that owner's share. Its first dimension
    ''' is read from 0 up to the owner count minus one.
    ''' </summary>
    Private breukdeelPE As Object(,)
    ''' <summary>
    ''' Printed as the phone number in the contact block of brief9.
    ''' </summary>
    Private TelefoonBeheerder As String
    Private Bijlagen As String

    ''' <summary>
    ''' Writes the welcome letter for the buyer in ComboBox1, including the apartment rights, the
    ''' summed monthly amount and the first day of the month after the transfer.
    ''' </summary>
    Private Sub brief9()
        Dim servicekostenTotaal As Decimal
        Dim oWApp As Word.Application = Nothing
        Try
            Koper = ComboBox1.Text
            If dtEigendomsoverdracht.Rows.Count > 0 Then
                ' Quotes are doubled so an apostrophe in a status or buyer name cannot end the SQL
                ' string literal. The query is rebuilt for the chosen buyer whenever a transfer
                ' row is loaded: after a letter only the previous buyer's row is left.
                sqlcmdtext = "SELECT * FROM Eigendomsoverdracht WHERE Status ='" & Replace(StatusOverdracht, "'", "''") & "'AND Koper ='" & Replace(Koper, "'", "''") & "'"
                get_eigendomsoverdracht()
            End If
            ' This runs even when no transfer row was loaded, so the service-cost rows are always
            ' refreshed before the amount is summed.
            get_servicekosten()
            ' The transfer date is taken from column 1 of the first row as text in day-month-year
            ' form. The substrings below read the month at offset 3 and the year at offset 6.
            DatumOverdracht = dtEigendomsoverdracht.Rows(0)(1)
            ' Month 12 becomes 13 here and rolls over below to month 1 of the next year. Month 4
            ' becomes 5.
            Dim MaandOverdracht = CInt(DatumOverdracht.Substring(3, 2)) + 1
            Dim JaarOverdracht = CInt(DatumOverdracht.Substring(6, 4))
            If MaandOverdracht = 13 Then
                MaandOverdracht = 1
                JaarOverdracht = JaarOverdracht + 1
            End If
            ' The month is padded to two digits, so month 5 gives "05" and DatumStart becomes
            ' "01-05-" followed by the year.
            Dim maandstart = ""
            If MaandOverdracht < 10 Then
                maandstart = "0" & MaandOverdracht.ToString
            Else
                maandstart = MaandOverdracht.ToString
            End If
            DatumStart = "01-" & maandstart & "-" & JaarOverdracht.ToString

            ' The owner is matched on column 52 against the chosen buyer. If several rows match,
            ' the last one wins. If none match, the address fields stay empty.
            NaamAan1 = "" : NaamAan2 = "" : Aanhef = "" : AdresAan = "" : PCWAan = ""
            For Each row As DataRow In dtEigenaren.Rows
                If (row(52).ToString = ComboBox1.Text) Then
                    NaamAan1 = row(53)
                    NaamAan2 = row(54)
                    Aanhef = row(55)
                    AdresAan = row(5)
                    PCWAan = row(6) & " " & row(7)
                End If
            Next
            Afsluiting = TextBoxAfsluiting.Text
            ' oWApp is declared outside the Try so the Catch can quit this instance if a later
            ' step fails.
            oWApp = CreateObject("Word.Application")
            Dim oWDoc As Word.Document = oWApp.Documents.Add
            oWDoc.Activate()
            oWApp.Selection.Font.Name = "Verdana"
            oWApp.Selection.Font.Size = 9
            oWApp.Selection.ParagraphFormat.Alignment = Word.WdParagraphAlignment.wdAlignParagraphLeft
            If CheckBox1.Checked = True Then
                ' The logo is loaded from a path relative to the program folder and is inserted
                ' only when CheckBox1 is ticked.
                oWApp.Selection.InlineShapes.AddPicture(Application.StartupPath & "\AppData\Data\Logo.jpg")
            End If
            ' The blank lines move the address block down the page, below the optional logo.
            oWApp.Selection.TypeText(vbCrLf & vbCrLf & vbCrLf & vbCrLf & vbCrLf)
            ' When there is a second name, the two owners are printed on separate lines joined by
            ' " en ".
            If NaamAan2 <> "" Then
                oWApp.Selection.TypeText(NaamAan1 & " en " & vbCrLf)
                oWApp.Selection.TypeText(NaamAan2 & vbCrLf)
            Else
                oWApp.Selection.TypeText(NaamAan1 & vbCrLf)
            End If
            oWApp.Selection.TypeText(AdresAan & vbCrLf)
            oWApp.Selection.TypeText(PCWAan & vbCrLf & vbCrLf)
            oWApp.Selection.TypeText("Betreft: Welkom nieuwe eigenaar" & vbCrLf)
            oWApp.Selection.TypeText(AkteNaamVve & vbCrLf & vbCrLf)
            oWApp.Selection.TypeText(PlaatsVan & ", " & DatumBrief & vbCrLf & vbCrLf)
            oWApp.Selection.TypeText("Geachte " & Aanhef & "," & vbCrLf & vbCrLf)
            oWApp.Selection.TypeText("Wij hebben vernomen dat u met ingang van " & DatumOverdracht & " het eigendom heeft verkregen" & vbCrLf)
            oWApp.Selection.TypeText("van de appartementsrechten:" & vbCrLf)
            ' Only rows whose column 1 matches the buyer are used. Each row prints column 0 as an
            ' apartment right and adds column 2 to the total, so two matching rows of 100 and 50
            ' give 150 in the letter.
            For Each row As DataRow In dtServicekosten.Rows
                If (row(1) = ComboBox1.Text) Then
                    servicekostenTotaal += row(2)
                    oWApp.Selection.TypeText(row(0).ToString & vbCrLf)
                End If
            Next
            ' The Decimal is formatted with the current culture, which sets the decimal separator
            ' shown after the euro sign.
            Servicekosten = servicekostenTotaal.ToString
            oWApp.Selection.TypeText("Door het kopen van een appartementsrecht bent u van rechtswege lid geworden van" & vbCrLf)
            oWApp.Selection.TypeText("een Vereniging van Eigenaars." & vbCrLf)
            oWApp.Selection.TypeText("Namens de Vereniging van Eigenaars heten wij u van harte welkom." & vbCrLf & vbCrLf)
            oWApp.Selection.TypeText("De Vereniging van Eigenaars heeft op " & DatumBegrotingOK & " de actuele begroting goedgekeurd." & vbCrLf)
            oWApp.Selection.TypeText("Op basis van deze begroting zijn de periodiek verschuldigde bijdragen vastgesteld." & vbCrLf)
            oWApp.Selection.TypeText("Voor u is dit een bedrag van €" & Servicekosten & " per maand. Met ingang van " & DatumStart & " dient u dit" & vbCrLf)
            oWApp.Selection.TypeText("bedrag te voldoen aan de Vereniging van Eigenaars." & vbCrLf & vbCrLf)
            oWApp.Selection.TypeText("Uw betalingen dient u te storten op de rekening van de VVE." & vbCrLf)
            oWApp.Selection.TypeText("IBAN: " & BankVve & " t.n.v. " & BankTnv & " te " & BankPlaats & vbCrLf)
            oWApp.Selection.TypeText("Indien u ons heeft gemachtigd voor automatische incasso zal het bedrag automatisch" & vbCrLf)
            oWApp.Selection.TypeText("maandelijks van uw rekening worden afgeschreven." & vbCrLf & vbCrLf)
            oWApp.Selection.TypeText("Contact gegevens van de Vereniging van Eigenaars zijn:" & vbCrLf)
            oWApp.Selection.TypeText(CorrespNaamVve & vbCrLf)
            oWApp.Selection.TypeText(AdresBeheer & vbCrLf)
            oWApp.Selection.TypeText(PCWBeheerder & vbCrLf)
            oWApp.Selection.TypeText("telefoon: " & TelefoonBeheerder & vbCrLf)
            oWApp.Selection.TypeText("E-mail: " & EmailVve & vbCrLf & vbCrLf)
            oWApp.Selection.TypeText("Voor uw informatie treft u ingesloten diverse actuele stukken aan van de Vereniging van Eigenaars." & vbCrLf & vbCrLf)
            oWApp.Selection.TypeText(Afsluiting & vbCrLf & vbCrLf)
            oWApp.Selection.TypeText("Bijlagen:" & vbCrLf)
            oWApp.Selection.TypeText("Huishoudelijk reglement." & vbCrLf)
            oWApp.Selection.TypeText("Notulen laatste jaarvergadering." & vbCrLf)
            oWApp.Selection.TypeText("Laatste jaarrekening en financiële rapportage." & vbCrLf)
            ' Word is made visible only after all the text has been typed. The document is left
            ' open and unsaved for the user.
            oWApp.Visible = True
        Catch ex As Exception
            MsgBox("Fout: brief9 - " & Err.Number)
            MsgBox(ex.Message)
            ' Quitting with SaveChanges:=False closes the Word instance this call started and
            ' discards the partly typed document.
            If oWApp IsNot Nothing Then oWApp.Quit(SaveChanges:=False)
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Writes one reserve-fund statement for each row of dtEigenaren, all in a single Word document
    ''' separated by page breaks.
    ''' </summary>
    Private Sub brief10()
        Dim oWApp As Word.Application = Nothing
        Try
            ' Must run before the loop, because breukdeelPE is read inside it and Reserve is
            ' printed in every letter.
            aandeel_reserve()
            Dim teller = dtEigenaren.Rows.Count
            Afsluiting = TextBoxAfsluiting.Text
            oWApp = CreateObject("Word.Application")
            Dim oWDoc As Word.Document = oWApp.Documents.Add
            oWDoc.Activate()
            oWApp.Selection.Font.Name = "Verdana"
            oWApp.Selection.Font.Size = 9
            oWApp.Selection.ParagraphFormat.Alignment = Word.WdParagraphAlignment.wdAlignParagraphLeft
            ' The Word instance and font settings are shared by all letters. Each iteration only
            ' overwrites the address fields and the share.
            For i = 0 To teller - 1
                NaamAan1 = dtEigenaren.Rows(i)(53)
                NaamAan2 = dtEigenaren.Rows(i)(54)
                Aanhef = dtEigenaren.Rows(i)(55)
                AdresAan = dtEigenaren.Rows(i)(5)
                PCWAan = dtEigenaren.Rows(i)(6) & " " & dtEigenaren.Rows(i)(7)
                ' The first breukdeelPE row whose column 0 equals this owner's key supplies the
                ' share. If no row matches, AandeelReserve keeps the value it already had.
                For j = 0 To teller - 1
                    If (dtEigenaren.Rows(i)(52) = breukdeelPE(j, 0)) Then
                        AandeelReserve = breukdeelPE(j, 2)
                        Exit For
                    End If
                Next
                If CheckBox1.Checked = True Then
                    oWApp.Selection.InlineShapes.AddPicture(Application.StartupPath & "\AppData\Data\Logo.jpg")
                End If
                oWApp.Selection.TypeText(vbCrLf & vbCrLf & vbCrLf & vbCrLf & vbCrLf)
                If NaamAan2 <> "" Then
                    oWApp.Selection.TypeText(NaamAan1 & " en " & vbCrLf)
                    oWApp.Selection.TypeText(NaamAan2 & vbCrLf)
                Else
                    oWApp.Selection.TypeText(NaamAan1 & vbCrLf)
                End If
                oWApp.Selection.TypeText(AdresAan & vbCrLf)
                oWApp.Selection.TypeText(PCWAan & vbCrLf & vbCrLf & vbCrLf)
                oWApp.Selection.TypeText("Betreft: Opgave VvE-reserves m.b.t. aangifte inkomstenbelasting" & vbCrLf)
                oWApp.Selection.TypeText(AkteNaamVve & vbCrLf & vbCrLf)
                oWApp.Selection.TypeText(PlaatsVan & ", " & DatumBrief & vbCrLf & vbCrLf)
                oWApp.Selection.TypeText("Geachte " & Aanhef & "," & vbCrLf & vbCrLf)
                oWApp.Selection.TypeText("Op 23 oktober 2003 heeft de staatssecretaris van financiën besloten dat het aandeel in" & vbCrLf)
                oWApp.Selection.TypeText("de onderhoudsreserve van de VvE meegenomen moet worden in de berekening van" & vbCrLf)
                oWApp.Selection.TypeText("het vermogen dat belast wordt in box 3." & vbCrLf & vbCrLf)
                oWApp.Selection.TypeText("VERKLARING" & vbCrLf)
                ' Reserve is the same for every owner. Only AandeelReserve on the next line
                ' differs per letter.
                oWApp.Selection.TypeText("Op " & DatumBrief & " bedraagt de omvang van het reservefonds € " & Reserve & vbCrLf)
                oWApp.Selection.TypeText("Het aandeel hierin voor uw appartementsrecht(en) bedraagt " & AandeelReserve & vbCrLf & vbCrLf & vbCrLf)
                oWApp.Selection.TypeText("Deze opgave wordt u eenmalig verstrekt." & vbCrLf & vbCrLf)
                oWApp.Selection.TypeText(Afsluiting)
                ' The page break is skipped after the last owner, so there is no trailing blank
                ' page. With a single owner no break is inserted.
                If i <> teller - 1 Then
                    oWApp.Selection.InsertBreak(Word.WdBreakType.wdPageBreak)
                End If
            Next
            oWApp.Visible = True
        Catch ex As Exception
            MsgBox("Fout: brief10 - " & Err.Number)
            MsgBox(ex.Message)
            ' As in brief9, the hidden instance is closed without saving so a failed batch leaves
            ' no Word process behind.
            If oWApp IsNot Nothing Then oWApp.Quit(SaveChanges:=False)
        Finally
        End Try
    End Sub
End Class
