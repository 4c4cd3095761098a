' Imitates part of the Outlook object model while answering contact searches from an OLE DB
' database. AdvancedSearch sorts each request by its Tag: the three Family tags go to oBGW and
' every other tag goes to oBGW2, after cancelling and waiting out any run still busy on that
' worker. Each worker's DoWork calls GetContactDB, which runs Search.Filter as the query and fills
' Search.Results. The completed handlers copy results and tag into modAsync fields, set a
' completion flag and raise AdvancedSearchComplete or AdvancedSearchStopped. The remaining classes
' mostly hold plain fields or return fixed values, Nothing, or new empty objects.
Namespace Office.Interop.Outlook

    Public Class Application

#Region "Properties"

        Public Class LanguageSettings
            ''' <summary>
            ''' The getter assigns nothing, so every argument yields the Integer default of 0.
            ''' </summary>
            Public Shared ReadOnly Property LanguageID(ByVal Argument As Integer) As Integer
                Get
                End Get
            End Property
        End Class

        Private mActiveExplorer As Object

        Private mExplorers As ExplorersClass
        ''' <summary>
        ''' Fixed text reported by Version; no member of the class changes it.
        ''' </summary>
        Private mVersion As String = "11.0.0.0"

        ''' <summary>
        ''' oBGW serves only the FamilyFirstName, FamilyBirthday and FamilyEmail tags, and oBGW2
        ''' serves all others, so one search of each kind can run at once; New enables cancellation
        ''' on both.
        ''' </summary>
        Public WithEvents oBGW As New System.ComponentModel.BackgroundWorker
        Public WithEvents oBGW2 As New System.ComponentModel.BackgroundWorker

        ''' <summary>
        ''' Passes straight through to ConnectionString, the string GetContactDB opens whenever it
        ''' is not handed a connection.
        ''' </summary>
        Public Property DummyConnectionString() As String
            Get
                Return ConnectionString
            End Get
            Set(ByVal value As String)
                ConnectionString = value
            End Set
        End Property

        Public ReadOnly Property Inspectors() As InspectorsClass
            Get
                ' Always Nothing, so callers get no inspector collection here.
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property Version() As String
            Get
                Return mVersion
            End Get
        End Property

        Public ReadOnly Property ActiveExplorer() As Object
            Get
                Return mActiveExplorer
            End Get
        End Property

        Public ReadOnly Property Explorers() As ExplorersClass
            Get
                Return mExplorers
            End Get
        End Property

#End Region

#Region "Methods"

        Public Function CreateItemFromTemplate(ByVal TemplatePath As String) As MailItemClass
        End Function

        Public Function GetNamespace(ByVal Argument As String) As [NameSpace]

        End Function

        Public Function CreateItem(ByVal Argument As Integer)

        End Function

        ''' <summary>
        ''' Returns the Search at once, before any query has run; its results arrive later through
        ''' AdvancedSearchComplete and the modAsync fields set by the completed handlers.
        ''' </summary>
        Public Function AdvancedSearch(Optional ByVal Scope As String = Nothing, Optional ByVal Filter As Object = Nothing, Optional ByVal SearchSubFolders As Object = Nothing, Optional ByVal Tag As Object = Nothing) As Search

            Dim oSearchObject As New Search
            Dim i As Integer = 0

            oSearchObject.Tag = Tag
            oSearchObject.Filter = Filter

            ' CStr of a Nothing Tag gives an empty string, so an untagged search falls to Case
            ' Else.
            Select Case CStr(Tag)
                Case "FamilyFirstName", "FamilyBirthday", "FamilyEmail"
' Cancel, then wait in 10 ms steps. DoEvents lets RunWorkerCompleted run on the calling thread so
' IsBusy can clear; without it, a caller on the UI thread would wait forever. After 50000 passes
' the inner jump stops, but the check on oBGW.IsBusy below still jumps back, so the method only
' moves on once oBGW is idle.
ContinueToDo:
                    If oBGW.IsBusy = True Then
                        oBGW.CancelAsync()
                        i += 1
                        System.Windows.Forms.Application.DoEvents()
                        System.Threading.Thread.Sleep(10)
                        If i < 50000 Then GoTo ContinueToDo
                    End If

                    If oBGW.IsBusy = True Then GoTo ContinueToDo

                    oBGW.RunWorkerAsync(oSearchObject)


                Case Else
' Other tags are read as text, a pipe, then a search number. While oBGW2 is busy, a request
' numbered below the latest recorded one gives up without starting; with LastAdvancedSearch at 7,
' a tag of "X|5" returns its unstarted Search. A tag with no pipe throws on index 1, the error is
' swallowed, and the request keeps waiting.
Back:
                    If oBGW2.IsBusy = True Then
                        Try
                            Dim SearchNumber As Double = Split(Tag, "|")(1)
                            If SearchNumber < LastAdvancedSearch Then
                                Return oSearchObject
                            End If
                        Catch ex As Exception

                        End Try
                        oBGW2.CancelAsync()
                        i += 1
                        System.Windows.Forms.Application.DoEvents()
                        System.Threading.Thread.Sleep(50)
                        If i < 50000 Then GoTo Back
                    End If

                    ' Once the counter passes 50000, this check keeps looping without further
                    ' cancels or sleeps until oBGW2 is idle or a newer search makes this one
                    ' obsolete.
                    If oBGW2.IsBusy = True Then
                        Try
                            Dim SearchNumber As Double = Split(Tag, "|")(1)
                            If SearchNumber < LastAdvancedSearch Then
                                Return oSearchObject
                            End If
                        Catch ex As Exception

                        End Try
                        GoTo Back
                    End If

                    ' Records this request as the newest before it starts, so older requests still
                    ' waiting give way to it; an unparsable tag leaves the previous number in
                    ' place.
                    Try
                        Dim SearchNumber As Double = Split(Tag, "|")(1)
                        LastAdvancedSearch = SearchNumber
                    Catch ex As Exception

                    End Try

                    oBGW2.RunWorkerAsync(oSearchObject)

            End Select

            Return oSearchObject

        End Function

        ''' <summary>
        ''' Raised with Nothing for a cancelled search.
        ''' </summary>
        Event AdvancedSearchComplete(ByVal SearchObject As Search)

        ''' <summary>
        ''' Shared by every AdvancedSearch call on this instance and compared only while oBGW2 is
        ''' busy; it starts at 0.
        ''' </summary>
        Dim LastAdvancedSearch As Double = 0

        ''' <summary>
        ''' Search.Filter is run as the command text. A connection passed in is used as is and must
        ''' already be open; it is never closed here. Returns Search, or Nothing when the query fails
        ''' or retries run out.
        ''' </summary>
        Public Function GetContactDB(ByVal Search As Search, Optional ByVal ConnectionObject As OleDb.OleDbConnection = Nothing) As Search

            Dim isExternalConnection As Boolean
            Dim oCommand As System.Data.OleDb.OleDbCommand
            Dim oConnection As System.Data.OleDb.OleDbConnection = Nothing
            Dim oReader As System.Data.OleDb.OleDbDataReader = Nothing
            Dim oContact As ContactItem
            Dim oCollection As New Collection
            Dim NumberOfRetries As Integer = 0


Retry:
            Try

                ' Decides ownership: a connection passed in is borrowed, otherwise one is opened
                ' here and closed on every exit.
                If ConnectionObject Is Nothing = False Then
                    isExternalConnection = True
                Else
                    isExternalConnection = False
                End If

                If isExternalConnection = False Then
                    ' An owned connection is opened fresh on each attempt, including each retry.
                    oConnection = New Data.OleDb.OleDbConnection(ConnectionString)
                    oConnection.Open()
                Else
                    oConnection = ConnectionObject
                End If

                oCommand = New Data.OleDb.OleDbCommand
                oCommand.Connection = oConnection
                oCommand.CommandText = Search.Filter
                oReader = oCommand.ExecuteReader

                ' With no rows, Results keeps whatever it held before, which for a new Search from
                ' AdvancedSearch is its initial value.
                If oReader.HasRows = True Then

                    Select Case Search.Tag

                        ' Family tags need one value: only the first column of the first row is
                        ' kept, as a one-item collection.
                        Case "FamilyFirstName", "FamilyBirthday", "FamilyEmail"
                            oReader.Read()
                            oCollection.Add(oReader.Item(0))
                            Search.Results = oCollection

                        Case Else

                            While oReader.Read()
                                System.Windows.Forms.Application.DoEvents()

                                ' Only oBGW2 is checked, since searches run on oBGW take the
                                ' single-row branch above. A cancel stops reading and keeps the
                                ' contacts built so far.
                                If oBGW2.CancellationPending = True Then
                                    Search.Results = oCollection
                                    Exit While
                                End If

                                oContact = New ContactItem
                                oContact.LastName = CheckNull(oReader.Item("LastName"))
                                oContact.FirstName = CheckNull(oReader.Item("FirstName"))
                                oContact.Gender = CheckNull(oReader.Item("Gender"))
                                oContact.EntryID = CheckNull(oReader.Item("EntryID"))
                                oContact.Importance = CheckNull(oReader.Item("Importance"))
                                oContact.CustomerID = CheckNull(oReader.Item("CustomerID"))
                                oContact.Email1Address = CheckNull(oReader.Item("Email1Address"))

                                oContact.Importance = CheckNull(oReader.Item("Importance"))
                                oContact.Title = CheckNull(oReader.Item("Title"))
                                oContact.HomeAddressCity = CheckNull(oReader.Item("HomeAddressCity"))
                                oContact.HomeAddressCountry = CheckNull(oReader.Item("HomeAddressCountry"))
                                oContact.HomeAddressPostalCode = CheckNull(oReader.Item("HomeAddressPostalCode"))
                                oContact.HomeAddressStreet = CheckNull(oReader.Item("HomeAddressStreet"))
                                oContact.HomeTelephoneNumber = CheckNull(oReader.Item("HomeTelephoneNumber"))
                                oContact.MobileTelephoneNumber = CheckNull(oReader.Item("MobileTelephoneNumber"))
                                oContact.User1 = CheckNull(oReader.Item("User1"))
                                ' Birthday is copied only when the column is not DBNull, so the
                                ' ContactItem keeps its own default otherwise.
                                If oReader.Item("Birthday") Is DBNull.Value = False Then oContact.Birthday = oReader.Item("Birthday")
                                oContact.Body = CheckNull(oReader.Item("Body"))
                                oContact.ServiceNote = CheckNull(oReader.Item("ServiceNote"))
                                oContact.Company = CheckNull(oReader.Item("Company"))
                                oContact.Newsletter = CheckNull(oReader.Item("Newsletter"))

                                ' Last name "A" with first name "B" gives "A, B"; with an empty
                                ' first name the combined field is just "A".
                                If CheckNull(oReader.Item("FirstName")) <> "" Then
                                    oContact.LastNameAndFirstName = CheckNull(oReader.Item("LastName")) & ", " & CheckNull(oReader.Item("FirstName"))
                                Else
                                    oContact.LastNameAndFirstName = CheckNull(oReader.Item("LastName"))
                                End If

                                ' Reading a column the query did not return throws; the catch
                                ' keeps the contact and leaves NumberOfReservations unset.
                                Try
                                    If Not oReader.Item("NumberOfReservations") Is Nothing Then
                                        oContact.NumberOfReservations = oReader.Item("NumberOfReservations")
                                    End If
                                Catch ex As Exception
                                End Try

                                oCollection.Add(oContact)

                            End While

                            Search.Results = oCollection

                    End Select
                End If

                ' The reader is closed here on success; an owned connection is closed by the
                ' Finally block.
                Try
                    oReader.Close()
                Catch ex As Exception
                End Try

                Return Search

            Catch oOLEDBE As OleDb.OleDbException

                ' Only this one OLE DB error code is retried. The counter reaches 1 on the first
                ' failure, and the fifth failure returns Nothing, so a query gets at most five
                ' attempts.
                If oOLEDBE.ErrorCode = -2147467259 Then
                    NumberOfRetries += 1
                    If NumberOfRetries < 5 Then
                        Try
                            ' The reader is Nothing when the failure came before ExecuteReader;
                            ' the resulting error is swallowed.
                            oReader.Close()
                        Catch ex As Exception

                        End Try
                        System.Windows.Forms.Application.DoEvents()
                        Try
                            ' Only an owned connection is dropped so the retry opens a fresh one;
                            ' a borrowed connection is reused as it is.
                            If isExternalConnection = False Then
                                oConnection.Close()
                                oConnection.Dispose()
                                oConnection = Nothing
                            End If
                        Catch ex As Exception

                        End Try
                        System.Windows.Forms.Application.DoEvents()

                        GoTo Retry
                    Else
                        Return Nothing
                    End If
                End If

                ' Any other OLE DB error returns Nothing at once and, unlike the general catch
                ' below, leaves Results untouched.
                Return Nothing

            Catch ex As Exception
                ' Any other error is not retried. Whatever rows were read so far stay in Results,
                ' and Nothing tells the failure.
                Search.Results = oCollection
                Return Nothing
            Finally
                Try
                    ' Runs on every exit, including the jump back to Retry, and closes only
                    ' connections this method opened.
                    If oConnection Is Nothing = False AndAlso isExternalConnection = False Then oConnection.Close()
                Catch ex As Exception
                End Try
            End Try

        End Function

        ''' <summary>
        ''' Runs on the worker thread. Result is set even when a cancel was requested, but once
        ''' Cancel is set the completed handler reports Nothing instead of reading it.
        ''' </summary>
        Private Sub oBGW_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles oBGW.DoWork
            Dim BW As System.ComponentModel.BackgroundWorker = CType(sender, System.ComponentModel.BackgroundWorker)
            Dim oSearchObject As Search = CType(e.Argument, Search)
            e.Result = GetContactDB(oSearchObject)
            If BW.CancellationPending = True Then e.Cancel = True
        End Sub

        ''' <summary>
        ''' Three outcomes: a cancelled run raises AdvancedSearchComplete with Nothing, an exception
        ''' thrown in DoWork raises AdvancedSearchStopped with Nothing, and a finished run publishes
        ''' its Search.
        ''' </summary>
        Private Sub oBGW_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles oBGW.RunWorkerCompleted
            If e.Cancelled = True Then
                RaiseEvent AdvancedSearchComplete(Nothing)
            ElseIf e.Error IsNot Nothing Then
                RaiseEvent AdvancedSearchStopped(Nothing)
            Else

                'SUCCSESS

                Try

                    ' When GetContactDB returned Nothing, this cast throws, the catch skips the
                    ' flags, and AdvancedSearchComplete is still raised, with Nothing. Results can
                    ' also be Nothing after a query with no rows; the flags are set all the same.
                    modAsync.oSearchObjectResults = DirectCast(DirectCast(e.Result, Search).Results, Collection)
                    modAsync.oSearchObjectTag = DirectCast(e.Result, Search).Tag
                    Select Case modAsync.oSearchObjectTag
                        Case "FamilyFirstName", "FamilyBirthday", "FamilyEmail"
                            modAsync.bolDBContactsCountCompleted = True
                        Case Else
                            modAsync.bolDBContactsSearchCompleted = True
                    End Select

                Catch ex As Exception
                End Try

                RaiseEvent AdvancedSearchComplete(e.Result)
            End If

        End Sub

        ''' <summary>
        ''' Raised by both completed handlers only when DoWork itself threw.
        ''' </summary>
        Event AdvancedSearchStopped(ByVal SearchObject As Search)

        Private Sub oBGW2_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles oBGW2.DoWork
            Dim BW As System.ComponentModel.BackgroundWorker = CType(sender, System.ComponentModel.BackgroundWorker)
            Dim oSearchObject As Search = CType(e.Argument, Search)
            ' Runs on oBGW2's thread, so cancellation by a newer AdvancedSearch call is seen
            ' inside GetContactDB's reading loop.
            e.Result = GetContactDB(oSearchObject)
            ' As on oBGW, a search cancelled by a newer one raises AdvancedSearchComplete with Nothing
            ' and its partial results are dropped.
            If BW.CancellationPending = True Then
                e.Cancel = True
            End If
        End Sub

        ''' <summary>
        ''' Same outcomes as the oBGW handler, but it writes the modAsync fields ending in 2.
        ''' AdvancedSearch never sends the Family tags here, so in practice only
        ''' bolDBContactsSearchCompleted is set.
        ''' </summary>
        Private Sub oBGW2_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles oBGW2.RunWorkerCompleted

            If e.Cancelled = True Then
                RaiseEvent AdvancedSearchComplete(Nothing)
            ElseIf e.Error IsNot Nothing Then
                RaiseEvent AdvancedSearchStopped(Nothing)
            Else

                'SUCCSESS

                Try

                    modAsync.oSearchObjectResults2 = DirectCast(DirectCast(e.Result, Search).Results, Collection)
                    modAsync.oSearchObjectTag2 = DirectCast(e.Result, Search).Tag
                    Select Case modAsync.oSearchObjectTag2
                        Case "FamilyFirstName", "FamilyBirthday", "FamilyEmail"
                            modAsync.bolDBContactsCountCompleted = True
                        Case Else
                            modAsync.bolDBContactsSearchCompleted = True
                    End Select

                Catch ex As Exception

                End Try

                RaiseEvent AdvancedSearchComplete(e.Result)
            End If
        End Sub

        Public Event MAPILogonComplete()

