''' <summary>
''' Keeps a copy of each .sdf database file inside the AppData\Data folder under the program's
''' start-up path, and copies it back to restore. It also copies whole folders to and from an
''' external backup location. Each backup call has a matching restore call that uses the same file
''' names with the source and destination swapped. When a copy fails, the error is shown in message
''' boxes and the shared flag bu_ok is cleared. Get_Data and Put_Data each fix one of the two shared
''' folder fields and read the other, which the caller must have set beforehand.
''' </summary>
Module ModuleBackUp
    ''' <summary>
    ''' Starts as True. Any failed backup or restore function sets it to False, and nothing in this
    ''' module sets it back to True.
    ''' </summary>
    Public bu_ok As Boolean = True
    ''' <summary>
    ''' The source folder for Get_Data. Put_Data overwrites it with the local data folder, so it
    ''' must be set again before the next Get_Data.
    ''' </summary>
    Public BronBackupDir As String
    ''' <summary>
    ''' The destination folder for Put_Data. Get_Data overwrites it with the local data folder.
    ''' </summary>
    Public TargetBackupDir As String

    ''' <summary>
    ''' Copies the database of FormMain.boekjaar to the single file buboekjaar.sdf. For example, a
    ''' boekjaar of "AB" copies AB.sdf, and each call overwrites whatever backup was there before.
    ''' </summary>
    Public Function backup_boekjaar() As Boolean
        Dim source As String
        Dim destination As String
        Try
            'backup boekjaar nu
            source = (Application.StartupPath & "\AppData\Data\" & FormMain.boekjaar & ".sdf")
            destination = (Application.StartupPath & "\AppData\Data\" & "buboekjaar.sdf")
            ' If the source file is missing, nothing is copied and bu_ok is left unchanged.
            If System.IO.File.Exists(source) = True Then
                System.IO.File.Copy(source, destination, True)
            End If

        Catch myException As Exception
            MsgBox("Fout: Backup boekjaar.sdf" & " - " & Err.Number)
            bu_ok = False 'alles ongedaan maken
            MsgBox(myException.Message)
        End Try
    End Function

    ''' <summary>
    ''' Works like backup_boekjaar, but uses actiefboekjaar and puts that value in the backup name.
    ''' Backups of different years therefore sit side by side, for example "AB" gives buboekjaar +
    ''' AB + .sdf.
    ''' </summary>
    Public Function backup_actiefboekjaar() As Boolean
        Dim source As String
        Dim destination As String
        Try
            'backup boekjaar nu
            source = (Application.StartupPath & "\AppData\Data\" & actiefboekjaar & ".sdf")
            destination = (Application.StartupPath & "\AppData\Data\" & "buboekjaar" & actiefboekjaar & ".sdf")
            If System.IO.File.Exists(source) = True Then
                System.IO.File.Copy(source, destination, True)
            End If
        Catch myException As Exception
            MsgBox("Fout: Backup boekjaar.sdf" & " - " & Err.Number)
            bu_ok = False 'alles ongedaan maken
            MsgBox(myException.Message)
        End Try
    End Function
    ''' <summary>
    ''' Reverses backup_boekjaar. It overwrites the live database of FormMain.boekjaar with
    ''' buboekjaar.sdf, whichever year that backup was made from.
    ''' </summary>
    Public Function herstel_boekjaar() As Boolean
        Dim source As String
        Dim destination As String
        Try
            'herstel boekjaar nu
            source = (Application.StartupPath & "\AppData\Data\" & "buboekjaar.sdf")
            destination = (Application.StartupPath & "\AppData\Data\" & FormMain.boekjaar & ".sdf")
            If System.IO.File.Exists(source) = True Then
                System.IO.File.Copy(source, destination, True)
            End If

        Catch myException As Exception
            MsgBox("Fout: Herstel boekjaar.sdf" & " -" & Err.Number)
            bu_ok = False 'alles ongedaan maken
            MsgBox(myException.Message)
        End Try
    End Function

    ''' <summary>
    ''' Reverses backup_actiefboekjaar. The backup is found only when actiefboekjaar has the same
    ''' value it had when the backup was made.
    ''' </summary>
    Public Function herstel_actiefboekjaar() As Boolean
        Dim source As String
        Dim destination As String
        Try
            'herstel boekjaar nu
            source = (Application.StartupPath & "\AppData\Data\" & "buboekjaar" & actiefboekjaar & ".sdf")
            destination = (Application.StartupPath & "\AppData\Data\" & actiefboekjaar & ".sdf")
            If System.IO.File.Exists(source) = True Then
                System.IO.File.Copy(source, destination, True)
            End If

        Catch myException As Exception
            MsgBox("Fout: Herstel boekjaar.sdf" & " -" & Err.Number)
            bu_ok = False 'alles ongedaan maken
            MsgBox(myException.Message)
        End Try
    End Function

    'Vve module
    Public Function backup_vve() As Boolean
        Dim source As String
        Dim destination As String
        Try
            'backup VvE nu
            source = (Application.StartupPath & "\AppData\Data\" & "VVE.sdf")
            destination = (Application.StartupPath & "\AppData\Data\" & "buVVE.sdf")
            If System.IO.File.Exists(source) = True Then
                System.IO.File.Copy(source, destination, True)
            End If
        Catch myException As Exception
            MsgBox("Fout: Backup VvE.sdf" & " - " & Err.Number)
            bu_ok = False 'alles ongedaan maken
            MsgBox(myException.Message)
        End Try
    End Function

    Public Function herstel_vve() As Boolean
        Dim source As String
        Dim destination As String
        Try
            'herstel VvE nu
            source = (Application.StartupPath & "\AppData\Data\" & "buVVE.sdf")
            destination = (Application.StartupPath & "\AppData\Data\" & "VVE.sdf")
            If System.IO.File.Exists(source) = True Then
                System.IO.File.Copy(source, destination, True)
            End If
        Catch myException As Exception
            MsgBox("Fout: Herstel VvE.sdf" & " - " & Err.Number)
            bu_ok = False 'alles ongedaan maken
            MsgBox(myException.Message)
        End Try
    End Function

    ''' <summary>
    ''' Pulls every file directly inside BronBackupDir into the local data folder, overwriting files
    ''' with the same name. Subfolders are not copied.
    ''' </summary>
    Public Sub Get_Data()
        TargetBackupDir = Application.StartupPath & "\AppData\Data\"
        Try
            Dim MyFiles() As String
            Dim MyFile As String, _
                MyFileOnly As String
            ' If BronBackupDir was never set, the resulting exception is neither of the caught
            ' types, so it is passed on to the caller.
            MyFiles = System.IO.Directory.GetFiles(BronBackupDir, "*.*")
            For Each MyFile In MyFiles
                MyFileOnly = System.IO.Path.GetFileName(MyFile)
                ' Only the file name is kept, so each file lands under the same name in the target
                ' folder.
                System.IO.File.Copy(System.IO.Path.Combine(BronBackupDir, MyFileOnly), _
                                    System.IO.Path.Combine(TargetBackupDir, MyFileOnly), True)
            Next
        Catch ex As System.IO.DirectoryNotFoundException
            MsgBox("Kan de bestanden niet vinden! Controleer de verbinding naar de bron en doel map.")
        Catch ex As System.IO.IOException
            MsgBox("Fout: Backup/Restore" & " - " & Err.Number)
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Mirrors Get_Data. It pushes the local data files to TargetBackupDir, which must already have
    ''' been set, for example by Get_Data or by the caller.
    ''' </summary>
    Public Sub Put_Data()
        BronBackupDir = Application.StartupPath & "\AppData\Data\"
        Try
            Dim MyFiles() As String
            Dim MyFile As String, _
                MyFileOnly As String
            MyFiles = System.IO.Directory.GetFiles(BronBackupDir, "*.*")
            For Each MyFile In MyFiles
                MyFileOnly = System.IO.Path.GetFileName(MyFile)
                System.IO.File.Copy(System.IO.Path.Combine(BronBackupDir, MyFileOnly), _
                                    System.IO.Path.Combine(TargetBackupDir, MyFileOnly), True)
            Next
        Catch ex As System.IO.DirectoryNotFoundException
            MsgBox("Kan de bestanden niet vinden! Controleer de verbinding naar de bron en doel map.")
        Catch ex As System.IO.IOException
            MsgBox("Fout: Backup/Restore" & " - " & Err.Number)
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Copies Src recursively into Dest and returns True when every entry has been copied. After
    ''' any exception it shows the message and falls off the end, so it returns the default False.
    ''' </summary>
    Public Function CopyDirectory(ByVal Src As String, ByVal Dest As String, _
          Optional ByVal bQuiet As Boolean = False) As Boolean
        Dim MapItem As String
        Dim ListItem As String()

        Try
            ' Throwing here sends a missing source to the same message boxes as other errors.
            If Not System.IO.Directory.Exists(Src) Then
                Throw New System.IO.DirectoryNotFoundException("De map " & Src & " bestaat niet.")
            End If
            ' Adds a trailing separator so file names can be appended directly, for example
            ' D:\Backup becomes D:\Backup\. An empty Dest makes Substring throw, and that is
            ' caught below.
            If Dest.Substring(Dest.Length - 1, 1) <> System.IO.Path.DirectorySeparatorChar Then
                Dest += System.IO.Path.DirectorySeparatorChar
            End If
            If Not System.IO.Directory.Exists(Dest) Then
                System.IO.Directory.CreateDirectory(Dest)
            End If

            ListItem = System.IO.Directory.GetFileSystemEntries(Src)
            For Each MapItem In ListItem

                If System.IO.Directory.Exists(MapItem) Then
                    ' Subfolders are copied recursively with bQuiet set to True. A nested failure,
                    ' already reported inside the recursive call, stops the whole copy.
                    If Not CopyDirectory(MapItem, Dest & System.IO.Path.GetFileName(MapItem), True) Then Return False
                Else
                    System.IO.File.Copy(MapItem, Dest & System.IO.Path.GetFileName(MapItem), True)
                End If
            Next

            Return True
        Catch ex As Exception

            MsgBox("Fout: Backup/Restore" & " - " & Err.Number)
            MsgBox(ex.Message)
        End Try

    End Function

End Module
