''' <summary>
''' Checks a server-provided list of files against the installed copies, then downloads chosen files
''' into a staging folder and copies them over the installed ones. UpdatesAvailable parses the list
''' into tmpAvailableUpdates and keeps, in the shared AvailableUpdates, only entries whose local
''' file is missing or older. CheckImportance may then narrow that result to a single entry.
''' GetUpdate fetches one file by name into the Updates subfolder, and InstallUpdate backs up the
''' installed file and replaces it from there, so GetUpdate must run first for the same name. Each
''' method rebuilds the install root from the startup folder, and IsInsideFolder keeps file names
''' from resolving outside their base folder.
''' </summary>
Public Class clsUpdateCheck

    ''' <summary>
    ''' Holds one column per parsed record, with the eight fields in dimension 0; fields sit in the
    ''' first dimension because ReDim Preserve can only enlarge the last one. UpdatesAvailable
    ''' resets this array to Nothing before filling it.
    ''' </summary>
    Private tmpAvailableUpdates(,) As String = New String(7, 0) {}

    Public Function UpdatesAvailable(CN As String, Language As String, Version As String) As Boolean
        Dim objUpdate As New Update()
        Try
            ' Both arrays start as Nothing so the Get...Ubound helpers create a fresh first
            ' column; AvailableUpdates staying Nothing is what the final check reads as "no
            ' updates".
            tmpAvailableUpdates = Nothing
            AvailableUpdates = Nothing

            Dim myUpdateList As String = objUpdate.UpdateList(CN, Language, Version)
            If myUpdateList = "" Then Exit Function
            ' The list is a flat run of lines, eight per record: field 0 is the file name, 1 the
            ' version ("0" or empty if none), 3 a date, 4 a folder containing a "Root" token, and
            ' 6 a level.
            Dim aUpdates() As String = Split(myUpdateList, vbLf)
            Dim i As Integer
            ' Step 8 walks record by record; if the line count is not a multiple of eight, i + 7
            ' runs past the end and the exception goes to the Catch at the bottom.
            For i = 0 To aUpdates.GetUpperBound(0) Step 8
                ' Level "9" records are never offered as updates; instead their local copy is
                ' deleted if it lies under the install root, and any error doing so is ignored.
                If aUpdates(i + 6) = "9" Then
                    'Diese Dateien sollen nur zur Versionierung dienen, daher löschen wir sie an dieser Stelle einmal
                    Try
                        ' The install root is the startup folder with either product subfolder
                        ' stripped, then the current mode's folder re-added; e.g.
                        ' "C:\App\Reservationbook" becomes "C:\App" and then
                        ' "C:\App\Reservations\" when Standalone.
                        Dim strInstallFilePath As String = Application.StartupPath
                        strInstallFilePath = strInstallFilePath.Replace("\Reservations", "")
                        strInstallFilePath = strInstallFilePath.Replace("\Reservationbook", "")
                        If Standalone Then
                            strInstallFilePath &= "\Reservations\"
                        Else
                            strInstallFilePath &= "\Reservationbook\"
                        End If
                        ' Example: field 4 "Root\Data" with root "C:\App\Reservations\" gives
                        ' "C:\App\Reservations\\Data"; a backslash and the name are appended, and
                        ' the doubled backslash collapses to "C:\App\Reservations\Data\x.dll".
                        Dim strTmp As String = aUpdates(i + 4).Replace("Root", strInstallFilePath)
                        If strTmp.EndsWith("\") = False Then strTmp &= "\"
                        strTmp &= aUpdates(i)
                        strTmp = strTmp.Replace("\\", "\")
                        ' Only a file whose resolved path lies under the install root is deleted,
                        ' so ".." segments in the server path cannot reach outside it.
                        If IsInsideFolder(strInstallFilePath, strTmp) AndAlso System.IO.File.Exists(strTmp) Then System.IO.File.Delete(strTmp)
                    Catch
                    End Try
                    Continue For
                End If
                ' Each kept record lands in a new column whose index the helper returns.
                Dim n As Integer = GetTmpArrayUbound()
                tmpAvailableUpdates(0, n) = aUpdates(i)
                tmpAvailableUpdates(1, n) = aUpdates(i + 1)
                tmpAvailableUpdates(2, n) = aUpdates(i + 2)
                tmpAvailableUpdates(3, n) = aUpdates(i + 3)
                tmpAvailableUpdates(4, n) = aUpdates(i + 4)
                tmpAvailableUpdates(5, n) = aUpdates(i + 5)
                tmpAvailableUpdates(6, n) = aUpdates(i + 6)
                tmpAvailableUpdates(7, n) = aUpdates(i + 7)
            Next

            ' Reached when every record was level "9", so there is nothing to compare.
            If tmpAvailableUpdates Is Nothing Then Return False
            For i = 0 To tmpAvailableUpdates.GetUpperBound(1)
                Dim strInstallFilePath As String = Application.StartupPath
                strInstallFilePath = strInstallFilePath.Replace("\Reservations", "")
                strInstallFilePath = strInstallFilePath.Replace("\Reservationbook", "")
                If Standalone Then
                    strInstallFilePath &= "\Reservations\"
                Else
                    strInstallFilePath &= "\Reservationbook\"
                End If
                Dim strInstallFilePathAndName As String = tmpAvailableUpdates(4, i).Replace("Root", strInstallFilePath)
                If strInstallFilePathAndName.EndsWith("\") = False Then strInstallFilePathAndName += "\"
                strInstallFilePathAndName += tmpAvailableUpdates(0, i)
                strInstallFilePathAndName = strInstallFilePathAndName.Replace("\\", "\")
                'Falls es sich um die Reservations.exe handelt, welche gerade nicht standalone hier startet,
                'soll diese übergangen werden, damit sie uns nicht aufgezwungen wird.
                If Standalone = False And strInstallFilePathAndName.ToUpper.EndsWith("Reservations.exe".ToUpper) Then Continue For
                If System.IO.File.Exists(strInstallFilePathAndName) Then
                    Dim blnUpdate As Boolean = False
                    ' Without a server version the decision falls back to dates: an update is due
                    ' when the local creation time is earlier than field 3. That field is
                    ' converted implicitly to a Date and throws into the outer Catch if it cannot
                    ' be parsed.
                    If tmpAvailableUpdates(1, i) = "0" Or tmpAvailableUpdates(1, i) = "" Then

                        'Datei liegt dort, aber kein FileVersionInfo Vergleich möglich
                        'DateTime Vergleich anstellen
                        Dim oFileInfo As New System.IO.FileInfo(strInstallFilePathAndName)
                        Dim dtCreationTime As Date = oFileInfo.CreationTime

                        ' After copying, InstallUpdate sets the creation time of non-.exe/.dll
                        ' files to now, so a freshly installed file passes this test on the next
                        ' check.
                        If dtCreationTime < tmpAvailableUpdates(3, i) Then blnUpdate = True
                    Else
                        'Datei liegt dort, es kann eine FileVersionInfo verglichen werden
                        Dim objFileVersionInfo As System.Diagnostics.FileVersionInfo
                        objFileVersionInfo = System.Diagnostics.FileVersionInfo.GetVersionInfo(strInstallFilePathAndName)
                        Dim vUpdateFile As System.Version
                        vUpdateFile = New System.Version(objFileVersionInfo.FileMajorPart, objFileVersionInfo.FileMinorPart, objFileVersionInfo.FileBuildPart, objFileVersionInfo.FilePrivatePart)
                        Dim vUpdateFileServer As System.Version
                        vUpdateFileServer = New System.Version(tmpAvailableUpdates(1, i))

                        If vUpdateFileServer.CompareTo(vUpdateFile) > 0 Then blnUpdate = True

                    End If

                    If blnUpdate Then
                        Dim n As Integer = GetArrayUbound()
                        AvailableUpdates(0, n) = tmpAvailableUpdates(0, i)
                        AvailableUpdates(1, n) = tmpAvailableUpdates(1, i)
                        AvailableUpdates(2, n) = tmpAvailableUpdates(2, i)
                        AvailableUpdates(3, n) = tmpAvailableUpdates(3, i)
                        AvailableUpdates(4, n) = tmpAvailableUpdates(4, i)
                        AvailableUpdates(5, n) = tmpAvailableUpdates(5, i)
                        AvailableUpdates(6, n) = tmpAvailableUpdates(6, i)
                        AvailableUpdates(7, n) = tmpAvailableUpdates(7, i)
                    End If
                Else
                    'Datei liegt noch nicht dort, somit kann auch kein Versionsvergleich angestellt werden
                    Dim n As Integer = GetArrayUbound()
                    ' A file not yet on disk is always listed, regardless of its version or date.
                    AvailableUpdates(0, n) = tmpAvailableUpdates(0, i)
                    AvailableUpdates(1, n) = tmpAvailableUpdates(1, i)
                    AvailableUpdates(2, n) = tmpAvailableUpdates(2, i)
                    AvailableUpdates(3, n) = tmpAvailableUpdates(3, i)
                    AvailableUpdates(4, n) = tmpAvailableUpdates(4, i)
                    AvailableUpdates(5, n) = tmpAvailableUpdates(5, i)
                    AvailableUpdates(6, n) = tmpAvailableUpdates(6, i)
                    AvailableUpdates(7, n) = tmpAvailableUpdates(7, i)
                End If
            Next

            CheckImportance()

            ' True only if at least one record survived both the comparison and the importance
            ' filter.
            If AvailableUpdates Is Nothing Then Return False
            Return True
        Catch ex As Exception
            ' Any failure while fetching, parsing or comparing is treated as a connection problem;
            ' in silent mode the method just returns False and leaves NoInternetConnection
            ' unchanged.
            If bolSilent = False Then
                Dim frm As New frmNoInternetConnection()
                frm.ShowDialog()
                NoInternetConnection = True
            End If
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Levels other than "0" mark important entries; when any exist, AvailableUpdates is replaced
    ''' by an 8x1 array holding one entry at the highest level. If AvailableUpdates is Nothing,
    ''' GetUpperBound throws and the empty Catch leaves it Nothing.
    ''' </summary>
    Private Sub CheckImportance()
        Dim ImportantUpdateExists As Boolean
        Dim i As Integer
        Dim highestLevel As String = ""
        Dim tmpImportantUpdate(7, 0) As String
        Try
            For i = 0 To AvailableUpdates.GetUpperBound(1)
                If AvailableUpdates(6, i) <> "0" Then
                    ' Levels are compared as strings, so "2" ranks above "10"; the empty starting
                    ' value loses to any level.
                    If AvailableUpdates(6, i) > highestLevel Then highestLevel = AvailableUpdates(6, i)
                    ImportantUpdateExists = True
                End If
            Next
            If ImportantUpdateExists = False Then Exit Sub

            For i = 0 To AvailableUpdates.GetUpperBound(1)
                If AvailableUpdates(6, i) = highestLevel Then
                    tmpImportantUpdate(0, 0) = AvailableUpdates(0, i)
                    tmpImportantUpdate(1, 0) = AvailableUpdates(1, i)
                    tmpImportantUpdate(2, 0) = AvailableUpdates(2, i)
                    tmpImportantUpdate(3, 0) = AvailableUpdates(3, i)
                    tmpImportantUpdate(4, 0) = AvailableUpdates(4, i)
                    tmpImportantUpdate(5, 0) = AvailableUpdates(5, i)
                    tmpImportantUpdate(6, 0) = AvailableUpdates(6, i)
                    tmpImportantUpdate(7, 0) = AvailableUpdates(7, i)
                    ' The loop bound was fixed when the loop started, so on the next index the
                    ' one-column array throws and the empty Catch ends the loop; the first entry
                    ' found at the highest level is the one kept.
                    AvailableUpdates = tmpImportantUpdate
                End If
            Next
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Adds one empty column to AvailableUpdates, creating an 8x1 array when it is Nothing, and
    ''' returns the new column's index: 0 on the first call, then 1, 2 and so on.
    ''' </summary>
    Public Function GetArrayUbound() As Integer
        If AvailableUpdates Is Nothing Then
            ReDim AvailableUpdates(7, 0)
        Else
            ReDim Preserve AvailableUpdates(7, AvailableUpdates.GetUpperBound(1) + 1)
        End If
        Return AvailableUpdates.GetUpperBound(1)
    End Function

    ''' <summary>
    ''' Grows tmpAvailableUpdates the same way GetArrayUbound grows AvailableUpdates.
    ''' </summary>
    Public Function GetTmpArrayUbound() As Integer
        If tmpAvailableUpdates Is Nothing Then
            ReDim tmpAvailableUpdates(7, 0)
        Else
            ReDim Preserve tmpAvailableUpdates(7, tmpAvailableUpdates.GetUpperBound(1) + 1)
        End If
        Return tmpAvailableUpdates.GetUpperBound(1)
    End Function

    ''' <summary>
    ''' Downloads one file and stages it as Updates\FileName below the install root, creating any
    ''' subfolders FileName contains. Returns True only once the staged copy is in place, and False
    ''' after any reported error.
    ''' </summary>
    Public Function GetUpdate(ByVal FileName As String) As Boolean
        Dim strTempFilePath As String = Nothing
        Dim objUpdate As New Update()
        Dim Message As String = ""
        Try
            strTempFilePath = Application.StartupPath
            strTempFilePath = strTempFilePath.Replace("\Reservations", "")
            strTempFilePath = strTempFilePath.Replace("\Reservationbook", "")
            If Standalone Then
                strTempFilePath &= "\Reservations\Temp"
            Else
                strTempFilePath &= "\Reservationbook\Temp"
            End If
            If System.IO.Directory.Exists(strTempFilePath) = False Then System.IO.Directory.CreateDirectory(strTempFilePath)
            ' The GUID name gives each download its own temp file, which matters because CreateNew
            ' below fails if that file already exists.
            strTempFilePath &= "\" & System.Guid.NewGuid.ToString & ".tmp"
            ' A non-empty Message after the call is treated as a server error and reported before
            ' fileData is examined; Exit Function then returns the default False.
            Dim fileData As Byte() = objUpdate.GetVersion(strCompanyName, FileName, strVersion, Message)
            If Message <> "" Then
                MsgBox("Update konnte nicht geladen werden. Fehler:" & vbCrLf & Message)
                Exit Function
            End If
            If fileData Is Nothing Then
                MsgBox("Folgendes Update konnte nicht geladen werden: " & (New System.IO.FileInfo(FileName)).Name)
                Exit Function
            Else
                ' Bytes are written one at a time, and Using closes the file before it is copied.
                Using bwUpdateFile As New System.IO.BinaryWriter(System.IO.File.Open(strTempFilePath, System.IO.FileMode.CreateNew, System.IO.FileAccess.Write))
                    For Each BytePart As Byte In fileData
                        bwUpdateFile.Write(BytePart)
                    Next
                End Using

                Dim strInstallFilePath As String = Application.StartupPath
                strInstallFilePath = strInstallFilePath.Replace("\Reservations", "")
                strInstallFilePath = strInstallFilePath.Replace("\Reservationbook", "")
                If Standalone Then
                    strInstallFilePath &= "\Reservations\Updates"
                Else
                    strInstallFilePath &= "\Reservationbook\Updates"
                End If
                If System.IO.Directory.Exists(strInstallFilePath) = False Then System.IO.Directory.CreateDirectory(strInstallFilePath)
                Dim strTargetPathAndName As String
                strTargetPathAndName = strInstallFilePath & "\" & FileName
                strTargetPathAndName = strTargetPathAndName.Replace("\\", "\")
                ' Rejects names such as "..\x.exe" that would resolve outside Updates, before
                ' anything is written there.
                If Not IsInsideFolder(strInstallFilePath, strTargetPathAndName) Then Throw New System.IO.IOException("Ungültiger Dateiname: " & FileName)
                Dim strTargetFilePathOnly As String = System.IO.Path.GetDirectoryName(strTargetPathAndName)
                If System.IO.Directory.Exists(strTargetFilePathOnly) = False Then System.IO.Directory.CreateDirectory(strTargetFilePathOnly)
                ' Overwrites any earlier staged copy of the same name; the temp file is removed
                ' only after the copy succeeds.
                System.IO.File.Copy(strTempFilePath, (strInstallFilePath & "\" & FileName).Replace("\\", "\"), True)
                System.IO.File.Delete(strTempFilePath)
                Return True
            End If
        Catch ex As Exception
            If Message <> "" Then
                MsgBox("Update konnte nicht geladen werden. Fehler:" & vbCrLf & Message)
            Else
                MsgBox("Update konnte nicht geladen werden. Fehler:" & vbCrLf & ex.Message)
            End If
            ' Errors while removing the temp file are swallowed, including the case where the path
            ' was never assigned.
            Try
                System.IO.File.Delete(strTempFilePath)
            Catch
            End Try
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Replaces the live file at FileNameAndPath with the copy GetUpdate staged in
    ''' Updates\FileName, keeping the previous file in Backup\FileName. FileName is the path
    ''' relative to those two folders.
    ''' </summary>
    Public Function InstallUpdate(FileName As String, FileNameAndPath As String) As Boolean
        Try
            ' The updater's own executable is reported as installed without copying anything.
            If FileName = "RBUpdater.exe" Then
                Return True
            End If

            Dim strInstallFilePath As String = Application.StartupPath
            strInstallFilePath = strInstallFilePath.Replace("\Reservations", "")
            strInstallFilePath = strInstallFilePath.Replace("\Reservationbook", "")
            If Standalone Then
                strInstallFilePath &= "\Reservations"
            Else
                strInstallFilePath &= "\Reservationbook"
            End If
            ' FileName must resolve inside both Backup and Updates, or nothing is touched.
            If Not IsInsideFolder(strInstallFilePath & "\Backup", strInstallFilePath & "\Backup\" & FileName) OrElse
               Not IsInsideFolder(strInstallFilePath & "\Updates", strInstallFilePath & "\Updates\" & FileName) Then
                Throw New System.IO.IOException("Ungültiger Dateiname: " & FileName)
            End If
            Dim currentFileInfo As System.IO.FileInfo
            ' Clearing attributes such as read-only lets the overwrite below succeed; errors, for
            ' example from a missing target, are ignored.
            Try
                currentFileInfo = New System.IO.FileInfo(FileNameAndPath)
                currentFileInfo.Attributes = System.IO.FileAttributes.Normal
            Catch
            End Try
            If System.IO.Directory.Exists(strInstallFilePath & "\Backup") = False Then System.IO.Directory.CreateDirectory(strInstallFilePath & "\Backup")
            If System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(strInstallFilePath & "\Backup\" & FileName)) = False Then System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(strInstallFilePath & "\Backup\" & FileName))
            ' A failed backup, for example when nothing is installed yet, does not stop the
            ' install.
            Try
                System.IO.File.Copy(FileNameAndPath, strInstallFilePath & "\Backup\" & FileName, True)
            Catch
            End Try

            Dim strInstallFilePathOnly As String = System.IO.Path.GetDirectoryName(FileNameAndPath)
            If System.IO.Directory.Exists(strInstallFilePathOnly) = False Then System.IO.Directory.CreateDirectory(strInstallFilePathOnly)
            ' Unlike the steps around it, this copy is not guarded, so a failure here reaches the
            ' outer Catch and the method returns False.
            System.IO.File.Copy(strInstallFilePath & "\Updates\" & FileName, FileNameAndPath, True)

            ' Removes the staged file and, if it sat in a subfolder of Updates, that subfolder;
            ' Directory.Delete fails on a folder that still holds other files, and that error is
            ' ignored.
            Try
                System.IO.File.Delete(strInstallFilePath & "\Updates\" & FileName)
                If System.IO.Path.GetDirectoryName(strInstallFilePath & "\Updates\" & FileName) <> strInstallFilePath & "\Updates" Then
                    System.IO.Directory.Delete(System.IO.Path.GetDirectoryName(strInstallFilePath & "\Updates\" & FileName))
                End If
            Catch
            End Try
            currentFileInfo = New System.IO.FileInfo(FileNameAndPath)
            ' Only files other than .exe and .dll get a fresh creation time, which is the value
            ' UpdatesAvailable compares against the server date when an entry has no version.
            If currentFileInfo.Extension.ToUpper <> ".exe".ToUpper AndAlso currentFileInfo.Extension.ToUpper <> ".dll".ToUpper Then
                currentFileInfo.CreationTime = Now
            End If

            Return True
        Catch ex As Exception
            MsgBox("Update" & vbCrLf & FileName & vbCrLf & "konnte nicht installiert werden. Fehler:" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "Update fehlgeschlagen")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Resolves both paths with GetFullPath, which collapses "." and ".." segments, then checks
    ''' case-insensitively whether the candidate starts with the base plus a trailing backslash.
    ''' </summary>
    Private Shared Function IsInsideFolder(ByVal baseFolder As String, ByVal candidate As String) As Boolean
        ' The forced trailing backslash stops a sibling such as "C:\App\Updates2\x" from matching
        ' the base "C:\App\Updates"; the bare base path does not match either.
        Dim fullBase As String = System.IO.Path.GetFullPath(baseFolder.TrimEnd("\"c) & "\")
        Dim fullCandidate As String = System.IO.Path.GetFullPath(candidate)
        ' Example: base "C:\App\Updates" and candidate "C:\App\Updates\..\x.exe", which resolves
        ' to "C:\App\x.exe"; it does not start with "C:\App\Updates\", so the result is False.
        Return fullCandidate.StartsWith(fullBase, StringComparison.OrdinalIgnoreCase)
    End Function

End Class
