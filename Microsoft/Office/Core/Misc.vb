' Defines command-bar object types that keep only what is assigned to them. Each property with a
' private field returns the last value set on it. Lookups, Add and FindControl return Nothing,
' Count reports zero, and Execute and CopyTo do nothing, so no member builds or searches a real
' control tree. CommandBars holds one CommandBar, which holds a clsControls, and a CommandBarPopup
' also exposes a clsControls, so callers reach controls through these public Controls fields.
Imports System
Namespace Office.Core
Public Class CommandBarButton
    ''' <summary>
    ''' CancelDefault is passed ByRef, so a handler can set it and the code that raises the event
    ''' reads the changed value afterwards.
    ''' </summary>
    Public Event Click(ByVal Ctrl As CommandBarButton, ByRef CancelDefault As Boolean)

    Private mState As Integer
    Public Property State() As Integer
        Get
            Return mState
        End Get
        Set(ByVal Value As Integer)
            mState = Value
        End Set
    End Property
    Private mFaceID As Integer
    Public Property FaceID() As Integer
        Get
            Return mFaceID
        End Get
        Set(ByVal Value As Integer)
            mFaceID = Value
        End Set
    End Property
    Private mCaption As String
    Public Property Caption() As String
        Get
            Return mCaption
        End Get
        Set(ByVal Value As String)
            mCaption = Value
        End Set
    End Property
    Private mStyle As Integer
    Public Property Style() As Integer
        Get
            Return mStyle
        End Get
        Set(ByVal Value As Integer)
            mStyle = Value
        End Set
    End Property
End Class
Public Class CommandBars
    Private mCommandBar As CommandBar
    ''' <summary>
    ''' Index is ignored: every key reads and writes the same mCommandBar, so after Item("A") = bar,
    ''' Item("B") also returns bar.
    ''' </summary>
    Default Public Property Item(ByVal Index As String) As CommandBar
        Get
            Return mCommandBar
        End Get
        Set(ByVal Value As CommandBar)
            mCommandBar = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns Nothing for any arguments, including none, so callers must handle a Nothing result.
    ''' </summary>
    Function FindControl(Optional ByVal x = Nothing, Optional ByVal y = Nothing) As Object
        Return Nothing
    End Function
End Class
Public Class CommandBarPopup
    ''' <summary>
    ''' Nothing until a caller assigns it, because this class never creates a clsControls.
    ''' </summary>
    Public Controls As clsControls
    ''' <summary>
    ''' Returns Nothing for every Index, whatever Caption or Tag hold.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal Index As String) As CommandBarPopup
        Get
            Return Nothing
        End Get
    End Property
    Private mCaption As String
    Public Property Caption() As String
        Get
            Return mCaption
        End Get
        Set(ByVal Value As String)
            mCaption = Value
        End Set
    End Property
    Private mTag As String
    Public Property Tag() As String
        Get
            Return mTag
        End Get
        Set(ByVal Value As String)
            mTag = Value
        End Set
    End Property
End Class
''' <summary>
''' Behaves as an empty collection: Count is 0, Add and Item return Nothing, and CopyTo leaves the
''' target array unchanged.
''' </summary>
Public Class clsControls
    Implements System.Collections.ICollection

    Public Function Add(Optional ByVal Item As Object = Nothing, Optional ByVal Key As String = Nothing, Optional ByVal Before As Object = Nothing, Optional ByVal After As Object = Nothing, Optional ByVal Temporary As Boolean = False, Optional ByVal Type As Integer = 0) As Object
        Return Nothing
    End Function
    Default Public ReadOnly Property Item(ByVal Index As String) As CommandBarPopup
        Get
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property Count() As Integer
        Get
            Return 0
        End Get
    End Property
    Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo

    End Sub
    ''' <summary>
    ''' The empty getter returns Integer's default of 0, which matches the public Count.
    ''' </summary>
    Private ReadOnly Property ICollection_Count() As Integer Implements System.Collections.ICollection.Count
        Get

        End Get
    End Property
    ''' <summary>
    ''' The empty getter returns False, the Boolean default.
    ''' </summary>
    Public ReadOnly Property IsSynchronized() As Boolean Implements System.Collections.ICollection.IsSynchronized
        Get

        End Get
    End Property
    Public ReadOnly Property SyncRoot() As Object Implements System.Collections.ICollection.SyncRoot
        Get
            Return Nothing
        End Get
    End Property
    Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return Nothing
    End Function
End Class

Public Class CommandBar
    ''' <summary>
    ''' Stays Nothing until assigned, so reading Controls.Count on a new CommandBar throws.
    ''' </summary>
    Public Controls As clsControls

End Class
Public Class CommandBarControl
    ''' <summary>
    ''' The getter has no Return, so it yields Nothing, and the setter discards the value, so an
    ''' assigned caption is not kept.
    ''' </summary>
    Public Property Caption() As String
        Get

        End Get
        Set(ByVal Value As String)

        End Set
    End Property
    Sub Execute()

    End Sub
End Class
End Namespace
