Imports System.Data.SqlServerCe
''' <summary>
''' Opens SQL Server Compact database files in the AppData\Data folder under the program's start
''' folder: one fixed file, VVE.sdf, through connVVE, and a file named after a year number through
''' connBoekjaar. Each function sets the connection string and opens the connection, returning True,
''' or shows three message boxes and returns False. The four year functions differ only in where the
''' year comes from, and each writes it into the shared boekjaar first, so callers can read boekjaar
''' afterwards to see which file was opened.
''' </summary>
Module ModuleConnectDB
    ''' <summary>
    ''' Must be set before GetConnectionSelectedBoekjaar is called, because that function uses it as
    ''' the file name.
    ''' </summary>
    Public actiefboekjaar As String
    ''' <summary>
    ''' This initializer reads the main form's year once, when the module is first used; every year
    ''' function overwrites it later.
    ''' </summary>
    Public boekjaar As String = FormMain.boekjaar
    Public connVVE As New SqlCeConnection
    Public connBoekjaar As New SqlCeConnection

    Public Function GetConnectionVVE() As Boolean

        ' ConnectionString cannot be changed while the connection is open, so connVVE must be
        ' closed before this runs again. ModuleLicenceCheck does this in its Finally blocks.
        connVVE.ConnectionString = "Data Source=" & Application.StartupPath & "\AppData\Data\VVE.sdf"
        Try
            connVVE.Open()
            Return True

        Catch ex As Exception
            ' Assigning to the function name sets the return value, so False is returned after the
            ' message boxes.
            GetConnectionVVE = False
            MsgBox("Er kan geen verbinding met het bestand 'VVE.sdf' gemaakt worden!")
            MsgBox("Fout: " & Err.Number)
            MsgBox(ex.Message)
        End Try
    End Function
    Public Function GetConnectionBoekjaar() As Boolean
        boekjaar = FormMain.boekjaar
        connBoekjaar.ConnectionString = "Data Source=" & Application.StartupPath & "\AppData\Data\" & boekjaar & ".sdf"
        Try
            connBoekjaar.Open()
            Return True

        Catch ex As Exception
            GetConnectionBoekjaar = False
            MsgBox("Er kan geen verbinding met het bestand " & boekjaar & ".sdf gemaakt worden!")
            MsgBox("Fout: " & Err.Number)
            MsgBox(ex.Message)
        End Try
    End Function
    Public Function GetConnectionVorigBoekjaar() As Boolean

        ' The main form's year is converted to a number and reduced by one, so a year N opens
        ' N-1.sdf.
        boekjaar = FormMain.boekjaar - 1

        connBoekjaar.ConnectionString = "Data Source=" & Application.StartupPath & "\AppData\Data\" & boekjaar & ".sdf"
        Try
            connBoekjaar.Open()
            Return True

        Catch ex As Exception
            GetConnectionVorigBoekjaar = False
            MsgBox("Er kan geen verbinding met het bestand " & boekjaar & ".sdf gemaakt worden!")
            MsgBox("Fout: " & Err.Number)
            MsgBox(ex.Message)
        End Try
    End Function
    Public Function GetConnectionNieuwBoekjaar() As Boolean
        ' The spinner's numeric value becomes the file name, so a year can be opened that the main
        ' form has not selected yet.
        boekjaar = DialogBoekjaar.NumericUpDownBoekjaar.Value
        connBoekjaar.ConnectionString = "Data Source=" & Application.StartupPath & "\AppData\Data\" & boekjaar & ".sdf"
        Try
            connBoekjaar.Open()
            Return True

        Catch ex As Exception
            GetConnectionNieuwBoekjaar = False
            MsgBox("Er kan geen verbinding met het bestand " & boekjaar & ".sdf gemaakt worden!")
            MsgBox("Fout: " & Err.Number)
            MsgBox(ex.Message)
        End Try
    End Function
    Public Function GetConnectionSelectedBoekjaar() As Boolean

        boekjaar = actiefboekjaar

        connBoekjaar.ConnectionString = "Data Source=" & Application.StartupPath & "\AppData\Data\" & boekjaar & ".sdf"
        Try
            connBoekjaar.Open()
            Return True

        Catch ex As Exception
            GetConnectionSelectedBoekjaar = False
            MsgBox("Er kan geen verbinding met het bestand " & boekjaar & ".sdf gemaakt worden!")
            MsgBox("Fout: " & Err.Number)
            MsgBox(ex.Message)
        End Try
    End Function

End Module
