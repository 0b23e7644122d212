' Generates Dutch letters to the members of an owners' association by driving Microsoft Word
' through COM automation. Each of the three routines starts a new Word instance and a blank
' document, sets Verdana 9 left-aligned, and then types every line at the current selection.
' brief1 and brief2 write one letter per row of dtEigenaren, separated by page breaks, and brief3
' writes a single reminder for the owner whose key matches ComboBox1. Owner name, salutation and
' address come from fixed column positions, and column 52 is the key that links an owner to rows
' of the amount tables. The form-level string fields serve as shared scratch state that each
' letter overwrites before its text is typed.
Imports Microsoft.Office.Interop

Partial Public Class FormCorrespondentie
    Inherits System.Windows.Forms.Form

#Region "DECLARATIONS"

    ''' <summary>
    ''' The letter routines only read boekjaar. The year itself is chosen in the main menu, so
    ''' brief1 asks the user to confirm it rather than checking it.
    ''' </summary>
    Dim boekjaar As String
    ''' <summary>
    ''' Owner rows. Positional columns are used throughout: 5 is the address, 6 and 7 are joined
    ''' with a space as postcode and place, 52 is the matching key, 53 and 54 are the first and
    ''' optional second name, and 55 is the salutation.
    ''' </summary>
    Dim dtEigenaren As DataTable
    ''' <summary>
    ''' Amount rows, matched to an owner when column 1 equals the owner's column 52; column 2 holds
    ''' the amount that is added up.
    ''' </summary>
    Dim dtServicekosten As DataTable

    ''' <summary>
    ''' These per-letter recipient fields are overwritten for each owner, so after a run they keep
    ''' the values of the last letter written.
    ''' </summary>
    Dim NaamAan1 As String
    Dim NaamAan2 As String
    Dim AdresAan As String
    Dim PCWAan As String

    ''' <summary>
    ''' The association name, place, letter date and budget dates are only read by the routines
    ''' below, so they must already hold values before a letter is built or the letters show blanks.
    ''' </summary>
    Dim AkteNaamVve As String
    Dim PlaatsVan As String
    Dim DatumBrief As String
    Dim Aanhef As String
    Dim Afsluiting As String
    Dim DatumBegrotingOK As String
    Dim DatumBegrotingST As String

    ''' <summary>
    ''' This field holds the monthly total as text produced by Decimal.ToString, so its format
    ''' follows the current culture; under a Dutch culture 62.75 appears as "62,75".
    ''' </summary>
    Dim Servicekosten As String

    ''' <summary>
    ''' The bank details are typed into every letter's payment line as IBAN, account holder and
    ''' place.
    ''' </summary>
    Dim BankVve As String
    Dim BankTnv As String
    Dim BankPlaats As String

    ''' <summary>
    ''' Specificatie is not read by any routine in this class.
    ''' </summary>
    Dim Specificatie As String
    Dim DatumVergadering As String
    Dim EenmaligBedrag As String
    Dim DatumBetaling As String
    Dim Achterstand As String
    Dim Periode As String

    Friend WithEvents TextBoxAfsluiting As System.Windows.Forms.TextBox
    ''' <summary>
    ''' ComboBox1 has two roles: brief2 uses its text as the payment deadline, and brief3 uses it as
    ''' the owner key that is compared with column 52.
    ''' </summary>
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents MaskedTextBox1 As System.Windows.Forms.MaskedTextBox

