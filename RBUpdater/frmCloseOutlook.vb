''' <summary>
''' Asks the user to close the host process and returns the choice through the shared
''' frmCloseOutlookReturn, with 0 for retry, 1 for close now and 2 for cancel. frmAvailableUpdates
''' reads this value after each ShowDialog. In standalone mode, Load relabels the button, label and
''' title for Reservations instead of Outlook.
''' </summary>
Public Class frmCloseOutlook

    Private Sub cmdRetry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRetry.Click
        frmCloseOutlookReturn = 0
        Me.Close()
    End Sub

    Private Sub cmdCloseOutlook_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCloseOutlook.Click
        frmCloseOutlookReturn = 1
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        frmCloseOutlookReturn = 2
        Me.Close()
    End Sub

    Private Sub frmCloseOutlook_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        If Standalone = True Then
            cmdCloseOutlook.Text = "Reservations beenden"
            Label1.Text = "Zum Installieren des Updates müssen Sie Reservations beenden"
            Me.Text = "Reservations beenden"
        End If
    End Sub
End Class
