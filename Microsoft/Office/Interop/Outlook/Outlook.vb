' Defines mail-item and folder-access types whose string and integer properties keep the last
' assigned value in private fields. Their action methods do nothing, and their lookup methods
' return Nothing. The only exception is NameSpace.GetDefaultFolder, which creates a new
' MAPIFolder. MailItemClass and _MailItem inherit MailItem's stored properties and add events or a
' Send method.
Imports System
Namespace Office.Interop.Outlook
''' <summary>
''' This private mHTMLBody is separate from the base class field. HTMLBody reads and writes
''' MailItem's own field, so this one is never read.
''' </summary>
Public Class MailItemClass
    Inherits MailItem

    Public Event ItemEvents_Event_Send(ByRef Cancel As Boolean)
    Public Event ItemEvents_Event_Forward(ByVal Forward As Object, ByRef Cancel As Boolean)
    Public Event ItemEvents_Event_Close(ByRef Cancel As Boolean)
    Public Event ItemEvents_10_Event_Close(ByRef Cancel As Boolean)

    Public Sub Close(ByVal CloseArgument As Object)
    End Sub

    Private mHTMLBody As String
End Class
''' <summary>
''' AutoDispatch makes COM clients reach the class through IDispatch late binding instead of a fixed
''' vtable interface.
''' </summary>
<System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.AutoDispatch)>
Public Class MailItem
    Public Event Close(ByRef Cancel As Boolean)
    Public Event Send(ByRef Cancel As Boolean)
    Public Class Recipients
        ''' <summary>
        ''' The function body is empty, so it returns Nothing for any Name.
        ''' </summary>
        Shared Function Add(ByVal Name As String) As Object

        End Function
    End Class
    Private mSubject As String
    Public Property Subject() As String
        Get
            Return mSubject
        End Get
        Set(ByVal Value As String)
            mSubject = Value
        End Set
    End Property
    Private mHTMLBody As String
    Public Property HTMLBody() As String
        Get
            Return mHTMLBody
        End Get
        Set(ByVal Value As String)
            mHTMLBody = Value
        End Set
    End Property
    Private mTo As String
    ''' <summary>
    ''' The brackets are needed because To is a Visual Basic keyword.
    ''' </summary>
    Public Property [To]() As String
        Get
            Return mTo
        End Get
        Set(ByVal Value As String)
            mTo = Value
        End Set
    End Property
    ''' <summary>
    ''' The getter yields Nothing and the setter keeps nothing.
    ''' </summary>
    Public Property Attachments() As Object
        Get

        End Get
        Set(ByVal Value As Object)

        End Set
    End Property
    Private mBodyFormat As Integer
    Public Property BodyFormat() As Integer
        Get
            Return mBodyFormat
        End Get
        Set(ByVal Value As Integer)
            mBodyFormat = Value
        End Set
    End Property
    Private mBody As String
    Public Property Body() As String
        Get
            Return mBody
        End Get
        Set(ByVal Value As String)
            mBody = Value
        End Set
    End Property
    Sub Display()

    End Sub
    Sub Delete()

    End Sub
    ''' <summary>
    ''' Move, Copy and GetInspector have empty bodies, so each returns Nothing.
    ''' </summary>
    Function Move(ByVal TargetFolder) As Object

    End Function
    Function Copy() As MailItem

    End Function
    Function GetInspector() As Inspector

    End Function
End Class
Public Class _MailItem
    Inherits MailItem
    ''' <summary>
    ''' Does nothing, and Subject, To and Body are left unchanged.
    ''' </summary>
    Sub [Send]()

    End Sub
End Class
''' <summary>
''' The brackets escape the Namespace keyword.
''' </summary>
Public Class [NameSpace]
    ''' <summary>
    ''' FolderType is ignored, and each call returns a fresh MAPIFolder, so two calls give two
    ''' distinct objects.
    ''' </summary>
    Public Shared Function GetDefaultFolder(ByVal FolderType As Integer) As MAPIFolder
        Return New MAPIFolder()
    End Function
    ''' <summary>
    ''' PickFolder and GetItemFromID both return Nothing.
    ''' </summary>
    Function PickFolder() As MAPIFolder

    End Function
    Function GetItemFromID() As Object

    End Function
End Class
End Namespace