#End Region

        ''' <summary>
        ''' CancelAsync throws InvalidOperationException on a BackgroundWorker without
        ''' WorkerSupportsCancellation, and AdvancedSearch calls it on both workers.
        ''' </summary>
        Public Sub New()
            oBGW.WorkerSupportsCancellation = True
            oBGW2.WorkerSupportsCancellation = True
        End Sub

    End Class

    Public Class ExplorersClass

#Region "Properties"

        Private mExplorers As Microsoft.VisualBasic.Collection

        'Retrieves the number of Explorer objects in the Explorers collection.
        Public ReadOnly Property Count() As Integer
            Get
                ' Reads the count of the underlying Collection.
                Return mExplorers.Count
            End Get
        End Property
#End Region

#Region "Events"

        Event NewExplorer(ByVal Explorer As Explorer)

#End Region

    End Class

    ''' <summary>
    ''' Adds nothing to Explorer; it exists as a separate type name with the same members.
    ''' </summary>
    Public Class ExplorerClass
        Inherits Explorer

    End Class

    Public Class Explorer

#Region "Properties"

        Private mCommandBars As Microsoft.Office.Core.CommandBars

        Public ReadOnly Property CommandBars() As Microsoft.Office.Core.CommandBars
            Get
                ' Returns the stored field; no member of Explorer assigns it.
                Return mCommandBars
            End Get
        End Property

        Public Class Selection
            ''' <summary>
            ''' The empty getter returns Nothing for any index.
            ''' </summary>
            Public Shared ReadOnly Property Item(ByVal Index As Integer)
                Get

                End Get
            End Property
        End Class

