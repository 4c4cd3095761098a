' Declares classes in the Office.Interop.Outlook namespace that follow Outlook's appointment
' model. AppointmentItem keeps each property's value in a private field: the getter returns it and
' the setter overwrites it, with no checks or conversion. _AppointmentItem inherits all of that
' unchanged. Each AppointmentItem creates its own FormDescriptionClass when it is constructed.
Namespace Office.Interop.Outlook
''' <summary>
''' Adds no members, so every property, method and event comes from AppointmentItem.
''' </summary>
Public Class _AppointmentItem
    Inherits AppointmentItem
End Class

Public Class UserProperties
    ''' <summary>
    ''' Index has no As clause, so it is typed Object and accepts any argument type.
    ''' </summary>
    Default Public Property Item(ByVal Index) As UserProperty
        Get
        End Get
        Set(ByVal Value As UserProperty)
        End Set
    End Property
    ''' <summary>
    ''' Find and Add are Shared, so they are called on the UserProperties class rather than on an
    ''' instance; Add has no As clause, so its return type is Object.
    ''' </summary>
    Public Shared Function Find(ByVal PropertyName As String) As UserProperty
    End Function
    Public Shared Function Add()
    End Function
End Class

Public Class UserProperty
    Public Property Value() As String
        Get
        End Get
        Set(ByVal Value As String)
        End Set
    End Property
End Class


Public Class AppointmentItem
    ''' <summary>
    ''' Cancel is ByRef, so a handler that sets it to True changes the raiser's variable.
    ''' </summary>
    Event Open(ByRef Cancel As Boolean)
    Event BeforeDelete(ByVal Item As Object, ByRef Cancel As Boolean)
    Dim mStart As Date
    Dim mEnd As Date
    Dim mCheckInTime As Date
    Dim mCheckOutTime As Date
    Dim mReplyTime As String
    Dim mSubject As String
    Dim mBody As String
    Dim mLocation As String
    Dim mEntryID As String = ""
    Dim mMessageClass As String
    Dim mBillingInformation As String
    ''' <summary>
    ''' Importance and BusyStatus are held as strings and start with fixed values, while the other
    ''' string fields stay Nothing until a setter runs.
    ''' </summary>
    Dim mImportance As String = "1"
    Dim mBusyStatus As String = "2"
    Dim mReminderSet As Boolean
    ''' <summary>
    ''' Held as an Integer rather than a Boolean, so callers store and read a number.
    ''' </summary>
    Dim mAllDayEvent As Integer
    Dim mCategories As String
    ''' <summary>
    ''' Created once per AppointmentItem, so it is never Nothing unless a caller assigns over this
    ''' public field.
    ''' </summary>
    Public FormDescription As New FormDescriptionClass

    Property ReminderSet() As Boolean
        Get
            ' Assigning to the property name sets the getter's return value, which matches the
            ' Return used by the other getters.
            ReminderSet = mReminderSet
        End Get
        Set(ByVal Value As Boolean)
            mReminderSet = Value
        End Set
    End Property
    Property EntryID() As String
        Get
            Return mEntryID
        End Get
        Set(ByVal Value As String)
            mEntryID = Value
        End Set
    End Property
    Public Function UserProperties() As UserProperties
    End Function

    Property MessageClass() As String
        Get
            Return mMessageClass
        End Get
        Set(ByVal Value As String)
            mMessageClass = Value
        End Set
    End Property
    Property Start() As Date
        Get
            Return mStart
        End Get
        Set(ByVal Value As Date)
            mStart = Value
        End Set
    End Property
    ''' <summary>
    ''' Brackets are needed because End is a reserved keyword in Visual Basic.
    ''' </summary>
    Property [End]() As Date
        Get
            Return mEnd

        End Get
        Set(ByVal Value As Date)
            mEnd = Value
        End Set
    End Property
    Property CheckInTime() As Date
        Get
            Return mCheckInTime
        End Get
        Set(ByVal Value As Date)
            mCheckInTime = Value
        End Set
    End Property
    Property CheckOutTime() As Date
        Get
            Return mCheckOutTime
        End Get
        Set(ByVal Value As Date)
            mCheckOutTime = Value
        End Set
    End Property
    ''' <summary>
    ''' Unlike Start, End, CheckInTime and CheckOutTime, this time is kept as a String, so no date
    ''' parsing or validation happens here.
    ''' </summary>
    Property ReplyTime() As String
        Get
            Return mReplyTime
        End Get
        Set(ByVal Value As String)
            mReplyTime = Value
        End Set
    End Property
    Property Subject() As String
        Get
            Return mSubject
        End Get
        Set(ByVal Value As String)
            mSubject = Value
        End Set
    End Property
    Property Body() As String
        Get
            Return mBody
        End Get
        Set(ByVal Value As String)
            mBody = Value
        End Set
    End Property
    Property Location() As String
        Get
            Return mLocation
        End Get
        Set(ByVal Value As String)
            mLocation = Value
        End Set
    End Property
    Public Sub Save()
    End Sub
    Public Sub Delete()
    End Sub
    Property Importance() As String
        Get
            Return mImportance
        End Get
        Set(ByVal Value As String)
            mImportance = Value
        End Set
    End Property
    Property BusyStatus() As String
        Get
            Return mBusyStatus
        End Get
        Set(ByVal Value As String)
            mBusyStatus = Value
        End Set
    End Property
    Property BillingInformation() As String
        Get
            Return mBillingInformation
        End Get
        Set(ByVal Value As String)
            mBillingInformation = Value
        End Set
    End Property
    ''' <summary>
    ''' When the caller omits CloseArgument, it is 0.
    ''' </summary>
    Public Sub Close(Optional ByVal CloseArgument As Integer = 0)
    End Sub
    Property AllDayEvent() As Integer
        Get
            Return mAllDayEvent
        End Get
        Set(ByVal Value As Integer)
            mAllDayEvent = Value
        End Set
    End Property
    Property Categories() As String
        Get
            Return mCategories
        End Get
        Set(ByVal Value As String)
            mCategories = Value
        End Set
    End Property
End Class

Public Class FormDescriptionClass
    Property Name() As String
        Get
        End Get
        Set(ByVal Value As String)
        End Set
    End Property
    ''' <summary>
    ''' Folder is optional and is Nothing when omitted.
    ''' </summary>
    Public Sub PublishForm(ByVal Registry As Integer, Optional ByVal Folder As Object = Nothing)
    End Sub
End Class

End Namespace
