' Builds owners' association letters in Microsoft Word through Office Interop, one routine per
' letter template, picked by the button handler from the selected template text. Each routine
' starts its own Word instance and adds a blank document with Verdana 9 and left alignment. It
' then types the whole letter at the selection cursor, so text order equals page order. The
' invitation and minutes letters loop over every row of dtEigenaren, with page breaks between
' recipients; the free-format letter writes once for the relation chosen in ComboBox1. Word only
' becomes visible after all text is typed; on any exception it is quit without saving.
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Word
Imports System.Data.SqlServerCe

Partial Public Class FormCorrespondentie
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Relation rows are read by column position: 52 is matched against ComboBox1's text, 53 to 55
    ''' feed the names and salutation, 5 to 7 the address lines, and 8 the group name in brief14.
    ''' </summary>
    Dim dtRelaties As DataTable
    ''' <summary>
    ''' Only the first row's column 7 is read, by brief11 after get_vergadering has run; an empty
    ''' table makes that read throw inside the loop.
    ''' </summary>
    Dim dtVergadering As DataTable
    ''' <summary>
    ''' Its text is compared literally in ButtonMaakbrief_Click, so every case string must match an
    ''' entry exactly, punctuation included.
    ''' </summary>
    Friend WithEvents ComboBoxBriefmodellen As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents MaskedTextBox3 As System.Windows.Forms.MaskedTextBox
    ''' <summary>
    ''' These location and time values are set and read within one brief11 call, and each run
    ''' overwrites them.
    ''' </summary>
    Dim AanvangVergadering As String
    Dim NaamLocatie As String
    Dim AdresLocatie As String
    Dim PCWLocatie As String
    Dim DatumVragen As String


    ''' <summary>
    ''' Writes, for each owner, an invitation letter followed on a new page by a proxy form, all in
    ''' one Word document.
    ''' </summary>
    Private Sub brief11()
        Dim appWord As Microsoft.Office.Interop.Word.Application = Nothing
        Try
            Dim DatumCv As Date
            Dim TelEigenaren As Integer
            Dim docWord As Microsoft.Office.Interop.Word.Document

            '11. Uitnodiging vergadering + Volmacht.
            DatumVragen = MaskedTextBox3.Text
            NaamLocatie = ComboBox1.Text
            ' Must run before the loop, because every letter reads dtVergadering.Rows(0)(7) for
            ' the meeting place.
            get_vergadering()
            ' Every relation whose column 52 equals the chosen location is checked and the last
            ' match wins. With no match, AdresLocatie and PCWLocatie stay empty.
            AdresLocatie = "" : PCWLocatie = ""
            For Each row As DataRow In dtRelaties.Rows
                If row(52).ToString = ComboBox1.Text Then
                    AdresLocatie = row(5)
                    PCWLocatie = row(6) & row(7)
                End If
            Next
            Bijlagen = TextBox7.Text
            AanvangVergadering = TextBox2.Text
            ' The text is converted to a Date under the current culture; unparsable or incomplete
            ' mask text throws here and ends in the Catch before Word is started.
            DatumCv = FormatDateTime(MaskedTextBox1.Text, DateFormat.GeneralDate)
            ' Yields the full weekday name, a two-digit day, the full month name and a four-digit
            ' year, in the current culture's language.
            DatumVergadering = Format(DatumCv, "dddd dd MMMM yyyy")
            ' With zero owners the loop body never runs, and Word still opens showing an empty
            ' document.
            TelEigenaren = dtEigenaren.Rows.Count
            Afsluiting = TextBoxAfsluiting.Text

            'maak verbinding met WORD, voeg een document toe aan WORD en geef het document alle focus
            appWord = CreateObject("Word.Application")
            docWord = appWord.Documents.Add
            docWord.Activate()
            'STANDAARD FONT INSTELLEN en uitlijning links.
            appWord.Selection.Font.Name = "Verdana"
            appWord.Selection.Font.Size = 9
            ' Zero is the left-alignment value of Word's paragraph alignment enumeration.
            appWord.Selection.ParagraphFormat.Alignment = 0

            ' Each iteration reloads the recipient fields from row i, so nothing carries over
            ' between owners.
            For i As Integer = 0 To TelEigenaren - 1
                NaamAan1 = dtEigenaren.Rows(i)(53)
                NaamAan2 = dtEigenaren.Rows(i)(54)
                Aanhef = dtEigenaren.Rows(i)(55)
                AdresAan = dtEigenaren.Rows(i)(5)
                PCWAan = dtEigenaren.Rows(i)(6) & " " & dtEigenaren.Rows(i)(7)

                ' The logo is inserted at the cursor for every owner; a missing file throws and
                ' aborts the whole batch, quitting Word.
                If CheckBox1.Checked = True Then 'logo toevoegen
                    appWord.Selection.InlineShapes.AddPicture(System.Windows.Forms.Application.StartupPath & "\AppData\Data\Logo.jpg")
                End If
                appWord.Selection.TypeText(vbCrLf & vbCrLf & vbCrLf & vbCrLf & vbCrLf)   '5 lege regels
                ' A second name turns the address block into two lines joined by "en"; otherwise
                ' only the first name appears.
                If NaamAan2 <> "" Then
                    appWord.Selection.TypeText(NaamAan1 & " en " & vbCrLf)
                    appWord.Selection.TypeText(NaamAan2 & vbCrLf)
                Else
                    appWord.Selection.TypeText(NaamAan1 & vbCrLf)
                End If
                appWord.Selection.TypeText(AdresAan & vbCrLf)
                appWord.Selection.TypeText(PCWAan & vbCrLf & vbCrLf & vbCrLf)
                appWord.Selection.TypeText("Betreft: Uitnodiging vergadering" & vbCrLf)
                appWord.Selection.TypeText(AkteNaamVve & vbCrLf & vbCrLf)
                appWord.Selection.TypeText(PlaatsVan & ", " & DatumBrief & vbCrLf & vbCrLf)
                appWord.Selection.TypeText("Geachte " & Aanhef & "," & vbCrLf & vbCrLf)
                appWord.Selection.TypeText("Graag nodigen wij u uit voor het bijwonen van een jaarvergadering van de" & vbCrLf)
                appWord.Selection.TypeText("hierboven genoemde Vereniging van Eigenaars." & vbCrLf & vbCrLf)
                appWord.Selection.TypeText("De vergadering zal worden gehouden op " & DatumVergadering & _
                                                ", aanvang " & AanvangVergadering & " uur," & vbCrLf)
                ' Combines the chosen location name, the address from the matched relation, and
                ' the place taken from the first meeting row.
                appWord.Selection.TypeText("in " & NaamLocatie & ", " & _
                                                AdresLocatie & " te " & dtVergadering.Rows(0)(7) & "." & vbCrLf & vbCrLf)
                appWord.Selection.TypeText("Om tijdens de Algemene Leden Vergadering zoveel mogelijk vragen vanuit uw kant" & vbCrLf)
                appWord.Selection.TypeText("te kunnen beantwoorden, verzoeken wij u vriendelijk om" & vbCrLf)
                appWord.Selection.TypeText("uw vragen, betreffende de Vereniging van eigenaars," & vbCrLf)
                appWord.Selection.TypeText("vooraf schriftelijk in te dienen tot uiterlijk " & DatumVragen & " bij" & vbCrLf)
                appWord.Selection.TypeText("de secretaris. U kunt ook mailen naar " & EmailVve & vbCrLf & vbCrLf)
                appWord.Selection.TypeText("Het bestuur wijst u op de mogelijkheid gebruik te maken van ingesloten volmacht," & vbCrLf)
                appWord.Selection.TypeText("wanneer u onverhoopt niet in de gelegenheid bent de vergadering persoonlijk" & vbCrLf)
                appWord.Selection.TypeText("bij te wonen. Op deze manier laat u uw stem niet verloren gaan." & vbCrLf & vbCrLf)
                appWord.Selection.TypeText(Afsluiting & vbCrLf & vbCrLf & vbCrLf)
                appWord.Selection.TypeText(Bijlagen & ":" & vbCrLf)
                ' This break puts the proxy form on its own page directly after each owner's
                ' letter.
                appWord.Selection.InsertBreak(WdBreakType.wdPageBreak)
                appWord.Selection.TypeText(AkteNaamVve & vbCrLf & vbCrLf & vbCrLf)
                appWord.Selection.TypeText("V O L M A C H T" & vbCrLf & vbCrLf & vbCrLf)
                If NaamAan2 <> "" Then
                    appWord.Selection.TypeText("Hierbij geeft ondergetekende " & NaamAan1 & " en " & NaamAan2 & vbCrLf)
                Else
                    appWord.Selection.TypeText("Hierbij geeft ondergetekende " & NaamAan1 & vbCrLf)
                End If
                ' Uses column 7 alone here, while the address block above joins columns 6 and 7
                ' with a space.
                appWord.Selection.TypeText("wonende " & AdresAan & " te " & dtEigenaren.Rows(i)(7) & vbCrLf & vbCrLf)
                appWord.Selection.TypeText("volmacht aan _________________________________________" & vbCrLf & vbCrLf)
                appWord.Selection.TypeText("wonende       _________________________________________" & vbCrLf & vbCrLf)
                appWord.Selection.TypeText("te                 _________________________________________" & vbCrLf & vbCrLf)
                appWord.Selection.TypeText("om voor haar/hem de op " & DatumVergadering & " te houden vergadering" & vbCrLf)
                appWord.Selection.TypeText("van eigenaars van de hierboven genoemde 'Vereniging van Eigenaars bij te wonen," & vbCrLf)
                appWord.Selection.TypeText("daarin het woord te voeren en het stemrecht uit te oefenen." & vbCrLf & vbCrLf)
                appWord.Selection.TypeText("Plaats           _________________________________________" & vbCrLf & vbCrLf)
                appWord.Selection.TypeText("Datum          _________________________________________" & vbCrLf & vbCrLf & vbCrLf)
                appWord.Selection.TypeText("Handtekening:" & vbCrLf)
                ' Skipping the break after the last owner avoids a trailing blank page; with three
                ' owners, breaks follow only i = 0 and i = 1.
                If i <> TelEigenaren - 1 Then
                    appWord.Selection.InsertBreak(WdBreakType.wdPageBreak)
                End If
            Next

            'maak WORD zichtbaar
            appWord.Visible = True
        Catch ex As Exception
            ' Err.Number is filled from the caught exception, so the first box shows its numeric
            ' code and the second the message.
            MsgBox("Fout: brief11 - " & Err.Number)
            MsgBox(ex.Message)
            ' appWord is still Nothing if CreateObject itself failed; otherwise the half-written
            ' document is discarded without a save prompt.
            If appWord IsNot Nothing Then appWord.Quit(SaveChanges:=False)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Writes a one-page cover letter for the meeting minutes to every owner, using the same
    ''' recipient loop as brief11 but without location lookup or proxy page.
    ''' </summary>
    Private Sub brief13()
        Dim appWord As Microsoft.Office.Interop.Word.Application = Nothing
        Try
            Dim DatumCv As Date
            Dim TelEigenaren As Integer
            Dim docWord As Microsoft.Office.Interop.Word.Document

            '13. Begeleidend schrijven bij notulen.
            DatumCv = FormatDateTime(MaskedTextBox1.Text, DateFormat.GeneralDate)
            DatumVergadering = Format(DatumCv, "dddd dd MMMM yyyy")
            TelEigenaren = dtEigenaren.Rows.Count
            Afsluiting = TextBoxAfsluiting.Text

            'maak verbinding met WORD, voeg een document toe aan WORD en geef het document alle focus
            appWord = CreateObject("Word.Application")
            docWord = appWord.Documents.Add
            docWord.Activate()
            'STANDAARD FONT INSTELLEN en uitlijning links.
            appWord.Selection.Font.Name = "Verdana"
            appWord.Selection.Font.Size = 9
            appWord.Selection.ParagraphFormat.Alignment = 0

            ' Recipient fields come from row i only, so each letter reflects exactly one owner
            ' row.
            For i As Integer = 0 To TelEigenaren - 1
                NaamAan1 = dtEigenaren.Rows(i)(53)
                NaamAan2 = dtEigenaren.Rows(i)(54)
                Aanhef = dtEigenaren.Rows(i)(55)
                AdresAan = dtEigenaren.Rows(i)(5)
                PCWAan = dtEigenaren.Rows(i)(6) & " " & dtEigenaren.Rows(i)(7)

                ' Logo insertion repeats per letter, so every page-separated letter starts with
                ' it.
                If CheckBox1.Checked = True Then 'logo toevoegen
                    appWord.Selection.InlineShapes.AddPicture(System.Windows.Forms.Application.StartupPath & "\AppData\Data\Logo.jpg")
                End If
                appWord.Selection.TypeText(vbCrLf & vbCrLf & vbCrLf & vbCrLf & vbCrLf)   '5 lege regels
                If NaamAan2 <> "" Then
                    appWord.Selection.TypeText(NaamAan1 & " en" & vbCrLf)
                    appWord.Selection.TypeText(NaamAan2 & vbCrLf)
                Else
                    appWord.Selection.TypeText(NaamAan1 & vbCrLf)
                End If
                appWord.Selection.TypeText(AdresAan & vbCrLf)
                appWord.Selection.TypeText(PCWAan & vbCrLf & vbCrLf & vbCrLf)
                appWord.Selection.TypeText("Betreft: Notulen vergadering van eigenaars." & vbCrLf)
                appWord.Selection.TypeText(AkteNaamVve & vbCrLf & vbCrLf)
                appWord.Selection.TypeText(PlaatsVan & ", " & DatumBrief & vbCrLf & vbCrLf)
                appWord.Selection.TypeText("Geachte " & Aanhef & "," & vbCrLf & vbCrLf)
                appWord.Selection.TypeText("Hierbij treft u de notulen aan van de Algemene Ledenvergadering van de hierboven" & vbCrLf)
                appWord.Selection.TypeText("genoemde Vereniging van Eigenaars, gehouden op " & DatumVergadering & "." & vbCrLf & vbCrLf)
                appWord.Selection.TypeText("Wij vertrouwen erop u hiermee voldoende te hebben geïnformeerd." & vbCrLf & vbCrLf & vbCrLf)
                ' Nothing follows the closing text, unlike brief11, which adds an attachments
                ' line.
                appWord.Selection.TypeText(Afsluiting & vbCrLf)

                ' Breaks go between letters only, so N owners give N pages without a blank last
                ' page.
                If i <> TelEigenaren - 1 Then
                    appWord.Selection.InsertBreak(WdBreakType.wdPageBreak)
                End If
            Next

            'maak WORD zichtbaar
            appWord.Visible = True
        Catch ex As Exception
            ' Same two-box error report as brief11, naming this routine so the failing template
            ' can be told apart.
            MsgBox("Fout: brief13 - " & Err.Number)
            MsgBox(ex.Message)
            If appWord IsNot Nothing Then appWord.Quit(SaveChanges:=False)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Writes one letter with a placeholder body to the relation whose column 52 matches ComboBox1,
    ''' for the user to finish in Word.
    ''' </summary>
    Private Sub brief14()
        Dim appWord As Microsoft.Office.Interop.Word.Application = Nothing
        Try
            Dim docWord As Microsoft.Office.Interop.Word.Document
            Dim GroepsNaam As String

            '14. Standaard formele brief.
            appWord = CreateObject("Word.Application")
            docWord = appWord.Documents.Add
            docWord.Activate()
            'STANDAARD FONT INSTELLEN en uitlijning links.
            appWord.Selection.Font.Name = "Verdana"
            appWord.Selection.Font.Size = 9
            appWord.Selection.ParagraphFormat.Alignment = 0

            ' Stays empty without a match, which keeps the two-name address block from being
            ' chosen.
            GroepsNaam = ""

            ' The last matching relation wins. With no match, the name and address fields stay
            ' empty.
            NaamAan1 = "" : NaamAan2 = "" : Aanhef = "" : AdresAan = "" : PCWAan = ""
            For Each row As DataRow In dtRelaties.Rows
                If row(52).ToString = ComboBox1.Text Then
                    NaamAan1 = row(53)
                    NaamAan2 = row(54)
                    Aanhef = row(55)
                    AdresAan = row(5)
                    PCWAan = row(6) & " " & row(7)
                    ' Column 8 decides below whether both names are printed.
                    GroepsNaam = row(8)
                End If
            Next


            ' The closing is read from the form at each run, so edits in TextBoxAfsluiting apply
            ' to the next letter made.
            Afsluiting = TextBoxAfsluiting.Text

            If CheckBox1.Checked = True Then 'logo toevoegen
                appWord.Selection.InlineShapes.AddPicture(System.Windows.Forms.Application.StartupPath & "\AppData\Data\Logo.jpg")
            End If

            appWord.Selection.TypeText(vbCrLf & vbCrLf & vbCrLf & vbCrLf & vbCrLf)   '5 lege regels
            ' Both names appear only for a relation whose group is exactly "App. Eigenaar"; a
            ' second name in any other group is dropped and only NaamAan1 is printed.
            If NaamAan2 <> "" And GroepsNaam = "App. Eigenaar" Then
                appWord.Selection.TypeText(NaamAan1 & " en" & vbCrLf)
                appWord.Selection.TypeText(NaamAan2 & vbCrLf)
            Else
                appWord.Selection.TypeText(NaamAan1 & vbCrLf)
            End If
            appWord.Selection.TypeText(AdresAan & vbCrLf)
            appWord.Selection.TypeText(PCWAan & vbCrLf & vbCrLf & vbCrLf)
            appWord.Selection.TypeText("Betreft:" & vbCrLf)
            appWord.Selection.TypeText(AkteNaamVve & vbCrLf & vbCrLf)
            appWord.Selection.TypeText(PlaatsVan & ", " & DatumBrief & vbCrLf & vbCrLf)
            appWord.Selection.TypeText("Geachte " & Aanhef & "," & vbCrLf & vbCrLf)
            ' Placeholder line for the body, meant to be replaced by the user once Word is
            ' visible.
            appWord.Selection.TypeText("(Plaats hier uw eigen tekst)" & vbCrLf & vbCrLf & vbCrLf)
            appWord.Selection.TypeText("Wij vertrouwen erop u hiermee voldoende te hebben geïnformeerd." & vbCrLf & vbCrLf & vbCrLf)
            appWord.Selection.TypeText(Afsluiting & vbCrLf)

            'maak WORD zichtbaar
            appWord.Visible = True
        Catch ex As Exception
            MsgBox("Fout: brief14 - " & Err.Number)
            MsgBox(ex.Message)
            ' As in the other routines, any failure discards the document and closes Word rather
            ' than leaving a hidden instance running.
            If appWord IsNot Nothing Then appWord.Quit(SaveChanges:=False)
        End Try
    End Sub

    ''' <summary>
    ''' Picks the letter routine by the exact selected template text; an empty or unrecognised text
    ''' falls through to a prompt asking the user to choose a model.
    ''' </summary>
    Private Sub ButtonMaakbrief_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Select Case ComboBoxBriefmodellen.Text
            Case "Mededeling nieuwe periodieke bijdrage - aan eigenaars."
                brief1()
            Case "Mededeling eenmalige bijdrage - aan eigenaars."
                brief2()
            Case "Betalingsherinnering - aan eigenaar."
                brief3()
            Case "Aanmaning - aan eigenaar. (veertien dagen brief)"
                brief4()
            Case "Verzoek tot invordering - aan incassobureau."
                brief5()
            Case "Mededeling incassobureau ingeschakeld - aan eigenaar."
                brief6()
            Case "Overeenkomst betalingsregeling - aan eigenaar."
                brief7()
            Case "Informatie aan notaris i.v.m. eigendomsoverdracht."
                brief8()
            Case "Welkom aan nieuwe eigenaar."
                brief9()
            Case "Aandeel in reservefonds - aan eigenaars."
                brief10()
            Case "Uitnodiging + volmacht voor jaarvergadering - aan eigenaars."
                brief11()
            Case "Begeleidend schrijven bij notulen van jaarvergadering - aan eigenaars."
                brief13()
            Case "Standaard brief in vrij formaat."
                brief14()
            Case Else
                MsgBox("U hebt nog geen keuze gemaakt" & vbCrLf & "uit een van de brief modellen!")
        End Select
    End Sub

    ''' <summary>
    ''' Closing the form does not touch Word instances already made visible, since each routine
    ''' hands its document to the user.
    ''' </summary>
    Private Sub ButtonSluiten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

End Class