#End Region

    ''' <summary>
    ''' brief1 builds the periodic-contribution letters. For each owner it adds up the matching
    ''' service-cost amounts and any extra advances, then types one letter per owner into a single
    ''' document.
    ''' </summary>
    Private Sub brief1()
        '--------------------------------------------------------------------------------------------------------------
        '---- Doorloop de eigenaren in dtEigenaren
        '---- Voer voor iedere datarow de NaamAan, AdresAan, Aanhef en PostcodeWoonplaatsAAn in
        '---- Voer het bedrag in waar dit eigenaar aan verschuldigd is.
        '--------------------------------------------------------------------------------------------------------------

        Dim oWord As Word.Application = Nothing
        Try
            ' Answering No ends the routine before Word is started, so no empty document is left
            ' behind.
            If MessageBox.Show("Om de juiste bedragen op de brieven te vermelden" & vbCrLf & _
                               "is het noodzakelijk dat het correcte boekjaar met de" & vbCrLf & _
                               "nieuwe begroting geselecteerd is. Is dit het geval?,", _
                               "Boekjaar keuze", _
                               MessageBoxButtons.YesNo, _
                               MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.No Then

                MsgBox("Kies eerst het correcte boekjaar in het hoofdmenu en begin opnieuw.")
                Exit Sub
            End If

            ' These calls run before the per-owner loop reads dtServicekosten and dtVoorschot.
            get_servicekosten()
            get_voorschot()

            Dim aantal As Integer = dtEigenaren.Rows.Count
            Afsluiting = TextBoxAfsluiting.Text
            Dim row As DataRow
            Dim oDoc As Word.Document
            Dim totPerEigenaar As Decimal
            ' Each run starts its own Word instance rather than reusing an open one. The reference
            ' is kept in oWord so the Catch block can quit it.
            oWord = CType(CreateObject("Word.Application"), Word.Application)
            oDoc = oWord.Documents.Add()

            oDoc.Activate()
            'Schrijf document
            oWord.Selection.Font.Name = "Verdana"
            ' The formatting is set once on the selection before typing, so all text typed
            ' afterwards, across every letter, inherits it.
            oWord.Selection.Font.Size = 9
            oWord.Selection.ParagraphFormat.Alignment = 0 'Links uitgelijnd
            For i As Integer = 0 To aantal - 1 'Doorloop alle rijen in datatable
                ' The total is reset for each owner so that amounts do not carry over from the
                ' previous owner.
                totPerEigenaar = 0
                Servicekosten = ""

                'Verkrijg NaamAan (kolom 53 en 54), Aanhef (kolom 55), AdresAan (kolom 5) en PCWAan (kolom 6 + 7)
                NaamAan1 = dtEigenaren.Rows(i).Item(53)
                NaamAan2 = dtEigenaren.Rows(i).Item(54)
                Aanhef = dtEigenaren.Rows(i).Item(55)
                AdresAan = dtEigenaren.Rows(i).Item(5)
                PCWAan = dtEigenaren.Rows(i).Item(6) & " " & dtEigenaren.Rows(i).Item(7)

                'Haal bedrag op waarvoor deze eigenaar aansprakelijk is = kolom B=(1)
                For Each row In dtServicekosten.Rows
                    ' Every matching row is added, so an owner with several rows for the same key
                    ' gets their sum. For example, rows of 45.50 and 12.25 give 57.75.
                    If row(1) = dtEigenaren.Rows(i).Item(52) Then
                        totPerEigenaar += row(2)
                    End If
                Next

                'Bepaal eventuele extra verschuldigde voorschotten:
                If Not dtVoorschot.Rows.Count = 0 Then
                    Dim rowV As DataRow
                    ' An advance matches when its column 0 equals the owner key, and its column 1
                    ' is added. Continuing the example, an advance of 5.00 raises 57.75 to 62.75.
                    For Each rowV In dtVoorschot.Rows
                        If rowV(0) = dtEigenaren.Rows(i).Item(52) Then
                            totPerEigenaar += rowV(1)
                        End If
                    Next
                End If

                'servicekosten = totaal
                Servicekosten = totPerEigenaar.ToString

                'Variabelen hebben waarden en zijn klaar om in document te worden gevoerd.


                '------------------------------------
                'Logo programmeren...........
                '------------------------------------


                If CheckBox1.Checked = True Then
                    ' When the box is checked, the logo file next to the executable is inserted at
                    ' the top of each letter. A missing file raises an error and sends control to
                    ' the Catch block.
                    oWord.Selection.InlineShapes.AddPicture(Application.StartupPath & "\AppData\Data\Logo.jpg")
                End If


                ' The five blank lines push the address block down the page, below the logo if
                ' there is one.
                oWord.Selection.TypeText(vbCrLf & vbCrLf & vbCrLf & vbCrLf & vbCrLf)

                ' With a second owner, the first name ends in "en" and the second name goes on its
                ' own line; otherwise only the first name is typed.
                If NaamAan2 <> "" Then

                    oWord.Selection.TypeText(NaamAan1 & " en" & vbCrLf)
                    oWord.Selection.TypeText(NaamAan2 & vbCrLf)

                Else
                    oWord.Selection.TypeText(NaamAan1 & vbCrLf)
                End If
                oWord.Selection.TypeText(AdresAan & vbCrLf)
                oWord.Selection.TypeText(PCWAan & vbCrLf & vbCrLf & vbCrLf)


                oWord.Selection.TypeText("Betreft: Specificatie periodieke bijdrage." & vbCrLf)
                oWord.Selection.TypeText(AkteNaamVve & vbCrLf & vbCrLf)
                oWord.Selection.TypeText(PlaatsVan & ", " & DatumBrief & vbCrLf & vbCrLf)
                oWord.Selection.TypeText("Geachte " & Aanhef & "," & vbCrLf & vbCrLf)
                oWord.Selection.TypeText("Op " & DatumBegrotingOK & " heeft de Vereniging van Eigenaars de nieuwe begroting goedgekeurd." & vbCrLf)
                oWord.Selection.TypeText("Op basis van deze begroting zijn de verschuldigde verenigings bijdragen vastgesteld." & vbCrLf)
                oWord.Selection.TypeText("Voor u is de periodieke bijdrage aan de Vereniging van Eigenaars vastgesteld op een" & vbCrLf)
                oWord.Selection.TypeText("bedrag van €" & Servicekosten & " per maand." & vbCrLf)
                ' The extra sentence appears only when the advance table has rows at all, so it is
                ' printed even for owners who had no matching advance.
                If Not dtVoorschot.Rows.Count = 0 Then
                    oWord.Selection.TypeText("Dit bedrag is inclusief andere voorschotten die eventueel aan u worden doorbelast." & vbCrLf)
                End If
                oWord.Selection.TypeText("De specificatie van dit bedrag vindt u terug in het overzicht van de begroting." & vbCrLf)
                oWord.Selection.TypeText("Deze periodieke bijdrage is van kracht met ingang van " & DatumBegrotingST & "." & vbCrLf & vbCrLf)
                oWord.Selection.TypeText("Uw betalingen dient u te storten op de rekening van de VvE." & vbCrLf)
                oWord.Selection.TypeText("IBAN: " & BankVve & " t.n.v. " & BankTnv & " te " & BankPlaats & "." & vbCrLf)
                oWord.Selection.TypeText("Indien u ons heeft gemachtigd voor automatische incasso zal het bedrag" & vbCrLf)
                oWord.Selection.TypeText("automatisch maandelijks van uw rekening worden afgeschreven." & vbCrLf & vbCrLf)
                oWord.Selection.TypeText(Afsluiting & vbCrLf)
                ' A page break is inserted after every letter except the last. With aantal = 3,
                ' breaks follow i = 0 and i = 1, giving three pages and no blank page at the end.
                If Not i = aantal - 1 Then
                    'Schrijf PageBreak
                    oWord.Selection.InsertBreak(Type:=Word.WdBreakType.wdPageBreak)
                End If
            Next
            ' Word is made visible only after all letters are typed, so the user sees the finished
            ' document and can save or print it.
            oWord.Visible = True

        Catch ex As Exception
            MsgBox("Fout: brief1 - " & Err.Number)
            MsgBox(ex.Message)
            ' After an error the Word instance is closed without saving, which discards any
            ' letters already typed.
            If oWord IsNot Nothing Then oWord.Quit(SaveChanges:=False)
        End Try

    End Sub

    ''' <summary>
    ''' brief2 builds the one-off contribution letters. It totals only the matching dtServicekosten
    ''' rows, with no advances, and adds a meeting date, a payment deadline and an enclosure line.
    ''' </summary>
    Private Sub brief2()
        '--------------------------------------------------------------------------------------------------------------
        '---- Doorloop de eigenaren in dtEigenaren
        '---- Voer voor iedere datarow de NaamAan, AdresAan, Aanhef en PostcodeWoonplaatsAAn in
        '---- Voer het eenmalig bedrag in waar dit eigenaar aan verschuldigd is.
        '--------------------------------------------------------------------------------------------------------------

        Dim oWord As Word.Application = Nothing
        Try
            ' This call runs before the per-owner loop reads dtServicekosten.
            get_eenmaligebijdrage()

            Dim aantal As Integer = dtEigenaren.Rows.Count
            Afsluiting = TextBoxAfsluiting.Text
            ' The masked-box and combo texts are copied unchecked into every letter of this run.
            DatumVergadering = MaskedTextBox1.Text
            DatumBetaling = ComboBox1.Text

            Dim row As DataRow
            Dim oDoc As Word.Document
            Dim totPerEigenaar As Decimal

            oWord = CType(CreateObject("Word.Application"), Word.Application)
            oDoc = oWord.Documents.Add()

            oDoc.Activate()
            'Schrijf document
            oWord.Selection.Font.Name = "Verdana"
            oWord.Selection.Font.Size = 9
            oWord.Selection.ParagraphFormat.Alignment = 0 'Links uitgelijnd
            For i As Integer = 0 To aantal - 1 'Doorloop alle rijen in datatable
                totPerEigenaar = 0
                Servicekosten = ""

                'Verkrijg NaamAan (kolom 53 en 54), Aanhef (kolom 55), AdresAan (kolom 5) en PCWAan (kolom 6 + 7)
                NaamAan1 = dtEigenaren.Rows(i).Item(53)
                NaamAan2 = dtEigenaren.Rows(i).Item(54)
                Aanhef = dtEigenaren.Rows(i).Item(55)
                AdresAan = dtEigenaren.Rows(i).Item(5)
                PCWAan = dtEigenaren.Rows(i).Item(6) & " " & dtEigenaren.Rows(i).Item(7)

                'Haal bedrag op waarvoor deze eigenaar aansprakelijk is = kolom B=(1)
                For Each row In dtServicekosten.Rows
                    ' The matching works the same way as in brief1: every row whose column 1
                    ' equals the owner key adds its column 2 to the one-off total.
                    If row(1) = dtEigenaren.Rows(i).Item(52) Then
                        totPerEigenaar += row(2)
                    End If
                Next

                'eenmalig bedrag = totaal
                EenmaligBedrag = totPerEigenaar.ToString

                'Variabelen hebben waarden en zijn klaar om in document te worden gevoerd.


                '------------------------------------
                'Logo programmeren...........
                '------------------------------------

                If CheckBox1.Checked = True Then
                    ' This is the same optional logo insertion as in brief1, repeated at the top
                    ' of each letter.
                    oWord.Selection.InlineShapes.AddPicture(Application.StartupPath & "\AppData\Data\Logo.jpg")
                End If


                oWord.Selection.TypeText(vbCrLf & vbCrLf & vbCrLf & vbCrLf & vbCrLf)

                If NaamAan2 <> "" Then

                    oWord.Selection.TypeText(NaamAan1 & " en" & vbCrLf)
                    oWord.Selection.TypeText(NaamAan2 & vbCrLf)

                Else
                    oWord.Selection.TypeText(NaamAan1 & vbCrLf)
                End If
                oWord.Selection.TypeText(AdresAan & vbCrLf)
                oWord.Selection.TypeText(PCWAan & vbCrLf & vbCrLf & vbCrLf)


                oWord.Selection.TypeText("Betreft: Eenmalige bijdrage." & vbCrLf)
                oWord.Selection.TypeText(AkteNaamVve & vbCrLf & vbCrLf)
                oWord.Selection.TypeText(PlaatsVan & ", " & DatumBrief & vbCrLf & vbCrLf)
                oWord.Selection.TypeText("Geachte " & Aanhef & "," & vbCrLf & vbCrLf)
                oWord.Selection.TypeText("Op " & DatumVergadering & " heeft de Vereniging van Eigenaars een algemene ledenvergadering gehouden." & vbCrLf)
                oWord.Selection.TypeText("Tijdens deze vergadering is o.a. de begroting goedgekeurd voor een extra eenmalige bijdrage aan de Vereniging van Eigenaars." & vbCrLf)
                oWord.Selection.TypeText("Op basis van deze begroting is voor iedere eigenaar de hoogte van de extra eenmalige bijdrage vastgesteld." & vbCrLf)
                ' The amount is typed in the same culture-dependent format as the periodic total.
                oWord.Selection.TypeText("Voor u is de eenmalige extra bijdrage vastgesteld op een bedrag van € " & EenmaligBedrag & vbCrLf)
                oWord.Selection.TypeText("Tevens heeft de vergadering vastgesteld dat deze extra eenmalige bijdrage aan de Vereniging van Eigenaars moet worden voldaan vóór " & DatumBetaling & vbCrLf)
                oWord.Selection.TypeText("Voor de goede orde wijzen wij u erop dat u verplicht bent deze extra eenmalige bijdrage te voldoen aan de Vereniging van Eigenaars, ook als u tussentijds het eigendom van uw appartement(en) overdraagt." & vbCrLf)
                oWord.Selection.TypeText("Uw betalingen dient u te storten op de rekening van de VvE." & vbCrLf)
                oWord.Selection.TypeText("IBAN: " & BankVve & " t.n.v. " & BankTnv & " te " & BankPlaats & vbCrLf & vbCrLf)
                oWord.Selection.TypeText(Afsluiting & vbCrLf & vbCrLf)
                ' The enclosure line has no trailing line break, so the page break or the end of
                ' the document follows it directly.
                oWord.Selection.TypeText("Bijlage: Eenmalige begroting.")

                ' As in brief1, the page break separates letters but is never written after the
                ' last one.
                If Not i = aantal - 1 Then
                    'Schrijf PageBreak
                    oWord.Selection.InsertBreak(Type:=Word.WdBreakType.wdPageBreak)
                End If
            Next
            oWord.Visible = True

        Catch ex As Exception
            MsgBox("Fout: brief2 - " & Err.Number)
            MsgBox(ex.Message)
            If oWord IsNot Nothing Then oWord.Quit(SaveChanges:=False)
        End Try
    End Sub

    ''' <summary>
    ''' brief3 writes a single payment reminder. The recipient and the arrears text are taken from
    ''' the form controls rather than from an amount table.
    ''' </summary>
    Private Sub brief3()
        '--------------------------------------------------------------------------------------------------------------
        '---- Zoek de eigenaar in dtEigenaren die in ComboBox1 is gekozen
        '---- Voer de NaamAan, AdresAan, Aanhef en PostcodeWoonplaatsAAn in
        '---- Voer de achterstand en de periode in waar deze eigenaar aan verschuldigd is.
        '--------------------------------------------------------------------------------------------------------------

        Dim oWord As Word.Application = Nothing
        Try

            ' The arrears amount and the period are free text typed by the user and appear in the
            ' letter exactly as entered.
            Achterstand = TextBox1.Text
            Periode = TextBox2.Text

            Dim row As DataRow

            'Haal de Naam, Adres en Postcode op van de persoon die in de ComboBox1 staat
            NaamAan1 = "" : NaamAan2 = "" : Aanhef = "" : AdresAan = "" : PCWAan = ""
            ' The recipient fields are cleared before the search so that values left by an earlier
            ' letter cannot end up in this reminder.
            For Each row In dtEigenaren.Rows
                ' The text in ComboBox1 is compared as text with column 52. The loop does not stop
                ' at a match, so with duplicate keys the last row wins. With no match, the address
                ' fields stay empty.
                If row(52).ToString = ComboBox1.Text Then
                    NaamAan1 = row(53)
                    NaamAan2 = row(54)
                    Aanhef = row(55)
                    AdresAan = row(5)
                    PCWAan = row(6) & " " & row(7)
                End If
            Next


            Afsluiting = TextBoxAfsluiting.Text


            Dim oDoc As Word.Document


            ' The Word instance is created only after the owner search, so a failed lookup still
            ' produces a letter, just with empty recipient lines.
            oWord = CType(CreateObject("Word.Application"), Word.Application)
            oDoc = oWord.Documents.Add()

            oDoc.Activate()
            'Schrijf document
            oWord.Selection.Font.Name = "Verdana"
            oWord.Selection.Font.Size = 9
            oWord.Selection.ParagraphFormat.Alignment = 0 'Links uitgelijnd


            '------------------------------------
            'Logo programmeren...........
            '------------------------------------

            If CheckBox1.Checked = True Then
                oWord.Selection.InlineShapes.AddPicture(Application.StartupPath & "\AppData\Data\Logo.jpg")
            End If


            oWord.Selection.TypeText(vbCrLf & vbCrLf & vbCrLf & vbCrLf & vbCrLf)

            ' Unlike the bulk letters, the joining word here is "en " with a trailing space, and
            ' only two line breaks follow the postcode line.
            If NaamAan2 <> "" Then

                oWord.Selection.TypeText(NaamAan1 & " en " & vbCrLf)
                oWord.Selection.TypeText(NaamAan2 & vbCrLf)

            Else
                oWord.Selection.TypeText(NaamAan1 & vbCrLf)
            End If
            oWord.Selection.TypeText(AdresAan & vbCrLf)
            oWord.Selection.TypeText(PCWAan & vbCrLf & vbCrLf)


            oWord.Selection.TypeText("Betreft: Herinnering betalingsachterstand." & vbCrLf)
            oWord.Selection.TypeText(AkteNaamVve & vbCrLf & vbCrLf)
            oWord.Selection.TypeText(PlaatsVan & ", " & DatumBrief & vbCrLf & vbCrLf)
            oWord.Selection.TypeText("Geachte " & Aanhef & "," & vbCrLf & vbCrLf)
            oWord.Selection.TypeText("Namens de hierboven genoemde Vereniging van Eigenaars wil ik graag uw aandacht vragen voor de betaling van de periodieke bijdrage aan de Vereniging." & vbCrLf)
            oWord.Selection.TypeText("Uit de administratie van de VvE blijkt dat u een betalingsachterstand heeft van € " & Achterstand & vbCrLf)
            oWord.Selection.TypeText("De achterstand heeft betrekking op de maand(en): " & Periode & vbCrLf & vbCrLf)
            oWord.Selection.TypeText("Uw betalingen dient u te storten op IBAN: " & BankVve & vbCrLf)
            oWord.Selection.TypeText("t.n.v. " & BankTnv & ", te " & BankPlaats & vbCrLf & vbCrLf)
            oWord.Selection.TypeText("Hebt u vragen over de betalingsachterstand, dan kunt u contact opnemen met ondergetekende." & vbCrLf)
            oWord.Selection.TypeText("Als u al betaald heeft, dan kunt deze herinnering als niet verzonden beschouwen." & vbCrLf & vbCrLf)
            ' The closing text ends the document; there is no loop and no page break, because only
            ' one letter is produced.
            oWord.Selection.TypeText(Afsluiting)

            ' The document is shown without being saved, so saving is left to the user in Word.
            oWord.Visible = True

        Catch ex As Exception
            MsgBox(ex.Message)
            MsgBox("Fout: brief3 - " & Err.Number)
            ' On failure the Word instance is quit without saving, as in the other routines, but
            ' here the exception message is shown before the error number.
            If oWord IsNot Nothing Then oWord.Quit(SaveChanges:=False)
        End Try

    End Sub

End Class
