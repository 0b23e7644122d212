Imports System.Collections.Concurrent
Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program's code on one STA thread (default instances live per thread) and answers the
''' message boxes it shows: each text is kept in Messages, each box is answered with the next of
''' Answers, or with its first button when none is queued. Handler, when set, gets each other
''' modal form of the program that opens, so a test can fill it and close it.
''' </summary>
Public Module Ui
    Public ReadOnly Messages As New List(Of String)
    Public ReadOnly Answers As New Queue(Of DialogResult)
    Public Handler As Action(Of Form)
    Private ReadOnly work As New BlockingCollection(Of Action)
    Private uiThread As Thread
    Private ReadOnly handled As New HashSet(Of Form)

    Public Sub Run(ByVal body As Action)
        If uiThread Is Nothing Then
            uiThread = New Thread(AddressOf Pump)
            uiThread.SetApartmentState(ApartmentState.STA)
            uiThread.IsBackground = True
            uiThread.Start()
        End If
        Dim failure As Exception = Nothing
        Dim done As New ManualResetEventSlim
        work.Add(Sub()
                     Try
                         body()
                     Catch ex As Exception
                         failure = ex
                     Finally
                         done.Set()
                     End Try
                 End Sub)
        If Not done.Wait(TimeSpan.FromSeconds(180)) Then Throw New TimeoutException("The program did not return: " & String.Join(" | ", Messages))
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    Private Sub Pump()
        Dim timer As New System.Windows.Forms.Timer With {.Interval = 40}
        AddHandler timer.Tick, AddressOf Answer
        timer.Start()
        For Each action In work.GetConsumingEnumerable()
            action()
            Application.DoEvents()
        Next
    End Sub

    Private Sub Answer(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Not f.Visible OrElse Not f.Modal Then Continue For
            If f.GetType().Name = "MessageBoxForm" Then
                Dim text = CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f))
                Messages.Add(text)
                Dim buttons = CType(f.GetType().GetField("msgbox_buttons", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), MessageBoxButtons)
                If Answers.Count > 0 Then
                    f.DialogResult = Answers.Dequeue()
                ElseIf buttons = MessageBoxButtons.YesNo OrElse buttons = MessageBoxButtons.YesNoCancel Then
                    f.DialogResult = DialogResult.Yes
                Else
                    f.DialogResult = DialogResult.OK
                End If
            ElseIf Handler IsNot Nothing AndAlso Not handled.Contains(f) Then
                handled.Add(f)
                Handler(f)
                handled.Remove(f)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Fresh data files for a test, made from the program's own schema scripts, and the program's
    ''' shared state set back as at a start.
    ''' </summary>
    Public Sub FreshData()
        Dim app = Application.StartupPath & "/AppData/"
        For Each folder In {"Data", "DataNieuw"}
            If IO.Directory.Exists(app & folder) Then IO.Directory.Delete(app & folder, True)
            IO.Directory.CreateDirectory(app & folder)
        Next
        Sql(app & "Data/VVE.sdf", IO.File.ReadAllText(app & "VVE.sql"))
        Sql(app & "DataNieuw/Boekjaar.sdf", IO.File.ReadAllText(app & "Boekjaar.sql"))
        For Each f In IO.Directory.GetFiles(IO.Path.GetTempPath(), "Word-*.txt")
            IO.File.Delete(f)
        Next
        Messages.Clear()
        Answers.Clear()
        Handler = Nothing
        CloseScreens()
        Run(Sub()
                ModuleQueries.querie_ok = True
                ModuleBackUp.bu_ok = True
            End Sub)
    End Sub

    ''' <summary>
    ''' Disposes every screen and the program's default instances, so none is left for the
    ''' finalizer, which under Mono can fail the process at exit.
    ''' </summary>
    Public Sub CloseScreens()
        Run(Sub()
                For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                    f.Dispose()
                Next
                For Each p In GetType(WindowsApplication1.My.MyProject.MyForms).GetFields(BindingFlags.Public Or BindingFlags.Instance)
                    If Not GetType(Form).IsAssignableFrom(p.FieldType) Then Continue For
                    Dim f = CType(p.GetValue(WindowsApplication1.My.MyProject.Forms), Form)
                    If f IsNot Nothing Then f.Dispose()
                    p.SetValue(WindowsApplication1.My.MyProject.Forms, Nothing)
                Next
            End Sub)
    End Sub

    ''' <summary>
    ''' Runs SQL on a data file, for what a test sets up or reads back.
    ''' </summary>
    Public Function Sql(ByVal file As String, ByVal text As String) As DataTable
        Dim table As New DataTable
        Using conn As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & file & ";Pooling=False")
            conn.Open()
            Using cmd As New Mono.Data.Sqlite.SqliteCommand(text, conn)
                table.Load(cmd.ExecuteReader())
            End Using
        End Using
        Return table
    End Function

    ''' <summary>
    ''' A user's click on a cell of a grid's row (by default its first shown cell), through the
    ''' grid's own mouse handling (a click on a row header raises nothing under Mono).
    ''' </summary>
    Public Sub ClickCell(ByVal grid As DataGridView, ByVal row As Integer, Optional ByVal column As Integer = -1)
        If Not grid.Rows(row).Displayed Then grid.FirstDisplayedScrollingRowIndex = row
        If column < 0 Then column = grid.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).First().Index
        Dim cell = grid.GetCellDisplayRectangle(column, row, False)
        Dim click As New MouseEventArgs(MouseButtons.Left, 1, cell.X + cell.Width \ 2, cell.Y + cell.Height \ 2, 0)
        For Each name In {"OnMouseDown", "OnMouseUp", "OnMouseClick"}
            GetType(DataGridView).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grid, {click})
        Next
    End Sub

    ''' <summary>The arrow key Down on a grid, through its own key handling: it moves the current row without a click.</summary>
    Public Sub ArrowDown(ByVal grid As DataGridView)
        GetType(DataGridView).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grid, {New KeyEventArgs(Keys.Down)})
    End Sub

    ''' <summary>
    ''' The program's default instances, on the thread that asks (the one Run uses).
    ''' </summary>
    Friend ReadOnly Property Program As WindowsApplication1.My.MyProject.MyForms
        Get
            Return WindowsApplication1.My.MyProject.Forms
        End Get
    End Property

    ''' <summary>
    ''' The texts of the documents the Word stand-in wrote since FreshData, oldest first.
    ''' </summary>
    Public Function WordTexts() As String()
        Return IO.Directory.GetFiles(IO.Path.GetTempPath(), "Word-*.txt").OrderBy(Function(f) IO.File.GetLastWriteTimeUtc(f)).ThenBy(Function(f) f).Select(Function(f) IO.File.ReadAllText(f)).ToArray()
    End Function

    Public Function Year(ByVal jaar As String, ByVal text As String) As DataTable
        Return Sql(Application.StartupPath & "/AppData/Data/" & jaar & ".sdf", text)
    End Function

    Public Function Vve(ByVal text As String) As DataTable
        Return Sql(Application.StartupPath & "/AppData/Data/VVE.sdf", text)
    End Function
End Module
