' The booking add-in's part of a contact search, and no more:
' ContactSearch.exe CONNECTIONSTRING SQL TAG
' Tags: a numbered search such as "Name|1", or a count tag (FamilyFirstName, FamilyBirthday,
' FamilyEmail), for which the single value is printed.
Module ContactSearch
    Private WithEvents oApplication As Application
    Private ReadOnly oDone As New System.Threading.ManualResetEvent(False)
    Private oResult As Search

    Sub Main(ByVal args() As String)
        oApplication = New Application()
        oApplication.DummyConnectionString = args(0)
        oApplication.AdvancedSearch(Filter:=args(1), Tag:=args(2))
        oDone.WaitOne()

        If oResult Is Nothing OrElse oResult.Results Is Nothing Then
            Console.WriteLine("Keine Ergebnisse")
            Exit Sub
        End If
        For Each oItem As Object In oResult.Results
            If TypeOf oItem Is ContactItem Then
                Dim oContact As ContactItem = oItem
                Console.WriteLine(oContact.LastNameAndFirstName & vbTab & oContact.Email1Address & vbTab & oContact.Birthday.ToString("yyyy-MM-dd") & vbTab & oContact.NumberOfReservations)
            Else
                Console.WriteLine(oItem)
            End If
        Next
    End Sub

    Private Sub oApplication_SearchEnded(ByVal SearchObject As Search) Handles oApplication.AdvancedSearchComplete, oApplication.AdvancedSearchStopped
        oResult = SearchObject
        oDone.Set()
    End Sub
End Module