#End Region

#Region "Events"

        Event ExplorerEvents_10_Event_Activate()
        Event ExplorerEvents_Event_Close()
        Event ExplorerEvents_Event_Deactivate()

#End Region

    End Class

    Public Class InspectorsClass
        Event NewInspector(ByVal Inspector As Inspector)

        Public ReadOnly Property Count() As Integer
            Get
                ' Always 0, whatever inspectors exist.
                Return 0
            End Get
        End Property
    End Class

    Public Class Inspector

        ''' <summary>
        ''' The empty getter returns Nothing.
        ''' </summary>
        Public ReadOnly Property CurrentItem()
            Get

            End Get
        End Property

        Public ReadOnly Property CommandBars() As Object
            Get

            End Get
        End Property

    End Class

    Public Class MAPIFolder

#Region "Properties"

        Private mName As String
        Private mFolderPath As String
        Private mDefaultItemType As Integer

        Public Class Parent
            Public Shared ReadOnly Property Name As String
                Get

                End Get
            End Property
        End Class

        ''' <summary>
        ''' Name and FolderPath are plain stored values with no checks.
        ''' </summary>
        Public Property Name() As String
            Get
                Return mName
            End Get
            Set(ByVal value As String)
                mName = value
            End Set
        End Property

        Public Property FolderPath() As String
            Get
                Return mFolderPath
            End Get
            Set(ByVal value As String)
                mFolderPath = value
            End Set
        End Property

        ''' <summary>
        ''' Each access builds a new empty Items, so nothing added through one result is seen by the
        ''' next.
        ''' </summary>
        Public ReadOnly Property Items() As Items
            Get
                Return New Items
            End Get
        End Property

        ''' <summary>
        ''' Every index returns a fresh empty Folders.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal Index) As Folders
            Get
                Return New Folders
            End Get
        End Property

        Public ReadOnly Property Folders() As Folders
            Get
                ' Also new on each access, so folders never accumulate under a MAPIFolder.
                Return New Folders
            End Get
        End Property

        ''' <summary>
        ''' Has no setter, so it reports the field's value, 0 unless a member of this class assigns
        ''' it.
        ''' </summary>
        Public ReadOnly Property DefaultItemType() As Integer
            Get
                Return mDefaultItemType
            End Get
        End Property

#End Region

#Region "Methods"

        Public Sub Delete()

        End Sub

        Public Function Views() As Views

        End Function

        Public Function CurrentView() As View

        End Function

#End Region

    End Class

    ''' <summary>
    ''' Inheriting MAPIFolder gives each Folders the Name, FolderPath and the fresh-per-access Items
    ''' and Folders described above.
    ''' </summary>
    Public Class Folders
        Inherits MAPIFolder

#Region "Properties"

        Private mStoreID As String

        Public Property StoreID() As String
            Get
                Return mStoreID
            End Get
            Set(ByVal value As String)
                mStoreID = value
            End Set
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                ' Always 0, whatever Add was called with.
                Return 0
            End Get
        End Property

#End Region

#Region "Methods"

        Public Function Add(ByVal Name As String, Optional ByVal Type As Object = Nothing) As MAPIFolder

        End Function

#End Region

    End Class

End Namespace
