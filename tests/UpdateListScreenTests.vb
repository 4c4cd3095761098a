' The tests share modMain's fields, as the program's forms do, so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class UpdateListScreenTests

    <Fact>
    Public Sub ListShowsDescriptionThenVersionOrDateThenSize()
        Standalone = False
        ' The array has eight rows per update and three updates. Only rows 5 (description), 1
        ' (version), 3 (date) and 2 (size) are shown.
        AvailableUpdates = New String(7, 2) {}
        Dim aEntries(,) As String = {{"Hauptprogramm", "4.1.0.2", "16.12.2026 10:00:00", "500"},
                                     {"Vorlage", "", "15.12.2026 09:30:00", "2048"},
                                     {"Datenbank", "0", "14.12.2026 08:00:00", CStr(3 * 1024 * 1024)}}
        For i As Integer = 0 To 2
            AvailableUpdates(5, i) = aEntries(i, 0)
            AvailableUpdates(1, i) = aEntries(i, 1)
            AvailableUpdates(3, i) = aEntries(i, 2)
            AvailableUpdates(2, i) = aEntries(i, 3)
        Next

        Using frm As New frmAvailableUpdates()
            frm.Show()
            ' A version other than "" or "0" is shown as Version, otherwise the date as Datum.
            ' Sizes are expected as 500 bytes shown as 1KB, 2048 as 2KB, and 3 * 1024 * 1024 as
            ' 3MB.
            Assert.Equal("Folgende Updates sind zum Download verfügbar:" & vbNewLine &
                         "Datei: Hauptprogramm, Version: 4.1.0.2, Größe: 1KB" & vbNewLine &
                         "Datei: Vorlage, Datum: 15.12.2026 09:30:00, Größe: 2KB" & vbNewLine &
                         "Datei: Datenbank, Datum: 14.12.2026 08:00:00, Größe: 3MB" & vbNewLine, frm.txtUpdates.Text)
        End Using
    End Sub
End Class
