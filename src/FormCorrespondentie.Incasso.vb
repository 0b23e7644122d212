' Builds three collection letters in Microsoft Word through COM: a final reminder that states the
' collection costs (brief4), an instruction to a collection agency (brief5), and a notice telling
' the owner that the debt has been handed over (brief6). Each routine looks up its names and
' addresses by matching column 52 of a DataTable row against a combo box's text. It then starts
' its own Word instance, types the whole letter at the selection, and only then makes Word
' visible. The routines share class-level fields for names, addresses and amounts, and each clears
' its lookup fields before its loop. Any exception is reported in message boxes and quits that
' Word instance without saving.
Imports System.Data.SqlServerCe
Imports Microsoft.Office.Interop

Partial Public Class FormCorrespondentie
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Agency rows, read with the same column indices as dtEigenaren: 52 is matched against
    ''' ComboBox2, 53 is the name, 55 the salutation, 5 the address, and 6 and 7 the postcode and
    ''' place.
    ''' </summary>
    Dim dtIncasso As DataTable
    Dim CorrespNaamVve As String
    Dim AdresBeheer As String
    Dim PCWBeheerder As String
    ''' <summary>
    ''' brief6 fills Incassobureau and Boete from the form. brief4 fills Incassokosten with the
    ''' formatted cost total including VAT.
    ''' </summary>
    Dim Incassobureau, Boete, Incassokosten As String
    Dim NaamDeb, AdresDeb, PCWDeb, OpenSaldo, LaatsteBetaling, EmailVve As String

    ''' <summary>
    ''' TextBox5 supplies the period in brief4, ComboBox2 selects the agency in brief5 and brief6,
    ''' and MaskedTextBox2 gives the last payment date in brief5.
    ''' </summary>
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents MaskedTextBox2 As System.Windows.Forms.MaskedTextBox

    Private Sub brief4()

        Dim ApplicationWord As Word.Application = Nothing
        Try


            'aanmaning
            Achterstand = TextBox1.Text
            ' Decimal.Parse follows the current culture. Empty or non-numeric text throws here,
            ' before Word is started, so the catch has no Word instance to close.
            Dim Bedrag As Decimal = Decimal.Parse(Achterstand)
            Dim KostenExclBTW, BTW As Decimal
            Periode = TextBox5.Text
            NaamAan1 = "" : NaamAan2 = "" : Aanhef = "" : AdresAan = "" : PCWAan = ""
            For Each rij As DataRow In dtEigenaren.Rows

                ' If several rows match, the last one wins. If none match, the name and address
                ' fields stay empty: they are class fields, cleared above.
                If rij.Item(52).ToString = ComboBox1.Text Then
                    NaamAan1 = CStr(rij.Item(53))
                    NaamAan2 = CStr(rij.Item(54))
                    Aanhef = CStr(rij.Item(55))
                    ' Postcode and place come from columns 6 and 7, joined by one space.
                    AdresAan = rij.Item(5)
                    PCWAan = rij.Item(6) & " " & rij.Item(7)

                End If

            Next


            Afsluiting = TextBoxAfsluiting.Text
            Dim Staffel As String
            Staffel = ""
            ' VB evaluates And before Or, so each test reads as (above the lower bound And below
            ' the upper bound) Or equal to the upper bound. Every amount therefore gets exactly
            ' one tier, with upper bounds included: 5000 goes to tier 2 and 5000.01 to tier 3.
            ' Zero and negative amounts land in tier 1.
            If Bedrag < 2500 Or Bedrag = 2500 Then Staffel = "1"
            If Bedrag > 2500 And Bedrag < 5000 Or Bedrag = 5000 Then Staffel = "2"
            If Bedrag > 5000 And Bedrag < 10000 Or Bedrag = 10000 Then Staffel = "3"
            If Bedrag > 10000 And Bedrag < 200000 Or Bedrag = 200000 Then Staffel = "4"
            If Bedrag > 200000 Then Staffel = "5"

            Select Case Staffel
                Case "1"
                    ' 15% with a floor of 40. For example, 1000 gives 150, and 200 gives 30, which
                    ' is raised to 40. 2500 gives 375, the value where tier 2 starts, so the scale
                    ' has no jump.
                    KostenExclBTW = 0.15 * Bedrag
                    If KostenExclBTW < 40 Then KostenExclBTW = 40
                Case "2"
                    ' 10% of the part above 2500, plus 375. For example, 3000 gives 50 + 375 =
                    ' 425, and 5000 gives 625, which is tier 3's base.
                    KostenExclBTW = (Bedrag - 2500) / 100 * 10 + 375
                Case "3"
                    ' 5% of the part above 5000, plus 625. For example, 6000 gives 675, and 10000
                    ' gives 875.
                    KostenExclBTW = (Bedrag - 5000) / 100 * 5 + 375 + 250
                Case "4"
                    ' 1% of the part above 10000, plus 875. For example, 20000 gives 975, and
                    ' 200000 gives 2775, which is the fixed part tier 5 adds.
                    KostenExclBTW = (Bedrag - 10000) / 100 * 1 + 375 + 250 + 250
                Case "5"
                    ' 0.5% of the part above 200000, plus a fixed 2775. For example, 400000 gives
                    ' 1000 + 2775 = 3775.
                    KostenExclBTW = ((Bedrag - 200000) / 100 * 0.5)
                    ' Caps the total at 9550 (6775 + 2775). The cap applies once the amount passes
                    ' 1555000.
                    If KostenExclBTW > 6775 Then
                        KostenExclBTW = 9550

                    Else
                        KostenExclBTW = KostenExclBTW + 375 + 250 + 250 + 1900
                    End If
            End Select

            ' VAT is 21% of the costs, matching the 21% the letter text mentions. For example, 425
            ' gives 89.25, so Incassokosten becomes 514.25, with the decimal separator of the
            ' current culture.
            BTW = KostenExclBTW / 100 * 21
            Incassokosten = Format((KostenExclBTW + BTW), "0.00")


            'word
            Dim wrdDoc As Word.Document

            ' Late-bound creation starts a new Word process on each call. If this fails,
            ' ApplicationWord stays Nothing and the catch skips Quit.
            ApplicationWord = CreateObject("Word.Application")

            wrdDoc = ApplicationWord.Documents.Add()
            wrdDoc.Activate()
            ' Font and alignment are set on the empty selection first, so all text typed
            ' afterwards inherits them.
            ApplicationWord.Selection.Font.Name = "Verdana"
            ApplicationWord.Selection.Font.Size = 9
            ApplicationWord.Selection.ParagraphFormat.Alignment = Word.WdParagraphAlignment.wdAlignParagraphLeft
            ' The logo path is built from the application's startup folder. A missing file throws,
            ' and the catch then closes Word.
            If CheckBox1.Checked Then ApplicationWord.Selection.InlineShapes.AddPicture(Application.StartupPath & "\AppData\Data\Logo.jpg")


            ' The blank lines push the address block down the page, below the optional logo.
            ApplicationWord.Selection.TypeText(vbCrLf & vbCrLf & vbCrLf & vbCrLf & vbCrLf)
            ' With a second owner, the first name line ends in " en" and the second name follows
            ' on its own line.
            If Not NaamAan2 = "" Then
                ApplicationWord.Selection.TypeText(NaamAan1 & " en " & vbCrLf)
                ApplicationWord.Selection.TypeText(NaamAan2 & vbCrLf)
            Else
                ApplicationWord.Selection.TypeText(NaamAan1 & vbCrLf)
            End If

            ApplicationWord.Selection.TypeText(AdresAan & vbCrLf)
            ApplicationWord.Selection.TypeText(PCWAan & vbCrLf & vbCrLf)
            ApplicationWord.Selection.TypeText("Betreft: Aanmaning" & vbCrLf)
            ApplicationWord.Selection.TypeText(AkteNaamVve & vbCrLf & vbCrLf)
            ' The place, date, deed name and bank fields are printed as they stand when brief4
            ' runs.
            ApplicationWord.Selection.TypeText(PlaatsVan & ", " & DatumBrief & vbCrLf & vbCrLf)
            ApplicationWord.Selection.TypeText("Geachte " & Aanhef & "," & vbCrLf & vbCrLf)

            ApplicationWord.Selection.TypeText("Uit onze administratie is gebleken dat u ondanks een eerdere betalingsherinnering niet aan uw" & vbCrLf)
            ApplicationWord.Selection.TypeText("betalingsverplichtingen heeft voldaan." & vbCrLf)
            ' The arrears are printed exactly as typed in TextBox1, not reformatted from the
            ' parsed Bedrag.
            ApplicationWord.Selection.TypeText("Het openstaande bedrag is €" & Achterstand & " en is opgebouwd in de periode:" & vbCrLf)
            ApplicationWord.Selection.TypeText(Periode & vbCrLf & vbCrLf)
            ApplicationWord.Selection.TypeText("Hierbij verzoeken en zo nodig sommeren wij u voor de laatste maal om het openstaande bedrag te voldoen." & vbCrLf)
            ApplicationWord.Selection.TypeText("Het bedrag dient u over te maken naar onze bankrekening met IBAN-nummer " & BankVve & vbCrLf)
            ApplicationWord.Selection.TypeText("ten name van " & BankTnv & ",  te " & BankPlaats & vbCrLf)
            ApplicationWord.Selection.TypeText(vbCrLf & vbCrLf)
            ApplicationWord.Selection.TypeText("Mochten wij binnen veertien dagen vanaf de dag nadat deze brief bij u is bezorgd wederom geen" & vbCrLf)
            ApplicationWord.Selection.TypeText("betaling van u hebben ontvangen, bent u rente en incassokosten verschuldigd." & vbCrLf)
            ApplicationWord.Selection.TypeText("In dat geval zullen wij deze zaak uit handen geven aan een incasso bureau." & vbCrLf)
            ApplicationWord.Selection.TypeText("De incassokosten worden met 21% verhoogd omdat de VvE deze kosten op grond" & vbCrLf)
            ApplicationWord.Selection.TypeText("van de Wet omzetbelasting 1968 niet kan verrekenen." & vbCrLf)
            ApplicationWord.Selection.TypeText("Op basis van de huidige vordering bedragen de incassokosten €" & Incassokosten & " inclusief BTW." & vbCrLf)
            ApplicationWord.Selection.TypeText(vbCrLf & vbCrLf)
            ApplicationWord.Selection.TypeText("Graag vertrouwen wij er op dat u het niet zo ver zult laten komen en dat u alsnog" & vbCrLf)
            ApplicationWord.Selection.TypeText("tijdig aan uw betalingsverplichtingen zult voldoen." & vbCrLf & vbCrLf)

            ApplicationWord.Selection.TypeText(Afsluiting)


            ' Word becomes visible only once the letter is complete. The document is left open and
            ' unsaved for the user.
            ApplicationWord.Visible = True

        Catch ex As Exception
            ' Shows the exception text and then the VB error number, then discards the half-built
            ' document by quitting without saving.
            MsgBox(ex.Message)
            MsgBox("Fout: brief4 - " & Err.Number)
            If ApplicationWord IsNot Nothing Then ApplicationWord.Quit(SaveChanges:=False)
        End Try
    End Sub
    ''' <summary>
    ''' Writes to the agency chosen in ComboBox2 (looked up in dtIncasso) about the debtor chosen in
    ''' ComboBox1 (looked up in dtEigenaren). Two separate lookups fill two separate sets of fields.
    ''' </summary>
    Private Sub brief5()
        Dim ApplicationWord As Word.Application = Nothing
        Try

            ' Debtor fields are cleared so that a debtor who is not found prints blank lines
            ' rather than a previous letter's data.
            NaamDeb = "" : AdresDeb = "" : PCWDeb = ""
            For Each rij As DataRow In dtEigenaren.Rows
                If rij.Item(52).ToString = ComboBox1.Text Then
                    NaamDeb = CStr(rij.Item(53))
                    AdresDeb = rij.Item(5)
                    PCWDeb = rij.Item(6) & " " & rij.Item(7)

                End If
            Next
            ' Balance and last payment date are copied as text and never parsed, so this letter
            ' raises no numeric-format error.
            OpenSaldo = TextBox1.Text
            LaatsteBetaling = MaskedTextBox2.Text

            'Incasso na 3 aanmaningen
            NaamAan1 = "" : Aanhef = "" : AdresAan = "" : PCWAan = ""
            For Each rij As DataRow In dtIncasso.Rows
                If rij.Item(52).ToString = ComboBox2.Text Then
                    NaamAan1 = rij.Item(53)
                    Aanhef = rij.Item(55)
                    AdresAan = rij.Item(5)
                    PCWAan = rij.Item(6) & " " & rij.Item(7)

                End If
            Next

            Afsluiting = TextBoxAfsluiting.Text

            Dim wrdDoc As Word.Document

            ApplicationWord = CreateObject("Word.Application")
            wrdDoc = ApplicationWord.Documents.Add()

            wrdDoc.Activate()
            ApplicationWord.Selection.Font.Name = "Verdana"
            ApplicationWord.Selection.Font.Size = 9
            ApplicationWord.Selection.ParagraphFormat.Alignment = Word.WdParagraphAlignment.wdAlignParagraphLeft
            If CheckBox1.Checked Then ApplicationWord.Selection.InlineShapes.AddPicture(Application.StartupPath & "\AppData\Data\Logo.jpg")


            ApplicationWord.Selection.TypeText(vbCrLf & vbCrLf & vbCrLf & vbCrLf & vbCrLf)
            ' The agency gets a single name line, with no second-owner handling as in brief4 and
            ' brief6.
            ApplicationWord.Selection.TypeText(NaamAan1 & vbCrLf)
            ApplicationWord.Selection.TypeText(AdresAan & vbCrLf)
            ApplicationWord.Selection.TypeText(PCWAan & vbCrLf & vbCrLf)
            ApplicationWord.Selection.TypeText("Betreft: Verzoek tot invordering" & vbCrLf)
            ApplicationWord.Selection.TypeText(AkteNaamVve & vbCrLf & vbCrLf)
            ApplicationWord.Selection.TypeText(PlaatsVan & ", " & DatumBrief & vbCrLf & vbCrLf)
            ApplicationWord.Selection.TypeText("Geachte " & Aanhef & "," & vbCrLf & vbCrLf)
            ApplicationWord.Selection.TypeText("Hierbij geven wij u de opdracht tot invordering van de openstaande bijdragen aan bovengenoemde Vereniging van Eigenaars van de hieronder genoemde debiteur/appartementseigenaar." & vbCrLf)
            ApplicationWord.Selection.TypeText("Gegevens van de debiteur/appartementseigenaar:" & vbCrLf)
            ApplicationWord.Selection.TypeText(NaamDeb & vbCrLf)
            ApplicationWord.Selection.TypeText(AdresDeb & vbCrLf)
            ApplicationWord.Selection.TypeText(PCWDeb & vbCrLf & vbCrLf)
            ApplicationWord.Selection.TypeText("Correspondentie over deze invordering dient u te sturen aan:" & vbCrLf)
            ' The correspondence block prints these four class fields as they stand when brief5
            ' runs.
            ApplicationWord.Selection.TypeText(CorrespNaamVve & vbCrLf)
            ApplicationWord.Selection.TypeText(AdresBeheer & vbCrLf)
            ApplicationWord.Selection.TypeText(PCWBeheerder & vbCrLf)
            ApplicationWord.Selection.TypeText(EmailVve & vbCrLf & vbCrLf)
            ApplicationWord.Selection.TypeText("Het openstaande saldo bedraagt momenteel € " & OpenSaldo & " inclusief extra in rekening gebrachte administratiekosten onzerzijds." & vbCrLf & vbCrLf)
            ApplicationWord.Selection.TypeText("Op " & LaatsteBetaling & " hebben wij de laatste betaling van betreffende debiteur ontvangen." & vbCrLf & vbCrLf)
            ApplicationWord.Selection.TypeText("Wij vertrouwen op een vlotte afwikkeling van deze invordering." & vbCrLf & vbCrLf)
            ApplicationWord.Selection.TypeText(Afsluiting)


            ApplicationWord.Visible = True


        Catch ex As Exception
            ' Same error handling as brief4, but the error number is shown before the message.
            MsgBox("Fout: brief5 - " & Err.Number)
            MsgBox(ex.Message)
            If ApplicationWord IsNot Nothing Then ApplicationWord.Quit(SaveChanges:=False)
        End Try


    End Sub
    ''' <summary>
    ''' Tells the owner chosen in ComboBox1 that the debt has been handed to the agency named in
    ''' ComboBox2. Only the owner's address is looked up.
    ''' </summary>
    Private Sub brief6()
        Dim ApplicationWord As Word.Application = Nothing
        Try
            ' TextBox1 holds an administration fee here, while brief4 reads the same box as the
            ' arrears amount. Its meaning depends on which letter is generated.
            Boete = TextBox1.Text
            ' Only the combo's text is used as the agency name. No row of dtIncasso is consulted.
            Incassobureau = ComboBox2.Text
            NaamAan1 = "" : NaamAan2 = "" : Aanhef = "" : AdresAan = "" : PCWAan = ""
            For Each rij As DataRow In dtEigenaren.Rows

                If rij.Item(52).ToString = ComboBox1.Text Then

                    NaamAan1 = CStr(rij.Item(53))
                    NaamAan2 = CStr(rij.Item(54))
                    Aanhef = CStr(rij.Item(55))
                    AdresAan = rij.Item(5)
                    PCWAan = rij.Item(6) & " " & rij.Item(7)

                End If
            Next


            Afsluiting = TextBoxAfsluiting.Text

            Dim wrdDoc As Word.Document

            ApplicationWord = CreateObject("Word.Application")
            wrdDoc = ApplicationWord.Documents.Add()
            wrdDoc.Activate()
            ApplicationWord.Selection.Font.Name = "Verdana"
            ApplicationWord.Selection.Font.Size = 9
            ApplicationWord.Selection.ParagraphFormat.Alignment = Word.WdParagraphAlignment.wdAlignParagraphLeft
            If CheckBox1.Checked Then ApplicationWord.Selection.InlineShapes.AddPicture(Application.StartupPath & "\AppData\Data\Logo.jpg")


            ApplicationWord.Selection.TypeText(vbCrLf & vbCrLf & vbCrLf & vbCrLf & vbCrLf)
            If Not NaamAan2 = "" Then
                ApplicationWord.Selection.TypeText(NaamAan1 & " en " & vbCrLf)
                ApplicationWord.Selection.TypeText(NaamAan2 & vbCrLf)
            Else
                ApplicationWord.Selection.TypeText(NaamAan1 & vbCrLf)

            End If
            ApplicationWord.Selection.TypeText(AdresAan & vbCrLf)
            ApplicationWord.Selection.TypeText(PCWAan & vbCrLf & vbCrLf)
            ApplicationWord.Selection.TypeText("Betreft: Incasso uit handen gegeven" & vbCrLf)
            ApplicationWord.Selection.TypeText(AkteNaamVve & vbCrLf & vbCrLf)
            ApplicationWord.Selection.TypeText(PlaatsVan & ", " & DatumBrief & vbCrLf & vbCrLf)
            ApplicationWord.Selection.TypeText("Geachte " & Aanhef & "," & vbCrLf & vbCrLf)
            ApplicationWord.Selection.TypeText("Ondanks herhaaldelijk verzoek heeft u niet voldaan aan uw betalingsverplichting aan de Vereniging van Eigenaars." & vbCrLf & vbCrLf)
            ApplicationWord.Selection.TypeText("Vandaag hebben wij de invordering van uw achterstand uit handen gegeven aan:" & vbCrLf)
            ApplicationWord.Selection.TypeText(Incassobureau & vbCrLf & vbCrLf)
            ' The fee sentence appears only when TextBox1 is non-empty. Its text is printed as
            ' typed, without parsing.
            If Not Boete = "" Then ApplicationWord.Selection.TypeText("Voor deze brief wordt u € " & Boete & " administratiekosten in rekening gebracht." & vbCrLf)
            ApplicationWord.Selection.TypeText("Wij wijzen u erop dat alle incassokosten voor uw rekening komen en dat verdere correspondentie over uw betalingsachterstand verloopt via voornoemd kantoor." & vbCrLf & vbCrLf & vbCrLf)
            ApplicationWord.Selection.TypeText(Afsluiting)


            ApplicationWord.Visible = True


        Catch ex As Exception
            ' On failure the message boxes appear first, then Word is closed without saving if it
            ' was already started.
            MsgBox("Fout: brief6 - " & Err.Number)
            MsgBox(ex.Message)
            If ApplicationWord IsNot Nothing Then ApplicationWord.Quit(SaveChanges:=False)
        End Try

    End Sub
End Class
