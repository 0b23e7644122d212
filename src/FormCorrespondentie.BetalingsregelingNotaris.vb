' Produces two Dutch letters as new Word documents through Office automation. brief7 is a payment
' arrangement for the owner picked in ComboBox1, and brief8 gives transfer details to the notary
' linked to that seller's transfer. Each routine gathers form inputs and shared class fields and
' looks up the recipient in a DataTable. It then starts a fresh Word instance, sets Verdana 9
' left-aligned and types the letter top to bottom at the selection, so the order of the TypeText
' calls is the order of the text. brief8 calls get_eigendomsoverdracht, get_servicekosten and
' aandeel_reserve in that order before it reads dtEigendomsoverdracht, dtServicekosten,
' breukdeelPE and Reserve.
Imports Microsoft.Office.Interop

Partial Public Class FormCorrespondentie
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' brief7 reads the repayment amount from TextBox3 and the start and end dates from
    ''' MaskedTextBox4 and MaskedTextBox5, each as raw text.
    ''' </summary>
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents MaskedTextBox4 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents MaskedTextBox5 As System.Windows.Forms.MaskedTextBox

    ' Class variabels ===========================================
    Private dtNotaris As DataTable
    ''' <summary>
    ''' brief8 reads only row 0 of this table: column 1 is the transfer date, column 3 the buyer and
    ''' column 4 the key matched against the notary table.
    ''' </summary>
    Private dtEigendomsoverdracht As DataTable

    ' Class vars tbv brief 8 en 10
    Private Reserve As String
    ''' <summary>
    ''' brief8 sets this from column 2 of the first breukdeelPE row whose column 0 equals the
    ''' seller. If no row matches, the value from the previous letter stays in place.
    ''' </summary>
    Private AandeelReserve As String

    ' Class vars tbv brief 8 en 9
    Private Koper As String
    Private Verkoper As String
    Private DatumOverdracht As String
    ''' <summary>
    ''' Nothing in this file assigns this field. brief8 uses it only as the Status filter when it
    ''' re-queries the transfer table.
    ''' </summary>
    Private StatusOverdracht As String

    ' Class vars tbv brief 7, 8 en 9
    Private DatumStart As String
    ''' <summary>
    ''' These fields hold the control text exactly as entered and are typed into the letter
    ''' unchanged, so no date or amount is parsed or checked.
    ''' </summary>
    Private DatumRegeling As String
    Private Aflossing As String
    Private DatumIngang As String
    Private DatumEind As String

    ' Routines ==================================================
    Private Sub brief7()
        ' Declared outside the Try so the Catch can tell whether Word was already started and quit
        ' that instance.
        Dim appWord As Word.Application = Nothing
        Try
            ' ophalen gegevens
            DatumRegeling = MaskedTextBox1.Text
            ' The arrears text is printed after "€ " as typed. An empty box gives a sentence with
            ' no amount.
            Achterstand = TextBox2.Text
            Aflossing = TextBox3.Text
            DatumIngang = MaskedTextBox4.Text
            DatumEind = MaskedTextBox5.Text
            ' There is no Exit For, so the last matching row wins. If no row matches, the
            ' recipient fields stay empty. Column 52 is the key, 53 and 54 the names, 55 the
            ' salutation, 5 the address, and 6 and 7 the postcode and place.
            NaamAan1 = "" : NaamAan2 = "" : Aanhef = "" : AdresAan = "" : PCWAan = ""
            For Each row As DataRow In dtEigenaren.Rows
                If row.Item(52).ToString = ComboBox1.Text Then
                    NaamAan1 = row.Item(53)
                    NaamAan2 = row.Item(54)
                    Aanhef = row.Item(55)
                    AdresAan = row.Item(5)
                    PCWAan = row.Item(6) & " " & row.Item(7)
                End If
            Next
            ' The closing text from TextBoxAfsluiting is typed last, after all the fixed
            ' paragraphs.
            Afsluiting = TextBoxAfsluiting.Text

            'Begin van Word document
            appWord = CreateObject("Word.Application")
            Dim docAanschrijvingen As Word.Document
            docAanschrijvingen = appWord.Documents.Add()
            'Voordat u wat kunt invoegen, moet een Document actief zijn
            docAanschrijvingen.Activate()

            'Lettertype en uitlijning gelden voor alle tekst die hierna wordt getypt.
            With appWord.Selection.Font
                'Verdana;Arial;Times New Roman;Calibri;Wingdings
                .Name = "Verdana"
                .Size = 9
            End With
            With appWord.Selection.ParagraphFormat
                .Alignment = Word.WdParagraphAlignment.wdAlignParagraphLeft
            End With

            ' Als er een foto gewenst is op het voorblad
            If CheckBox1.Checked = True Then
                ' The logo path is built from the program's startup folder. If the file cannot be
                ' inserted, the exception goes to the Catch, which quits Word.
                appWord.Selection.InlineShapes.AddPicture(Application.StartupPath & "\AppData\Data\Logo.jpg")
            End If

            ' Van ..................................................................
            appWord.Selection.TypeText(vbCrLf & vbCrLf & vbCrLf & vbCrLf & vbCrLf)
            ' Two owners are joined across two lines, for example "A en" followed by "B". With one
            ' name only NaamAan1 is printed.
            If NaamAan2 <> "" Then
                appWord.Selection.TypeText(NaamAan1 & " en " & vbCrLf)
                appWord.Selection.TypeText(NaamAan2 & vbCrLf)
            Else
                appWord.Selection.TypeText(NaamAan1 & vbCrLf)
            End If
            appWord.Selection.TypeText(AdresAan & vbCrLf)
            appWord.Selection.TypeText(PCWAan & vbCrLf & vbCrLf)

            ' Betreft ..............................................................
            appWord.Selection.TypeText("Betreft: Betalingsregeling" & vbCrLf)
            ' AkteNaamVve, PlaatsVan and DatumBrief are set outside this routine and must already
            ' be filled before the letter is built.
            appWord.Selection.TypeText(AkteNaamVve & vbCrLf & vbCrLf)
            appWord.Selection.TypeText(PlaatsVan & ", " & DatumBrief & vbCrLf & vbCrLf)
            appWord.Selection.TypeText("Geachte " & Aanhef & "," & vbCrLf & vbCrLf)

            ' Tekst ................................................................
            appWord.Selection.TypeText("Zoals met u besproken op " & DatumRegeling & _
                                        ", stellen wij hierbij een betaalafspraak voor " & _
                                        "om uw achterstand van € " & Achterstand & " te voldoen aan " & _
                                        "bovengenoemde Vereniging van Eigenaars." & vbCrLf & vbCrLf)
            appWord.Selection.TypeText("U betaalt de VvE steeds voor de eerste van de maand een bedrag van € " & _
                                       Aflossing & " als maandelijkse aflossing, vanaf " & _
                                       DatumIngang & vbCrLf)
            appWord.Selection.TypeText("Daarnaast blijft u uw normale maandelijkse VvE-bijdrage voldoen." & vbCrLf)
            appWord.Selection.TypeText("Als u uw betalingsverplichtingen nakomt zal uw achterstand per " & _
                                       DatumEind & " zijn voldaan." & vbCrLf & vbCrLf)
            appWord.Selection.TypeText("Wij verzoeken u vriendelijk om één exemplaar van deze betaalafspraak " & _
                                       "zo spoedig mogelijk ondertekend terug te sturen in de bijgevoegde " & _
                                       "antwoordenvelop." & vbCrLf)
            appWord.Selection.TypeText("Indien de ondertekende betaalafspraak niet binnen 10 dagen na " & _
                                       "dagtekening is ontvangen zal de betaalafspraak vervallen." & vbCrLf & vbCrLf)
            appWord.Selection.TypeText("Deze betaalafspraak vervalt ook indien u uw betalingsverplichtingen " & _
                                       "niet of niet tijdig nakomt." & vbCrLf)
            appWord.Selection.TypeText("Wij zullen dan zonder enig overleg uw vordering uit handen geven aan " & _
                                       "het incassobureau." & vbCrLf)
            appWord.Selection.TypeText("Wij wijzen u er tevens op dat de dossierkosten en alle andere kosten gemaakt " & _
                                       "door het incassobureau voor uw rekening komen." & vbCrLf & vbCrLf)
            appWord.Selection.TypeText("Wij vertrouwen erop u hiermee van dienst te zijn geweest." & vbCrLf & vbCrLf)

            ' Afsluiting ...........................................................
            appWord.Selection.TypeText(Afsluiting)

            ' Word stays hidden while text is typed and is shown only once the whole letter is
            ' complete.
            appWord.Visible = True
        Catch ex As Exception
            ' The first box shows the error number from VB's Err object and the second shows the
            ' exception text.
            MsgBox("Fout: brief7 - " & Err.Number)
            MsgBox(ex.Message)
            ' Quitting without saving closes the hidden instance, so a failed letter leaves no
            ' Word process behind.
            If appWord IsNot Nothing Then appWord.Quit(SaveChanges:=False)
        End Try
    End Sub

    Private Sub brief8()
        ' Starts at zero and adds the monthly service costs of every apartment that belongs to the
        ' selected seller.
        Dim totaalServicekosten As Decimal
        Dim appWord As Word.Application = Nothing
        Try
            ' ophalen gegevens
            Verkoper = ComboBox1.Text
            ' The table is re-queried for the chosen seller whenever it holds a transfer: after a
            ' letter it holds only the previous seller's. Quotes are doubled so that names
            ' containing an apostrophe stay inside the SQL string literals.
            If dtEigendomsoverdracht.Rows.Count > 0 Then
                sqlcmdtext = "SELECT * FROM Eigendomsoverdracht " & _
                             "WHERE Status ='" & Replace(StatusOverdracht, "'", "''") & "'" & _
                             "AND Verkoper ='" & Replace(Verkoper, "'", "''") & "'"
                get_eigendomsoverdracht()
            End If

            ' If the table is empty, Rows(0) throws and the Catch reports the error. If several
            ' transfers match, only the first is used.
            Koper = dtEigendomsoverdracht.Rows(0).Item(3)
            DatumOverdracht = dtEigendomsoverdracht.Rows(0).Item(1)

            ' "0", an empty box and "0,00" all count as no arrears and select the no-arrears
            ' paragraph. Any other text, such as "12,50", is printed as the amount owed.
            If TextBox1.Text = "0" Or TextBox1.Text = "" Or TextBox1.Text = "0,00" Then
                OpenSaldo = ""
            Else
                OpenSaldo = TextBox1.Text
            End If

            ' Ophalen servicekosten vanuit database
            get_servicekosten()

            ' Bepalen van de omrekening van datum 
            DatumOverdracht = dtEigendomsoverdracht.Rows(0).Item(1)
            ' The transfer date is read as dd-mm-yyyy: characters 3–4 give the month and 6–9 the
            ' year. The month is raised by one to reach the first day of the next month.
            Dim maand_temp As Integer = CInt(DatumOverdracht.Substring(3, 2)) + 1
            Dim jaar_temp As Integer = CInt(DatumOverdracht.Substring(6, 4))

            ' This wraps December into January of the next year. Month 12 of year Y gives
            ' DatumStart "01-01-(Y+1)", while month 04 gives "01-05-Y".
            If maand_temp = 13 Then
                maand_temp = 1
                jaar_temp = jaar_temp + 1
            End If
            Dim maand As String = ""
            ' Pads the month to two digits so DatumStart keeps the dd-mm-yyyy form.
            If maand_temp < 10 Then
                maand = "0" & maand_temp.ToString
            Else
                maand = maand_temp.ToString
            End If
            DatumStart = "01-" & maand & "-" & jaar_temp.ToString

            ' Bepaling aandeel reserve
            aandeel_reserve()

            ' Bepaling aandeel reserve Verkoopster
            For i = 0 To dtEigenaren.Rows.Count - 1
                ' The loop runs over as many rows as dtEigenaren has, so breukdeelPE needs at
                ' least that many rows. Exit For makes the first matching seller win.
                If Verkoper = breukdeelPE(i, 0) Then
                    AandeelReserve = breukdeelPE(i, 2)
                    Exit For
                End If
            Next

            ' Opzoeken adres van de notaris
            NaamAan1 = "" : Aanhef = "" : AdresAan = "" : PCWAan = ""
            ' The notary is the row whose column 52 equals the transfer's column 4, and the last
            ' match wins. NaamAan2 is not cleared because this letter never prints it.
            For Each row As DataRow In dtNotaris.Rows
                If row.Item(52).ToString = dtEigendomsoverdracht.Rows(0).Item(4) Then
                    NaamAan1 = row.Item(53)
                    Aanhef = row.Item(55)
                    AdresAan = row.Item(5)
                    PCWAan = row.Item(6) & " " & row.Item(7)
                End If
            Next
            Afsluiting = TextBoxAfsluiting.Text

            'Begin van Word document
            appWord = CreateObject("Word.Application")
            Dim docAanschrijvingen As Word.Document
            docAanschrijvingen = appWord.Documents.Add()
            'Voordat u wat kunt invoegen, moet een Document actief zijn
            docAanschrijvingen.Activate()

            'Lettertype en uitlijning gelden voor alle tekst die hierna wordt getypt.
            With appWord.Selection.Font
                'Verdana;Arial;Times New Roman;Calibri;Wingdings
                .Name = "Verdana"
                .Size = 9
            End With
            With appWord.Selection.ParagraphFormat
                .Alignment = Word.WdParagraphAlignment.wdAlignParagraphLeft
            End With

            ' Als er een foto gewenst is op het voorblad
            If CheckBox1.Checked = True Then
                appWord.Selection.InlineShapes.AddPicture(Application.StartupPath & "\AppData\Data\Logo.jpg")
            End If

            ' Van ..................................................................
            appWord.Selection.TypeText(vbCrLf & vbCrLf & vbCrLf)
            ' The notary is addressed with a single name line, unlike the possible two-owner block
            ' in brief7.
            appWord.Selection.TypeText(NaamAan1 & vbCrLf)
            appWord.Selection.TypeText(AdresAan & vbCrLf)
            appWord.Selection.TypeText(PCWAan & vbCrLf & vbCrLf)

            ' Aangemelde verkoper ..................................................
            appWord.Selection.TypeText("Betreft: Gegevens eigendomsoverdracht" & vbCrLf)
            appWord.Selection.TypeText(AkteNaamVve & vbCrLf & vbCrLf)
            appWord.Selection.TypeText(PlaatsVan & ", " & DatumBrief & vbCrLf & vbCrLf)
            appWord.Selection.TypeText("Geachte " & Aanhef & "," & vbCrLf & vbCrLf)

            ' Text .................................................................
            appWord.Selection.TypeText("De appartement(en) waarvoor een eigendomsoverdracht aan " & _
                                        "ons is gemeld, zijn" & vbCrLf)
            appWord.Selection.TypeText("onderdeel van bovengenoemde Vereniging van Eigenaars." & _
                            vbCrLf)
            appWord.Selection.TypeText("De volgende gegevens hebben betrekking op genoemde eigendomsoverdracht:" & vbCrLf & vbCrLf)
            appWord.Selection.TypeText("Verkoper: " & Verkoper & vbCrLf)
            appWord.Selection.TypeText("Koper: " & Koper & vbCrLf)
            appWord.Selection.TypeText("Datum overdracht: " & DatumOverdracht & vbCrLf)
            appWord.Selection.TypeText("Appartementsrecht(en):" & vbCrLf)

            ' For each service-cost row owned by the seller, column 0 is printed as one apartment
            ' line and column 2 is added to the total. Two apartments at 120 and 95,50 give
            ' 215,50.
            For Each row As DataRow In dtServicekosten.Rows
                If row(1) = ComboBox1.Text Then
                    ' servicekosten optellen over appartementen
                    totaalServicekosten = totaalServicekosten + row.Item(2)
                    appWord.Selection.TypeText(row.Item(0).ToString & vbCrLf)
                End If
            Next

            appWord.Selection.TypeText(vbCrLf)
            ' Decimal.ToString uses the current culture, so the decimal separator in the letter
            ' follows the system settings.
            Servicekosten = totaalServicekosten.ToString
            appWord.Selection.TypeText("De actuele begroting is door de Vereniging van Eigenaars " & _
                                       "goedgekeurd op " & DatumBegrotingOK & vbCrLf)
            appWord.Selection.TypeText("Op basis van deze begroting zijn de maandelijks verschuldigde verenigings bijdragen" & vbCrLf)
            appWord.Selection.TypeText("vastgesteld. Voor de, op deze overdracht van toepassing zijnde, appartementen is dit" & vbCrLf)
            ' DatumStart, worked out above from the transfer date, is the date from which the
            ' buyer is charged.
            appWord.Selection.TypeText("een bedrag van € " & Servicekosten & " per maand. " & _
                                       "Met ingang van " & DatumStart & vbCrLf)
            appWord.Selection.TypeText("zal de koper belast worden met deze bijdrage aan de vereniging." & vbCrLf)
            appWord.Selection.TypeText("Deze bijdrage is exclusief eventuele andere voorschotten." & vbCrLf & vbCrLf)
            ' When there are arrears, the amount is followed by the association's bank details
            ' from BankVve, BankTnv and BankPlaats. Otherwise only a two-line no-arrears statement
            ' is typed.
            If OpenSaldo <> "" Then
                appWord.Selection.TypeText("Uit de administratie van de VvE blijkt dat de verkoper momenteel een" & vbCrLf)
                appWord.Selection.TypeText("betalingsachterstand m.b.t. de maandelijkse service bijdrage vertoont van: € " & OpenSaldo & vbCrLf)
                appWord.Selection.TypeText("Aan u het vriendelijke verzoek om dit bedrag te betrekken in uw afrekening." & vbCrLf)
                appWord.Selection.TypeText("Af te rekenen bedragen dient u te storten op IBAN: " & BankVve & vbCrLf)
                appWord.Selection.TypeText("t.n.v. " & BankTnv & " te " & BankPlaats & "." & vbCrLf & vbCrLf)
            Else
                appWord.Selection.TypeText("De administratie van de VvE geeft aan dat de verkoper momenteel" & vbCrLf)
                appWord.Selection.TypeText("geen betalingsachterstand heeft." & vbCrLf)
            End If

            ' Reserve is printed as it stands, and the seller's share is the AandeelReserve value
            ' found by the breukdeelPE loop.
            appWord.Selection.TypeText("Momenteel bedraagt de omvang van het reservefonds € " & Reserve & vbCrLf)
            appWord.Selection.TypeText("Het aandeel hierin voor genoemde appartementsrechten bedraagt " & AandeelReserve & vbCrLf & vbCrLf)

            appWord.Selection.TypeText("Wij vertrouwen erop u hiermee voldoende te hebben geïnformeerd." & vbCrLf & vbCrLf)
            ' Afsluiting ...........................................................
            appWord.Selection.TypeText(Afsluiting)
            ' As in brief7, Word is made visible only after the closing text has been typed.
            appWord.Visible = True

        Catch ex As Exception
            ' The same error handling as brief7: it reports the error number and message, then
            ' closes the unsaved Word instance.
            MsgBox("Fout: brief8 - " & Err.Number)
            MsgBox(ex.Message)
            If appWord IsNot Nothing Then appWord.Quit(SaveChanges:=False)
        End Try
    End Sub

End Class
