Partial Public Class frmUpdate

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim oUpdate As New Update
        Try
            Dim AvailableUpdates As String
            ' Company, language and version are fixed, and the raw string returned by UpdateList
            ' is shown unchanged.
            AvailableUpdates = oUpdate.UpdateList("Sharp", "German", "1")
            MsgBox(AvailableUpdates)
        Catch ex As Exception
            MsgBox("Error: " & ex.Message)
        End Try

    End Sub
End Class
