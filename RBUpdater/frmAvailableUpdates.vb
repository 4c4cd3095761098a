''' <summary>
''' Lists the entries of the shared AvailableUpdates array and, on confirmation, downloads and
''' installs them into the Reservations or Reservationbook folder beside the application. Load fills
''' the text box and sets the process name that OutlookIsLoaded and KillOutlook search for, so Load
''' has to run before the update button is used. The update handler first downloads every entry. It
''' then shows frmCloseOutlook repeatedly until the host process is gone or the user cancels, ends
''' any remaining instances, and installs every entry. The progress bar advances one step per
''' download and one per install.
''' </summary>
Public Class frmAvailableUpdates
    Private bolReentry As Boolean
    Private ProcessName As String

    Private Sub cmdUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpdate.Click
        Dim i As Integer
        Dim MaxCount As Integer

        Dim j As Integer
        Dim strTargetPath As String
        Dim strDestination As String
        Dim strSource As String
        Dim strBase As String
        Dim objCheck As New clsUpdateCheck

        Try
            ' Blocks a second run while DoEvents lets clicks through; the Finally block clears the
            ' flag on every exit path, including the early Exit Sub calls.
            If bolReentry = True Then Exit Sub
            bolReentry = True
            cmdLater.Enabled = False
            cmdUpdate.Enabled = False

            txtUpdates.Text = "Installation läuft bitte warten"
            If Standalone = True Then
                Me.Text = "Reservations - Update. Schließen Sie Reservations"
            Else
                Me.Text = "Reservationbook - Update. Schließen Sie Outlook"
            End If
            Me.Invalidate()
            Application.DoEvents()
            If IsArray(AvailableUpdates) = False Then
                Me.Close()
                Exit Sub
            End If

            ' Column count is upper bound plus one, so the maximum is twice the entry count: for 3
            ' entries the upper bound is 2, the maximum is 2*2+2 = 6, and the six steps fill the
            ' bar exactly.
            MaxCount = AvailableUpdates.GetUpperBound(1) * 2
            tspbInstall.ProgressBar.Maximum = MaxCount + 2

            i = 0

            tsslInfo.Visible = True
            tspbInstall.Visible = True

            tspbInstall.ProgressBar.Style = Windows.Forms.ProgressBarStyle.Blocks
            tspbInstall.ProgressBar.Value = i
            tspbInstall.ProgressBar.Update()
            tspbInstall.ProgressBar.Invalidate()
            tspbInstall.ProgressBar.Show()
            Application.DoEvents()

            ' Column 7 holds the source that GetUpdate fetches; a False return stops the whole
            ' update before anything is installed or any process is closed.
            For j = 0 To AvailableUpdates.GetUpperBound(1)

                'Download
                If objCheck.GetUpdate(AvailableUpdates(7, j)) = False Then Exit Sub
                i += 1
                ' Setting Value above Maximum throws, so progress errors are swallowed to keep
                ' them from aborting the update.
                Try
                    tspbInstall.ProgressBar.Value = i
                    tspbInstall.ProgressBar.Update()
                Catch ex As Exception

                End Try
            Next

            ' Reset so the loop waits; frmCloseOutlook sets 0 for retry, 1 for close now and 2 for
            ' cancel, and the loop ends on any non-zero value.
            frmCloseOutlookReturn = 0
            'Wait for Outlook exit
            If OutlookIsLoaded() = True Then
                Do While frmCloseOutlookReturn = 0
                    Dim frm As New frmCloseOutlook
                    frm.ShowDialog()
                    frm.Dispose()

                    If frmCloseOutlookReturn = 0 Then
                        ' After Retry, waits 8 seconds before checking the process list again and
                        ' showing the dialog once more.
                        System.Threading.Thread.Sleep(8000)
                    End If
                    ' If the process has exited on its own, 99 ends the loop without counting as
                    ' cancel.
                    If OutlookIsLoaded() = False Then frmCloseOutlookReturn = 99
                Loop
            End If

            'User want to cancel
            If frmCloseOutlookReturn = 2 Then
                Me.Close()
                Exit Sub
            End If
            'Outlook is closed

            KillOutlook()

            txtUpdates.Invalidate()
            Me.tsslInfo.Text = "Updates werden installiert"
            Me.Invalidate()
            Me.Refresh()
            Application.DoEvents()


            'Installation
            For j = 0 To AvailableUpdates.GetUpperBound(1)
                'Build target path
                strTargetPath = System.Windows.Forms.Application.StartupPath
                ' Strips either folder name so the right one can be appended: a StartupPath of
                ' C:\Apps\Reservations in Outlook mode becomes C:\Apps\Reservationbook\.
                strTargetPath = strTargetPath.Replace("\Reservations", "")
                strTargetPath = strTargetPath.Replace("\Reservationbook", "")
                If Standalone = True Then
                    strTargetPath &= "\Reservations\"
                Else
                    strTargetPath &= "\Reservationbook\"
                End If
                ' Normalised install folder that every destination must stay inside.
                strBase = System.IO.Path.GetFullPath(strTargetPath)
                i += 1
                Try
                    tspbInstall.ProgressBar.Value = i
                    tspbInstall.ProgressBar.Update()
                Catch ex As Exception

                End Try
                ' Column 4 is a folder in which Root stands for the install folder, and column 0
                ' is the file name. For example, Root\bin and a.dll give
                ' C:\Apps\Reservationbook\\bin\a.dll, which the doubled-backslash replace turns
                ' into C:\Apps\Reservationbook\bin\a.dll.
                strDestination = AvailableUpdates(4, j).Replace("Root", strTargetPath)
                If strDestination.EndsWith("\") = False Then strDestination &= "\"
                strDestination &= AvailableUpdates(0, j)
                strTargetPath = strDestination.Replace("\\", "\")
                ' Resolves segments such as .. and rejects any destination outside the install
                ' folder; the throw reaches the outer Catch, so entries after it are not
                ' installed.
                If System.IO.Path.GetFullPath(strTargetPath).StartsWith(strBase, StringComparison.OrdinalIgnoreCase) = False Then
                    Throw New Exception("Ungültiger Zielpfad: " & strTargetPath)
                End If

                strSource = AvailableUpdates(7, j)
                ' Drops one leading backslash from the source before it is handed to
                ' InstallUpdate.
                If strSource.StartsWith("\") = True Then
                    strSource = Mid(strSource, 2)
                End If

                objCheck.InstallUpdate(strSource, strTargetPath)
            Next

            If Standalone = True Then
                MsgBox("Update(s) erfolgreich installiert." & vbNewLine & "Sie können Reservations jetzt wieder starten", vbInformation + vbOKOnly, "Update installiert")
            Else
                MsgBox("Update(s) erfolgreich installiert." & vbNewLine & "Sie können Outlook jetzt wieder starten", vbInformation + vbOKOnly, "Update installiert")
            End If
            cmdLater.Enabled = True
            cmdUpdate.Enabled = True
            bolReentry = False
            Me.Close()

        Catch ex As Exception
            ' Any failure is shown to the user and the form closes; Finally then re-enables both
            ' buttons.
            MsgBox("Update konnte nicht installiert werden. Fehler:" & vbNewLine & ex.Message, vbOKOnly + vbExclamation, "Update Fehler")
            bolReentry = False
            Me.Close()
        Finally
            bolReentry = False
            cmdLater.Enabled = True
            cmdUpdate.Enabled = True
        End Try

    End Sub

    ''' <summary>
    ''' Returns True when at least one process with the name chosen in Load is running; any error
    ''' counts as not running.
    ''' </summary>
    Private Function OutlookIsLoaded() As Boolean
        Dim processlist As Array

        Try
            processlist = System.Diagnostics.Process.GetProcessesByName(ProcessName)
            If processlist Is Nothing Then Return False
            If IsArray(processlist) = False Then Return False
            If processlist.GetUpperBound(0) < 0 Then Return False
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Kills every process with that name and waits 5 seconds after each; an exception ends the
    ''' loop without any report.
    ''' </summary>
    Private Sub KillOutlook()
        Dim processlist As Array
        Dim procInfo As System.Diagnostics.Process
        Dim i As Integer
        Dim procHandle As IntPtr
        Try
            processlist = System.Diagnostics.Process.GetProcessesByName(ProcessName)

            For i = 0 To processlist.GetUpperBound(0)
                procInfo = processlist(i)
                procHandle = procInfo.Handle
                procInfo.Kill()
                System.Threading.Thread.Sleep(5000)
            Next
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' End terminates the whole application at once instead of only closing this form.
    ''' </summary>
    Private Sub cmdLater_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLater.Click
        End
    End Sub

    Private Sub frmAvailableUpdates_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        Dim strVersionOrDate As String

        Dim dblSize As Double
        Dim strUnit As String

        Dim strList As String = ""

        Try
            If Standalone = True Then
                Me.Text = "Reservations - Neue Updates verfügbar"
            Else
                Me.Text = "Reservationbook - Neue Updates verfügbar"
            End If

            If IsArray(AvailableUpdates) = False Then
                Me.Close()
                Exit Sub
            End If
            If Standalone = True Then
                ProcessName = "Reservations"
            Else
                ProcessName = "OUTLOOK"
            End If

            For i = 0 To AvailableUpdates.GetUpperBound(1)
                strList &= "Datei: " & AvailableUpdates(5, i) & ", "
                ' An empty or 0 version in column 1 means the entry is shown with its date from
                ' column 3.
                If AvailableUpdates(1, i) = "" Or AvailableUpdates(1, i) = "0" Then
                    strVersionOrDate = "Datum: " & AvailableUpdates(3, i)
                Else
                    strVersionOrDate = "Version: " & AvailableUpdates(1, i)
                End If
                strList &= strVersionOrDate

                'Update size
                dblSize = AvailableUpdates(2, i) / 1024
                ' Column 2 is a size in bytes: 500 bytes gives 0.49 KB, raised to 1 KB, and
                ' 3,145,728 bytes gives 3072 KB, which is above 1024 and shown as 3 MB.
                If dblSize < 1 Then
                    dblSize = 1
                End If
                If dblSize > 1024 Then
                    strUnit = "MB"
                    dblSize = dblSize / 1024
                Else
                    strUnit = "KB"
                End If
                strList &= ", Größe: " & CInt(dblSize) & strUnit & vbNewLine
            Next

            txtUpdates.Text = "Folgende Updates sind zum Download verfügbar:" & vbNewLine & strList
            ' Places the caret at the start without selecting, so the text is not shown
            ' highlighted.
            txtUpdates.SelectionStart = 1
            txtUpdates.SelectionLength = 0
            txtUpdates.Invalidate()
            Me.Invalidate()
            Me.Focus()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub cmdCancel_Click(sender As System.Object, e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub
End Class
