' Stand-in for Word automation (Microsoft.Office.Interop.Word): Word is a host program that can't be
' had here. It offers only the members the program calls. Each document keeps the text typed into
' it; when the application is made visible, each document's text is written to a file
' Word-<number>.txt in the temp folder, so that what a letter or report says can be read.
' A page break is written as a form feed character. Running holds each instance until it is
' quit, so that one left running hidden can be seen.
Imports System.IO
Imports System.Runtime.InteropServices

Namespace Microsoft.Office.Interop.Word

    Public Enum WdBreakType
        wdPageBreak = 7
    End Enum

    Public Enum WdParagraphAlignment
        wdAlignParagraphLeft = 0
        wdAlignParagraphCenter = 1
        wdAlignParagraphRight = 2
    End Enum

    <ProgId("Word.Application")>
    Public Class Application
        Private _visible As Boolean
        Private Shared counter As Integer
        Public ReadOnly Property Documents As New Documents(Me)
        Public ReadOnly Property Selection As New Selection(Me)
        Friend ActiveDocument As Document
        Public Shared ReadOnly Running As New List(Of Application)

        Public Sub New()
            Running.Add(Me)
        End Sub

        Public Sub Quit(Optional SaveChanges As Object = Nothing)
            Running.Remove(Me)
        End Sub

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                If value Then
                    For Each doc In Documents.All
                        counter += 1
                        File.WriteAllText(Path.Combine(Path.GetTempPath(), "Word-" & DateTime.Now.Ticks & "-" & counter & ".txt"), doc.Text.ToString())
                    Next
                End If
            End Set
        End Property
    End Class

    Public Class Documents
        Private ReadOnly _application As Application
        Friend ReadOnly All As New List(Of Document)

        Friend Sub New(application As Application)
            _application = application
        End Sub

        Public Function Add() As Document
            Dim doc As New Document(_application)
            All.Add(doc)
            _application.ActiveDocument = doc
            Return doc
        End Function
    End Class

    Public Class Document
        Private ReadOnly _application As Application
        Friend ReadOnly Text As New Text.StringBuilder

        Friend Sub New(application As Application)
            _application = application
        End Sub

        Public Sub Activate()
            _application.ActiveDocument = Me
        End Sub
    End Class

    Public Class Selection
        Private ReadOnly _application As Application
        Public ReadOnly Property Font As New Font
        Public ReadOnly Property ParagraphFormat As New ParagraphFormat
        Public ReadOnly Property InlineShapes As New InlineShapes

        Friend Sub New(application As Application)
            _application = application
        End Sub

        Public Sub TypeText(text As String)
            If _application.ActiveDocument Is Nothing Then _application.Documents.Add()
            _application.ActiveDocument.Text.Append(text)
        End Sub

        Public Sub InsertBreak(Optional Type As Object = WdBreakType.wdPageBreak)
            TypeText(ChrW(12))
        End Sub
    End Class

    Public Class Font
        Public Property Name As String
        Public Property Size As Single
    End Class

    Public Class ParagraphFormat
        Public Property Alignment As WdParagraphAlignment
    End Class

    Public Class InlineShapes
        ' The picture itself is not kept: only text is. A missing file fails, as in Word.
        Public Function AddPicture(fileName As String) As Object
            If Not File.Exists(fileName) Then Throw New FileNotFoundException("Het bestand is niet gevonden.", fileName)
            Return Nothing
        End Function
    End Class

    Public Class Table
    End Class

End Namespace
