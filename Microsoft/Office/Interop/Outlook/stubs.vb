' Declares Outlook- and Office-named classes and enumerations whose members mostly return Nothing,
' zero or False and whose setters drop the assigned value, so code written against these shapes
' compiles and runs without any mail store behind it. Only Items.IncludeRecurrences and the three
' Search properties keep what is assigned, and Items.Add is the only member that builds an object.
' The enumerations carry fixed integers, and several give two names the same value.
Namespace Office.Interop.Outlook
Public Class View
    ''' <summary>
    ''' The getter always returns Nothing and the setter ignores its value, so reading Name straight
    ''' after assigning it still gives Nothing; XML behaves the same way.
    ''' </summary>
    Public Property Name() As String
        Get
            Return Nothing
        End Get
        Set(ByVal value As String)
        End Set
    End Property
    Public Property XML() As String
        Get
            Return Nothing
        End Get
        Set(ByVal value As String)
        End Set
    End Property
    ''' <summary>
    ''' Save, Delete and Apply have empty bodies, so calling them in any order changes nothing.
    ''' </summary>
    Public Sub Save()
    End Sub
    Public Sub Delete()
    End Sub
    Public Sub Apply()
    End Sub

End Class
Public Class Views
    ''' <summary>
    ''' Returns Nothing for every index, so a caller that reads a member of the result gets a
    ''' NullReferenceException.
    ''' </summary>
    Default Public Property Item(ByVal Index As Object) As View
        Get
            Return Nothing
        End Get
        Set(ByVal value As View)
        End Set
    End Property
    ''' <summary>
    ''' Returns Nothing whatever name, type or save option is passed; SaveOption is 0 when omitted.
    ''' </summary>
    Public Function Add(ByVal Name As String, ByVal ViewType As Integer, Optional ByVal SaveOption As Integer = 0) As View
        Return Nothing
    End Function
End Class
''' <summary>
''' Both names equal 0, so a value of this type cannot tell them apart; OlUserPropertyType,
''' OlInspectorClose, MsoControlType and MsoButtonState do the same.
''' </summary>
Public Enum OlWindowState
    olNormalWindow = 0
    olMinimized = 0
End Enum
Public Enum OlViewType
    olTableView
End Enum
Public Enum OlViewSaveOption
    olViewSaveOptionThisFolderEveryone
End Enum
Public Enum OlFormRegistry
    olFolderRegistry
End Enum
Public Enum OlDefaultFolders
    olFolderCalendar = 9
    olFolderContacts = 10
    olFolderDeletedItems = 3
    olFolderDrafts = 16
    olFolderInbox = 6
    olFolderJournal = 11
    olFolderNotes = 12
    olFolderOutbox = 4
    olFolderSentMail = 5
    olFolderTasks = 13
    olPublicFoldersAllPublicFolders = 18
End Enum
Public Enum OlUserPropertyType
    olText = 0
    olNumber = 0
End Enum
Public Enum OlGender
    olUnspecified = 0
    olFemale = 1
    olMale = 2
End Enum
''' <summary>
''' Values run 0 through 7 without gaps, so any integer in that range converts to exactly one named
''' member.
''' </summary>
Public Enum OlItemType
    olMailItem = 0
    olAppointmentItem = 1
    olContactItem = 2
    olTaskItem = 3
    olJournalItem = 4
    olNoteItem = 5
    olPostItem = 6
    olDistributionListItem = 7
End Enum
Public Enum OlInspectorClose
    olSave = 0
    olDiscard = 0
End Enum
Public Enum OlImportance
    olImportanceLow = 0
    olImportanceNormal = 1
    olImportanceHigh = 2
End Enum
Public Enum OlBodyFormat
    olFormatUnspecified = 0
    olFormatPlain = 1
    olFormatHTML = 2
End Enum
Public Class NoteItem
    Public Property Subject() As String
        Get
            Return Nothing
        End Get
        Set(ByVal value As String)
        End Set
    End Property
End Class
Public Class TaskItem
    Public Property Subject() As String
        Get
            Return Nothing
        End Get
        Set(ByVal value As String)
        End Set
    End Property
    ''' <summary>
    ''' Mileage is typed String; like Subject, it always returns Nothing.
    ''' </summary>
    Public Property Mileage() As String
        Get
            Return Nothing
        End Get
        Set(ByVal value As String)
        End Set
    End Property
End Class
Public Class Selection
    ''' <summary>
    ''' Count is always 0, so a loop from 1 to Count never runs its body.
    ''' </summary>
    Public Property Count() As Integer
        Get
            Return 0
        End Get
        Set(ByVal value As Integer)
        End Set
    End Property
    Default Public Property Item(ByVal Index As Object) As Object
        Get
            Return Nothing
        End Get
        Set(ByVal value As Object)
        End Set
    End Property
