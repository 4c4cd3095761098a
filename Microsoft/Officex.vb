''' <summary>
''' Defines a tree of nested classes and enums that follows the member names of the Office
''' command-bar and Outlook interop object models. Core gathers the command-bar types and their
''' enums, and Interop.Outlook gathers the application, explorer, inspector, item, folder and
''' namespace types with their enums. Members take three forms: properties that read and write one
''' private field, members with empty bodies that return their type's default (Nothing, 0 or False)
''' and change nothing, and declared events. Fields get values only from initializers or from
''' property setters a caller invokes. Enum members carry no explicit values, so each enum numbers
''' from 0 in declaration order.
''' </summary>
Public Class Officex
    ''' <summary>
    ''' Groups the command-bar classes and the Mso enums and holds no members of its own.
    ''' </summary>
    Class Core

        Class CommandBarButton
            ''' <summary>
            ''' Because CancelDefault is ByRef, a handler can set it to True and the code that
            ''' raises Click can read that value back after RaiseEvent returns. Nothing in this
            ''' class raises the event.
            ''' </summary>
            Public Event Click(ByVal Ctrl As Microsoft.Office.Core.CommandBarButton, ByRef CancelDefault As Boolean)
            Dim mState As Integer
            Dim mFaceID As Integer
            Dim mCaption As String
            Dim mStyle As Integer
            ''' <summary>
            ''' State, FaceID and Style are plain Integers, so an MsoButtonState member converts in
            ''' implicitly and any other number is stored unchanged.
            ''' </summary>
            Public Property State() As Integer
                Get
                    Return mState
                End Get
                Set(ByVal Value As Integer)
                    mState = Value
                End Set
            End Property
            Public Property FaceID() As Integer
                Get
                    Return mFaceID
                End Get
                Set(ByVal Value As Integer)
                    mFaceID = Value
                End Set
            End Property
            Public Property Caption() As String
                Get
                    Return mCaption
                End Get
                Set(ByVal Value As String)
                    mCaption = Value
                End Set
            End Property
            Public Property Style() As Integer
                Get
                    Return mStyle
                End Get
                Set(ByVal Value As Integer)
                    mStyle = Value
                End Set
            End Property

        End Class

        Class CommandBars
            Dim mCommandBar As CommandBar

            ''' <summary>
            ''' Index is ignored. Every key reads and writes the one mCommandBar field, so after
            ''' Item("A") = x, Item("B") also returns x.
            ''' </summary>
            Default Public Property Item(ByVal Index As String) As CommandBar
                Get
                    Return mCommandBar
                End Get
                Set(ByVal Value As CommandBar)
                    mCommandBar = Value
                End Set
            End Property
        End Class
        Class CommandBarPopup
            Dim mCaption As String
            ''' <summary>
            ''' Each popup builds its own clsControls when it is constructed, so Controls is set on
            ''' every new popup.
            ''' </summary>
            Public Controls As New clsControls
            Class clsControls
                ''' <summary>
                ''' The body is empty, so Add returns Nothing whatever is passed. Type = Nothing on
                ''' an Integer parameter means its default is 0.
                ''' </summary>
                Function Add(Optional ByVal Item As Object = Nothing, Optional ByVal Key As String = Nothing, Optional ByVal Before As Object = Nothing, Optional ByVal After As Object = Nothing, Optional ByVal Temporary As Boolean = False, Optional ByVal Type As Integer = Nothing) As CommandBarButton

                End Function
                ''' <summary>
                ''' The getter is empty, so every Index yields Nothing.
                ''' </summary>
                Default Public ReadOnly Property Item(ByVal Index As String) As CommandBarPopup
                    Get

                    End Get
                End Property
            End Class
            Dim mTag As String
            ''' <summary>
            ''' This is the popup's own default property, separate from the one on Controls, and it
            ''' also returns Nothing for every Index.
            ''' </summary>
            Default Public ReadOnly Property Item(ByVal Index As String) As CommandBarPopup
                Get

                End Get
            End Property
            Public Property Caption() As String
                Get
                    Return mCaption
                End Get
                Set(ByVal Value As String)
                    mCaption = Value
                End Set
            End Property
            Public Property Tag() As String
                Get
                    Return mTag
                End Get
                Set(ByVal Value As String)
                    mTag = Value
                End Set
            End Property
        End Class
        Class CommandBar
            Class clsControls
                ''' <summary>
                ''' The two Add overloads differ only in whether a leading Item argument is present.
                ''' A four-argument call binds here and a three-argument call binds to the next one,
                ''' and both return Nothing.
                ''' </summary>
                Function Add(ByVal Item As Object, ByVal Key As String, ByVal Before As Object, ByVal After As Object) As CommandBar

                End Function
                Function Add(ByVal Key As String, ByVal Before As Object, ByVal After As Object) As CommandBar

                End Function
            End Class
        End Class

        Class CommandBarControl


        End Class

        ''' <summary>
        ''' msoControlButton is 0 and msoControlPopup is 1, so reordering these members changes the
        ''' number behind each name for any caller that stored it.
        ''' </summary>
        Public Enum MsoControlType
            msoControlButton
            msoControlPopup
        End Enum

        ''' <summary>
        ''' msoButtonUP is 0 and msoButtonDown is 1.
        ''' </summary>
        Public Enum MsoButtonState
            msoButtonUP
            msoButtonDown
        End Enum

        Public Enum MsoAppLanguageID
            msoLanguageIDUI
        End Enum
    End Class
    Class Interop
        Class Outlook
            Class Application
                Class LanguageSettings
                    ''' <summary>
                    ''' Shared and parameterized, so it is read as LanguageSettings.LanguageID(n)
                    ''' without an Application instance. The empty getter returns 0 for every
                    ''' argument.
                    ''' </summary>
                    Public Shared ReadOnly Property LanguageID(ByVal Argument As Integer) As Integer
                        Get

                        End Get
                    End Property
                End Class
                ''' <summary>
                ''' These events are only declared. A handler attached with WithEvents or AddHandler
                ''' runs only when some code calls RaiseEvent on them.
                ''' </summary>
                Event MAPILogonComplete()
                Event AdvancedSearchStopped(ByVal SearchObject As Microsoft.Office.Interop.Outlook.Search)
                Event AdvancedSearchComplete(ByVal SearchObject As Microsoft.Office.Interop.Outlook.Search)
                ''' <summary>
                ''' The empty body returns Nothing for every Argument.
                ''' </summary>
                Function GetNamespace(ByVal Argument As String) As [NameSpace]

                End Function
                ''' <summary>
                ''' With no As clause the return type is Object, and the empty body yields Nothing.
                ''' </summary>
                Function CreateItem(ByVal Argument As Integer)

                End Function
                ''' <summary>
                ''' Declared without a type, so it is an Object field. No member here assigns it, so
                ''' ActiveExplorer reads Nothing.
                ''' </summary>
                Dim mActiveExplorer

                ReadOnly Property Inspectors() As InspectorsClass
                    Get

                    End Get
                End Property
                Dim mVersion As String

                ''' <summary>
                ''' There is no setter, and nothing in the class assigns mVersion, so Version reads
                ''' Nothing.
                ''' </summary>
                ReadOnly Property Version() As String
                    Get
                        Return mVersion
                    End Get
                End Property
                ReadOnly Property ActiveExplorer()
                    Get
                        Return mActiveExplorer
                    End Get

                End Property

                Dim mExplorers As ExplorersClass

                ''' <summary>
                ''' There is no setter, and mExplorers has no initializer, so this reads Nothing
                ''' unless something else in the class assigns the field.
                ''' </summary>
                ReadOnly Property Explorers() As ExplorersClass
                    Get
                        Return mExplorers

                    End Get
                End Property

                ''' <summary>
                ''' Returns a MailItemClass, not a MailItem. The two classes share no base type
                ''' here, so the result cannot be assigned to a MailItem variable.
                ''' </summary>
                Function CreateItemFromTemplate(ByVal TemplatePath As String) As MailItemClass

                End Function
            End Class

            Class ExplorersClass
                Event NewExplorer(ByVal Explorer As Microsoft.Office.Interop.Outlook.Explorer)
                Dim mExplorers As Microsoft.VisualBasic.Collection
                ''' <summary>
                ''' Reads the Visual Basic Collection's Count, so mExplorers must refer to a
                ''' Collection first; while it is Nothing, the read throws NullReferenceException.
                ''' </summary>
                ReadOnly Property Count() As Integer
                    Get
                        Return mExplorers.Count
                    End Get
                End Property
            End Class

            Class ExplorerClass

            End Class

            Class InspectorsClass
                Event NewInspector(ByVal Inspector As Microsoft.Office.Interop.Outlook.Inspector)
            End Class
            Class Search
                Dim mTag As String
                Dim mResults As Microsoft.VisualBasic.Collection
                Property Tag() As String
                    Get
                        Return mTag
                    End Get
                    Set(ByVal Value As String)
                        mTag = Value
                    End Set
                End Property
                ''' <summary>
                ''' With no As clause, this returns the Collection typed as Object, so callers reach
                ''' its members late-bound.
                ''' </summary>
                ReadOnly Property Results()
                    Get
                        Return mResults
                    End Get
                End Property
            End Class
            Class Explorer
                Dim mCommandBars As Microsoft.Office.Core.CommandBars
                ''' <summary>
                ''' Read-only over mCommandBars, which has no initializer and no setter here.
                ''' </summary>
                ReadOnly Property CommandBars() As Microsoft.Office.Core.CommandBars
                    Get
                        Return mCommandBars
                    End Get
                End Property
                Class Selection
                    ''' <summary>
                    ''' Selection is a nested class whose Item is Shared. It is reached as
                    ''' Explorer.Selection.Item(i) with no Explorer instance and returns Nothing for
                    ''' every index.
                    ''' </summary>
                    Public Shared ReadOnly Property Item(ByVal Index As Integer)
                        Get

                        End Get
                    End Property
                End Class

            End Class
            Class Inspector
                ''' <summary>
                ''' Untyped and empty, so CurrentItem is an Object that reads Nothing.
                ''' </summary>
                ReadOnly Property CurrentItem()
                    Get

                    End Get
                End Property
            End Class
            ''' <summary>
            ''' Keeps appointment data in private fields behind setters that store values unchanged.
            ''' The nested UserProperties is Shared throughout, so it carries no per-item state.
            ''' </summary>
            Class AppointmentItem
                'Events::
                Event Open(ByRef Cancel As Boolean)
                ''' <summary>
                ''' As with Open, the ByRef Cancel parameter is how a handler signals back to
                ''' whatever raises the event.
                ''' </summary>
                Event BeforeDelete(ByVal Item As Object, ByRef Cancel As Boolean)

                'Properties::
                Property ReminderSet() As Boolean
                    Get
                        ' mReminderSet is declared further down; VB lets a member use a field
                        ' declared later in the same class.
                        Return mReminderSet
                    End Get
                    Set(ByVal Value As Boolean)
                        mReminderSet = Value
                    End Set
                End Property
                ''' <summary>
                ''' Starts as an empty string, so a new item's EntryID reads "" rather than Nothing,
                ''' unlike the other string fields here.
                ''' </summary>
                Dim mEntryID As String = ""
                Dim mMessageClass As String
                Dim mStart As Date
                Dim mEnd As Date
                Dim mReplyTime As String
                Dim mSubject As String
                Dim mBody As String
                Dim mLocation As String
                ''' <summary>
                ''' Importance and BusyStatus are strings with fixed initial values, not the
                ''' enum-typed Importance of the contact class. Comparisons against them are string
                ''' comparisons, so a number must be compared as its text.
                ''' </summary>
                Dim mImportance As String = "1"
                Dim mBusyStatus As String = "2"
                Dim mReminderSet As Boolean
                Property EntryID() As String
                    Get
                        Return mEntryID
                    End Get
                    Set(ByVal Value As String)
                        mEntryID = Value
                    End Set
                End Property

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
                ''' The brackets are needed because End is a VB keyword. No check keeps End after
                ''' Start.
                ''' </summary>
                Property [End]() As Date
                    Get
                        Return mEnd
                    End Get
                    Set(ByVal Value As Date)
                        mEnd = Value
                    End Set
                End Property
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
                'Methods::
                Sub Save()

                End Sub
                ''' <summary>
                ''' Save and Delete take no arguments and change no field of the item.
                ''' </summary>
                Sub Delete()

                End Sub
                Class UserProperties
                    ''' <summary>
                    ''' Shared, untyped and empty, so Add returns Nothing as Object and keeps
                    ''' nothing per item.
                    ''' </summary>
                    Shared Function Add()

                    End Function
                    ''' <summary>
                    ''' Returns Nothing for every PropertyName.
                    ''' </summary>
                    Shared Function Find(ByVal PropertyName As String) As UserProperty

                    End Function
                    Class UserProperty
                        ''' <summary>
                        ''' Value is Shared, so reading it through the Nothing that Find returns
                        ''' does not throw. The empty accessors mean a read gives Nothing and a
                        ''' written value is not kept.
                        ''' </summary>
                        Public Shared Property Value() As String
                            Get

                            End Get
                            Set(ByVal Value As String)

                            End Set
                        End Property
                    End Class
                End Class
            End Class
            ''' <summary>
            ''' Adds no members, so it behaves exactly like AppointmentItem and can be passed
            ''' wherever one is expected.
            ''' </summary>
            Class _AppointmentItem
                Inherits AppointmentItem

            End Class
            ''' <summary>
            ''' A different type from the ContactItem that carries contact fields. This one exposes
            ''' only Delete.
            ''' </summary>
            Class ContactItem
                Sub Delete()

                End Sub
            End Class


            Class MailItem
                Sub Send()

                End Sub
                ''' <summary>
                ''' Argument defaults to 0, the same number as OlInspectorClose.olSave, the first
                ''' member of that enum.
                ''' </summary>
                Sub Close(Optional ByVal Argument As Integer = 0)

                End Sub
                Sub Display()

                End Sub
                ''' <summary>
                ''' TargetFolder is untyped, so any object is accepted, and the empty body returns
                ''' Nothing.
                ''' </summary>
                Function Move(ByVal TargetFolder) As Object

                End Function
                ''' <summary>
                ''' Stored as Int32 rather than OlBodyFormat, so enum members convert in implicitly
                ''' and any other number is kept as is. olFormatHTML is 0, olFormatPlain is 1 and
                ''' olFormatUnspecified is 2.
                ''' </summary>
                Property BodyFormat() As Int32
                    Get
                        Return mBodyFormat
                    End Get
                    Set(ByVal Value As Int32)
                        mBodyFormat = Value
                    End Set
                End Property
                ''' <summary>
                ''' Body and HTMLBody are separate fields. Setting one leaves the other, and
                ''' BodyFormat, unchanged.
                ''' </summary>
                Property Body() As String
                    Get
                        Return mBody
                    End Get
                    Set(ByVal Value As String)
                        mBody = Value
                    End Set
                End Property
                ''' <summary>
                ''' The brackets are needed because To is a VB keyword.
                ''' </summary>
                Property [To]() As String
                    Get
                        Return mTo
                    End Get
                    Set(ByVal Value As String)
                        mTo = Value
                    End Set
                End Property
                Property HTMLBody() As String
                    Get
                        Return mHTMLBody
                    End Get
                    Set(ByVal Value As String)
                        mHTMLBody = Value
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
                Dim mSubject As String
                Dim mHTMLBody As String
                Dim mTo As String
                Dim mBodyFormat As Int32
                Dim mBody As String
                Class Recipients
                    ''' <summary>
                    ''' Shared, so all MailItems use one Add, which returns Nothing.
                    ''' </summary>
                    Shared Function Add() As Object

                    End Function
                End Class
            End Class
            ''' <summary>
            ''' Not derived from MailItem and shares no fields with it, so its HTMLBody is stored
            ''' separately from a MailItem's.
            ''' </summary>
            Class MailItemClass
                ''' <summary>
                ''' Each of these events takes a ByRef Cancel, which a handler can set to signal
                ''' back to whatever raises the event.
                ''' </summary>
                Event ItemEvents_Event_Send(ByRef Cancel As Boolean)
                Event ItemEvents_Event_Forward(ByVal Forward As Object, ByRef Cancel As Boolean)
                Event ItemEvents_Event_Close(ByRef Cancel As Boolean)
                Event ItemEvents_10_Event_Close(ByRef Cancel As Boolean)
                Dim mHTMLBody As String
                Public Property HTMLBody() As String
                    Get
                        Return mHTMLBody
                    End Get
                    Set(ByVal Value As String)
                        mHTMLBody = Value
                    End Set
                End Property
                ''' <summary>
                ''' The argument is untyped, so any value is accepted, and the body does nothing.
                ''' </summary>
                Overloads Sub Close(ByVal CloseArgument)

                End Sub
                Class Recipients
                    Overloads Shared Function Add() As Object

                    End Function
                End Class
            End Class
            Class _MailItem
                Inherits MailItem

            End Class
            Class Items
                ''' <summary>
                ''' ItemChange and ItemAdd pass an untyped Item, so handlers receive it as Object.
                ''' </summary>
                Event ItemRemove()
                Event ItemChange(ByVal Item)
                Event ItemAdd(ByVal Item)
                'Property::
                Property IncludeRecurrences() As Boolean
                    Get
                        ' IncludeRecurrences only stores its flag; no other member of Items reads
                        ' it.
                        Return mIncludeRecurrences
                    End Get
                    Set(ByVal Value As Boolean)
                        mIncludeRecurrences = Value
                    End Set
                End Property
                Dim mIncludeRecurrences As Boolean
                ''' <summary>
                ''' In an Integer property, Return Nothing yields 0, so Count always reads 0 and a
                ''' loop from 1 to Count runs no times.
                ''' </summary>
                ReadOnly Property Count() As Integer
                    Get
                        Return Nothing
                    End Get
                End Property
                ''' <summary>
                ''' Index is untyped, so both positions and names are accepted.
                ''' </summary>
                Default ReadOnly Property Item(ByVal Index) As Object
                    Get

                    End Get
                End Property

                ''' <summary>
                ''' Sort has an empty body, so SortCriteria changes no order.
                ''' </summary>
                Sub Sort(ByVal SortCriteria As String)

                End Sub
                ''' <summary>
                ''' Returns Nothing rather than a filtered Items, whatever RestrictCriteria holds.
                ''' </summary>
                Overloads Function Restrict(ByVal RestrictCriteria As String) As Items

                End Function
                ''' <summary>
                ''' The navigation functions are untyped and empty, so each returns Nothing as
                ''' Object.
                ''' </summary>
                Function GetNext()

                End Function
                Function GetPrevious()

                End Function
                Function GetLast()

                End Function
                Function GetFirst()

                End Function
                Overloads Function Add()

                End Function


            End Class

            Class MAPIFolder
                Property Name() As String
                    Get
                        Return mName
                    End Get
                    Set(ByVal Value As String)
                        mName = Value
                    End Set
                End Property
                ''' <summary>
                ''' The full Officex.Interop.Outlook.Items path resolves to the Items class above.
                ''' The empty getter returns Nothing.
                ''' </summary>
                ReadOnly Property Items() As Officex.Interop.Outlook.Items
                    Get

                    End Get
                End Property
                ''' <summary>
                ''' Parent is a nested class, not a property, so Parent.Name is a Shared read
                ''' through the type. It returns Nothing for every folder.
                ''' </summary>
                Class Parent
                    Public Shared ReadOnly Property Name() As String
                        Get

                        End Get
                    End Property
                End Class

                ''' <summary>
                ''' Add is Shared and Item is an instance default property with an untyped Index.
                ''' Both have empty bodies, so each returns Nothing and assigning through Item
                ''' stores nothing.
                ''' </summary>
                Class Foldersx
                    Shared Function Add()

                    End Function
                    Default Property Item(ByVal Index)
                        Get

                        End Get
                        Set(ByVal Value)

                        End Set
                    End Property
                End Class
                Sub Delete()

                End Sub
                Dim mName As String
                Dim mFolders As Foldersx
                ''' <summary>
                ''' No setter, and mFolders has no initializer, so Folders reads Nothing unless
                ''' something inside the class sets the field.
                ''' </summary>
                ReadOnly Property Folders() As Foldersx
                    Get
                        Return mFolders
                    End Get
                End Property
            End Class
            ''' <summary>
            ''' The brackets let the class take the keyword Namespace as its name.
            ''' </summary>
            Class [NameSpace]
                ''' <summary>
                ''' FolderType is an Integer, so an OlDefaultFolders member passes by widening. The
                ''' empty body returns Nothing for every value.
                ''' </summary>
                Function GetDefaultFolder(ByVal FolderType As Integer) As MAPIFolder

                End Function
            End Class
            Public Enum OlBodyFormat
                olFormatHTML
                olFormatPlain
                olFormatUnspecified
            End Enum
            ''' <summary>
            ''' olFolderCalendar is 0, and the numbers rise in declaration order to olFolderOutbox
            ''' at 4.
            ''' </summary>
            Public Enum OlDefaultFolders
                olFolderCalendar
                olFolderCOntacts
                olFolderDrafts
                olFolderInbox
                olFolderOutbox
            End Enum
            ''' <summary>
            ''' olFemale is 0, olMale 1 and olUnspecified 2, so a variable of this type that is
            ''' never set reads olFemale.
            ''' </summary>
            Public Enum OlGender
                olFemale
                olMale
                olUnspecified
            End Enum
            ''' <summary>
            ''' olSave is 0 and olDiscard is 1.
            ''' </summary>
            Public Enum OlInspectorClose
                olSave
                olDiscard
            End Enum
            Public Enum OlUserPropertyType
                olText
            End Enum
            ''' <summary>
            ''' olContactItem is 0. CreateItem takes an Integer, so this member converts into it by
            ''' widening.
            ''' </summary>
            Public Enum OlItemType
                olContactItem
            End Enum
            ''' <summary>
            ''' olNormalWindow is 0 and olMinimized is 1.
            ''' </summary>
            Public Enum OlWindowState
                olNormalWindow
                olMinimized
            End Enum
        End Class
    End Class
End Class
