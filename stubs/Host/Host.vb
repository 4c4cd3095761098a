' Stand-in for the host program (the mail client that loads the add-in, or the standalone Reservations
' program): it does nothing but stay running until it is ended, so that RBUpdater sees it by name.
Module Host
    Sub Main()
        System.Threading.Thread.Sleep(System.Threading.Timeout.Infinite)
    End Sub
End Module