End Class
Public Class Items
    Implements ICollection
    ''' <summary>
    ''' The only property of Items that keeps its value, held in mIncludeRecurrences.
    ''' </summary>
    Public Property IncludeRecurrences() As Boolean
        Get
            Return mIncludeRecurrences
        End Get
        Set(ByVal Value As Boolean)
            mIncludeRecurrences = Value
        End Set
    End Property
    Private mIncludeRecurrences As Boolean
    ''' <summary>
    ''' These events are declared but nothing in this class raises them.
    ''' </summary>
    Public Event ItemRemove()
    Public Event ItemChange(ByVal Item As Object)
    Public Event ItemAdd(ByVal Item As Object)

    ''' <summary>
    ''' Both this Count and the ICollection Count return 0.
    ''' </summary>
    Public ReadOnly Property Count() As Integer
        Get
            Return 0
        End Get
    End Property
    Default Public ReadOnly Property Item(ByVal Index As Object) As Object
        Get
            Return Nothing
        End Get
    End Property
    Public Sub Sort(ByVal SortCriteria As String, Optional ByVal Descending As Boolean = False)
    End Sub
    ''' <summary>
    ''' Returns Nothing, so chaining a member onto the result, such as Restrict(filter).Count,
    ''' throws a NullReferenceException.
    ''' </summary>
    Public Function [Restrict](ByVal RestrictCriteria As String) As Items
        Return Nothing
    End Function
    ''' <summary>
    ''' GetFirst, GetNext, GetPrevious and GetLast all return Nothing, so a loop that starts at
    ''' GetFirst and stops on Nothing ends at once.
    ''' </summary>
    Public Function GetNext() As Object
        Return Nothing
    End Function
    Public Function GetPrevious() As Object
        Return Nothing
    End Function
    Public Function GetLast() As Object
        Return Nothing
    End Function
    Public Function GetFirst() As Object
        Return Nothing
    End Function
    ''' <summary>
    ''' Builds a new MailItem on each call and returns it as Object.
    ''' </summary>
    Public Function Add() As Object
        Return New MailItem
    End Function
    Public Sub CopyTo(ByVal array As Array, ByVal index As Integer) Implements ICollection.CopyTo
    End Sub
    Private ReadOnly Property ICollection_Count() As Integer Implements ICollection.Count
        Get
            Return 0
        End Get
    End Property
    Public ReadOnly Property IsSynchronized() As Boolean Implements ICollection.IsSynchronized
        Get
            Return False
        End Get
    End Property
    Public ReadOnly Property SyncRoot() As Object Implements ICollection.SyncRoot
        Get
            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' Returns Nothing, so a For Each over Items fails when it tries to move the missing
    ''' enumerator.
    ''' </summary>
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements ICollection.GetEnumerator
        Return Nothing
    End Function
End Class
''' <summary>
''' Unlike the other classes here, Search keeps Tag, Results and Filter in private fields and
''' returns them unchanged.
''' </summary>
Public Class Search
    Public Property Tag() As String
        Get
            Return mTag
        End Get
        Set(ByVal value As String)
            mTag = value
        End Set
    End Property
    Public Property Results() As Object
        Get
            Return mResults
        End Get
        Set(ByVal value As Object)
            ' The incoming Object is cast to Microsoft.VisualBasic.Collection: Nothing is stored
            ' as is, and any other type throws InvalidCastException.
            mResults = CType(value, Microsoft.VisualBasic.Collection)
        End Set
    End Property
    Public Sub [Stop]()
    End Sub
    Public Property Filter() As String
        Get
            Return mFilter
        End Get
        Set(ByVal value As String)
            mFilter = value
        End Set
    End Property
    Private mTag As String
    Private mResults As Microsoft.VisualBasic.Collection
    Private mFilter As String
End Class
Public Class FormDescription
    Public Property Name() As String
        Get
            Return Nothing
        End Get
        Set(ByVal value As String)
        End Set
    End Property
    ''' <summary>
    ''' Empty body; Folder is Nothing when omitted.
    ''' </summary>
    Public Sub PublishForm(ByVal Registry As Integer, Optional ByVal Folder As Object = Nothing)
    End Sub
End Class
End Namespace

Namespace Office.Core
Public Enum MsoControlType
    msoControlPopup = 0
    msoControlButton = 0
End Enum
Public Enum MsoButtonState
    msoButtonUp = 0
    msoButtonDown = 0
End Enum
Public Enum MsoAppLanguageID
    msoLanguageIDUI = 0
End Enum
End Namespace
