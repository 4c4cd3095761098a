' Lets the user retry or cancel by setting the shared TryAgain flag from modMain before closing,
' which Main reads to decide whether to repeat the update check. On load it fills two placeholder
' words in lblInfo: the folder name, chosen by Standalone, and the file version of the installed
' program.
Imports System.diagnostics

Partial Public Class frmNoInternetConnection

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        TryAgain = False
        Me.Close()
    End Sub

    Private Sub frmNoInternetConnection_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Standalone Then
            lblInfo.Text = lblInfo.Text.Replace("Foldername", "Reservations")
        Else
            lblInfo.Text = lblInfo.Text.Replace("Foldername", "Reservationbook")
        End If

        Try
            Dim FVI As FileVersionInfo
            Dim strProgram As String

            strProgram = Application.StartupPath
            ' Removing both folder names from the startup path leaves the parent directory, so
            ' C:\App\Reservations becomes C:\App and then Reservations\Reservations.exe is
            ' appended to it.
            strProgram = strProgram.Replace("\Reservations", "")
            strProgram = strProgram.Replace("\Reservationbook", "")

            If Standalone Then
                strProgram = strProgram & "\Reservations\Reservations.exe"
            Else
                strProgram = strProgram & "\Reservationbook\Reservationbook.dll"
            End If
            FVI = FileVersionInfo.GetVersionInfo(strProgram)
            lblInfo.Text = lblInfo.Text.Replace("Programmversionsnummer", FVI.FileVersion)

        Catch ex As Exception
            ' Any failure, such as the program file not existing, puts this fixed text in place of
            ' the version.
            lblInfo.Text = lblInfo.Text.Replace("Programmversionsnummer", "Unbekannt")
        End Try
    End Sub

    Private Sub cmdRetry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRetry.Click
        TryAgain = True
        Me.Close()
    End Sub

    Private Sub LinkLabel1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkLabel1.Click
        Try
            Process.Start("iexplore.exe", "www.booking-updates.example/Download.htm")
        Catch

        End Try

    End Sub
End Class
