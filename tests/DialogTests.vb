''' <summary>
''' Shows the dialogs with Show and clicks their buttons, as the user would in the modal dialog.
''' </summary>
Public Class DialogTests
    Implements IDisposable

    ''' <summary>
    ''' This folder holds the installed Reservations.exe whose version the standalone dialog
    ''' reports. Only the second test creates it.
    ''' </summary>
    Private ReadOnly strInstallFolder As String = Path.GetFullPath(System.Windows.Forms.Application.StartupPath & "\Reservations\")

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Standalone is shared module state. Resetting it keeps later tests in add-in mode.
        Standalone = False
        If Directory.Exists(strInstallFolder) Then Directory.Delete(strInstallFolder, True)
    End Sub

    <Fact>
    Public Sub CloseHostButtonsSetTheReturnValueAndStandaloneSpeaksOfReservations()
        Standalone = False
        ' Each button is paired with the value it must set: cmdRetry 0, cmdCloseOutlook 1,
        ' cmdCancel 2.
        For Each oCase As Tuple(Of String, Integer) In {Tuple.Create("cmdRetry", 0), Tuple.Create("cmdCloseOutlook", 1), Tuple.Create("cmdCancel", 2)}
            ' Setting -1 first means a click that sets nothing fails the assertion.
            frmCloseOutlookReturn = -1
            Dim frm As New frmCloseOutlook()
            frm.Show()
            CType(frm.Controls(oCase.Item1), System.Windows.Forms.Button).PerformClick()
            Assert.Equal(oCase.Item2, frmCloseOutlookReturn)
            ' A click must also close the form. A form opened with Show is disposed when it
            ' closes.
            Assert.True(frm.IsDisposed)
        Next

        Standalone = True
        Using frm As New frmCloseOutlook()
            frm.Show()
            Assert.Equal("Reservations beenden", frm.Text)
            Assert.Equal("Zum Installieren des Updates müssen Sie Reservations beenden", frm.Label1.Text)
            Assert.Equal("Reservations beenden", frm.cmdCloseOutlook.Text)
        End Using
    End Sub

    <Fact>
    Public Sub NoConnectionDialogNamesFolderAndVersionAndButtonsSetTryAgain()
        Standalone = False
        Using frm As New frmNoInternetConnection()
            frm.Show()
            Assert.Contains("in den Ordner Reservationbook.", frm.lblInfo.Text)
            ' With no installed program found, the version text ends in "Unbekannt".
            Assert.EndsWith("Installierte Programmversion: Unbekannt", frm.lblInfo.Text)
        End Using

        Standalone = True
        Directory.CreateDirectory(strInstallFolder)
        File.Copy(GetType(Xunit.Abstractions.ITest).Assembly.Location, strInstallFolder & "Reservations.exe") ' file version 2.0.0.0
        Using frm As New frmNoInternetConnection()
            frm.Show()
            Assert.Contains("in den Ordner Reservations.", frm.lblInfo.Text)
            Assert.EndsWith("Installierte Programmversion: 2.0.0.0", frm.lblInfo.Text)
        End Using

        For Each bolRetry As Boolean In {True, False}
            ' TryAgain starts at the opposite of the expected value, so only the click can make
            ' the assertion pass.
            TryAgain = Not bolRetry
            Dim frm As New frmNoInternetConnection()
            frm.Show()
            If bolRetry Then frm.cmdRetry.PerformClick() Else frm.cmdCancel.PerformClick()
            Assert.Equal(bolRetry, TryAgain)
            Assert.True(frm.IsDisposed)
        Next
    End Sub
End Class
