' Runs the updater from the command line. It exits if another copy is running, reads name=value
' switches into the shared module fields, adjusts the version string, and asks clsUpdateCheck for
' updates. If updates are found it shows frmAvailableUpdates. Otherwise it uses
' NoInternetConnection and TryAgain to decide whether to jump back to Start and check again. Every
' path ends with End, which stops the whole process.
Imports System.Globalization
Imports System.threading


Module modMain
    Public AvailableUpdates(7, 0) As String 'Language,versionstring,URL,RelVer,Alternative Downloadlink,Comment,Date,Size,Filename

    Public strArguments() As String
    Public frmCloseOutlookReturn As Integer
    Public bolSilent As Boolean
    Public strVersion As String
    Public strLanguage As String
    Public strCompanyName As String
    Public strOutlookVersion As String
    Public strAction As String
    Public Standalone As Boolean

    ''' <summary>
    ''' Holds the parts of whichever switch is being parsed and is overwritten for each one.
    ''' </summary>
    Private oArgument() As String
    Public NoInternetConnection As Boolean
    Public TryAgain As Boolean

    <STAThread()> _
    Sub Main()
        Dim oUpdateCheck As New clsUpdateCheck
        Dim strCommandLine() As String
        Dim i As Integer

        'Globalisierung 
        Dim frm As frmAvailableUpdates

        Try
            'Check if I am already loaded
            If IAmAlreadyLoaded() Then End

            ' Sets German (Austria) culture for this thread, which affects how numbers and dates
            ' are formatted and parsed for the rest of the run.
            Thread.CurrentThread.CurrentCulture = New CultureInfo("de-AT", False)

            'End Globalisierung

            strCommandLine = Environment.GetCommandLineArgs()

            If strCommandLine Is Nothing Then
                End
            End If
            ' Element 0 of GetCommandLineArgs is the program path, so an upper bound of 0 means no
            ' switches were given.
            If strCommandLine.GetUpperBound(0) <= 0 Then
                End
            Else

                For i = 0 To strCommandLine.GetUpperBound(0)
                    ' Switches match on a case-insensitive prefix, so /CN also matches any longer
                    ' name starting with it. Split cuts at every "=", so a value containing "="
                    ' keeps only its first part. A switch with no "=" has no element 1, and that
                    ' error goes to the outer Catch.
                    If strCommandLine(i).ToUpper.StartsWith("/Action".ToUpper) Then
                        oArgument = Split(strCommandLine(i), "=") ' teilt den eingabestring nach value name und wert auf
                        strAction = Trim(oArgument(1))
                    ElseIf strCommandLine(i).ToUpper.StartsWith("/Mode".ToUpper) Then
                        oArgument = Split(strCommandLine(i), "=") ' teilt den eingabestring nach value name und wert auf
                        If oArgument(1).ToUpper = "Silent".ToUpper Then bolSilent = True
                    ElseIf strCommandLine(i).ToUpper.StartsWith("/Language".ToUpper) Then
                        oArgument = Split(strCommandLine(i), "=") ' teilt den eingabestring nach value name und wert auf
                        strLanguage = oArgument(1)
                    ElseIf strCommandLine(i).ToUpper.StartsWith("/CN".ToUpper) Then
                        oArgument = Split(strCommandLine(i), "=") ' teilt den eingabestring nach value name und wert auf
                        ' Turns the control character ChrW(1) in the value into a space.
                        strCompanyName = oArgument(1).Replace(ChrW(1), " ")
                    ElseIf strCommandLine(i).ToUpper.StartsWith("/MajorVersion".ToUpper) Then
                        oArgument = Split(strCommandLine(i), "=") ' teilt den eingabestring nach value name und wert auf
                        strVersion = oArgument(1)

                    ElseIf strCommandLine(i).ToUpper.StartsWith("/OutlookVersion".ToUpper) Then
                        oArgument = Split(strCommandLine(i), "=") ' teilt den eingabestring nach value name und wert auf
                        strOutlookVersion = oArgument(1)
                    ElseIf strCommandLine(i).ToUpper.StartsWith("/Standalone".ToUpper) Then
                        oArgument = Split(strCommandLine(i), "=") ' teilt den eingabestring nach value name und wert auf
                        If oArgument(1).ToUpper = "True".ToUpper Then
                            Standalone = True
                        Else
                            Standalone = False
                        End If
                    End If
                Next
                ' In standalone mode, versions 40 and 40T are sent as 41 and 41T.
                If Standalone Then
                    If strVersion = "40" Then
                        strVersion = "41"
                    ElseIf strVersion = "40T" Then
                        strVersion = "41T"
                    End If
                End If
                ' If /MajorVersion was missing, strVersion is Nothing here and the outer Catch
                ' handles it. Otherwise major version 41 with Outlook version 12 becomes "41|12".
                If strVersion.StartsWith("3") Or strVersion.StartsWith("4") Then
                    strVersion = strVersion & "|" & strOutlookVersion
                End If
Start:
                If oUpdateCheck.UpdatesAvailable(strCompanyName, strLanguage, strVersion) = True Then
                    frm = New frmAvailableUpdates()
                    frm.ShowDialog()
                Else
                    ' Silent mode exits with no message whether or not there is a connection.
                    If bolSilent = False Then
                        If NoInternetConnection Then
                            If TryAgain Then
                                GoTo Start
                            Else
                                End
                            End If
                        Else
                            MsgBox("Keine neuen Updates verfügbar", MsgBoxStyle.Information, "Update Check")
                            End
                        End If
                    Else
                        End
                    End If
                End If
                End
            End If

        Catch ex As Exception
            ' Reports any failure in parsing or checking unless /Mode=Silent was already parsed.
            If Not bolSilent Then MsgBox("Updatecheck konnte nicht ausgeführt werden. Fehler:" & vbCrLf & ex.Message)
            End
        End Try
    End Sub
    ''' <summary>
    ''' The list includes this process itself, so an upper bound of 1 or more means at least two
    ''' instances are running. Any error is treated as not loaded.
    ''' </summary>
    Private Function IAmAlreadyLoaded() As Boolean
        Dim processes() As System.Diagnostics.Process
        Try
            processes = process.GetProcessesByName("RBUpdater")
            If processes Is Nothing Then Return False
            If Not IsArray(processes) Then Return False
            If processes.getupperbound(0) < 1 Then Return False
            Return True
        Catch
            Return False
        End Try

    End Function
End Module
