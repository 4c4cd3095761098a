' Holds one contact as a plain in-memory record: each property reads and writes its own private
' field, and no property reads or updates another. Only the Email1Address and FirstName setters
' change their input, by trimming it; every other setter stores the value exactly as given. Fields
' keep their type defaults until set. Unset strings read Nothing, NumberOfReservations reads 0,
' Birthday reads Date.MinValue and the two enum properties read their zero member.
Namespace Office.Interop.Outlook
    Public Class ContactItem
        ''' <summary>
        ''' Date is a value type, so this field can never be Nothing; the only way to recognize a
        ''' contact with no birthday set is to compare Birthday with Date.MinValue.
        ''' </summary>
        Dim mBirthday As Date
        Dim mBody As String
        Dim mServiceNote As String
        Dim mCustomerID As String
        Dim mCompany As String
        Dim mEmail1Address As String
        Dim mFirstName As String
        Dim mGender As OlGender
        Dim mHomeAddressCity As String
        Dim mHomeAddressCountry As String
        Dim mHomeAddressPostalCode As String
        Dim mHomeAddressStreet As String
        Dim mLastName As String
        Dim mMobileTelephoneNumber As String
        Dim mTitle As String
        Dim mUser1 As String
        Dim mHomeTelephoneNumber As String
        Dim mEntryID As String
        ''' <summary>
        ''' Kept apart from mLastName and mFirstName. Setting either of those does not rebuild this
        ''' value, and setting this one does not split it back, so the three can disagree.
        ''' </summary>
        Dim mLastNameAndFirstName As String
        Dim mImportance As OlImportance
        Dim mBusinessTelephoneNumber As String
        ''' <summary>
        ''' An Integer with no range check, so zero, negative and very large values are all stored
        ''' unchanged.
        ''' </summary>
        Dim mNumberOfReservations As Integer
        Dim mNewsletter As String
        Property Birthday() As Date
            Get
                Return mBirthday
            End Get
            Set(ByVal Value As Date)
                mBirthday = Value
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
        Property ServiceNote() As String
            Get
                Return mServiceNote
            End Get
            Set(ByVal Value As String)
                mServiceNote = Value
            End Set
        End Property
        Property CustomerID() As String
            Get
                Return mCustomerID
            End Get
            Set(ByVal Value As String)
                mCustomerID = Value
            End Set
        End Property
        Property Company() As String
            Get
                Return mCompany
            End Get
            Set(ByVal Value As String)
                mCompany = Value
            End Set
        End Property
        Property Email1Address() As String
            Get
                Return mEmail1Address
            End Get
            Set(ByVal Value As String)
                ' VB's Trim removes leading and trailing spaces and turns Nothing into an empty
                ' string. So " x " is stored as "x", and once the setter has run the getter
                ' returns "" rather than Nothing, even for a Nothing input.
                mEmail1Address = Trim(Value)
            End Set
        End Property
        Property FirstName() As String
            Get
                Return mFirstName
            End Get
            Set(ByVal Value As String)
                ' Trimmed the same way as Email1Address, but LastName below keeps any surrounding
                ' spaces, so only this half of a name is normalized on the way in.
                mFirstName = Trim(Value)
            End Set
        End Property
        ''' <summary>
        ''' The attribute marks the member as not CLS-compliant, so the compiler does not report it
        ''' when the assembly is declared CLS-compliant. Importance below carries the same attribute
        ''' for its enum type.
        ''' </summary>
        <CLSCompliant(False)> _
        Property Gender() As OlGender
            Get
                Return mGender
            End Get
            Set(ByVal Value As OlGender)
                mGender = Value
            End Set
        End Property
        Property HomeAddressCity() As String
            Get
                Return mHomeAddressCity
            End Get
            Set(ByVal Value As String)
                mHomeAddressCity = Value
            End Set
        End Property
        Property HomeAddressCountry() As String
            Get
                Return mHomeAddressCountry
            End Get
            Set(ByVal Value As String)
                mHomeAddressCountry = Value
            End Set
        End Property
        Property HomeAddressPostalCode() As String
            Get
                Return mHomeAddressPostalCode
            End Get
            Set(ByVal Value As String)
                mHomeAddressPostalCode = Value
            End Set
        End Property
        Property HomeAddressStreet() As String
            Get
                Return mHomeAddressStreet
            End Get
            Set(ByVal Value As String)
                mHomeAddressStreet = Value
            End Set
        End Property
        Property LastName() As String
            Get
                Return mLastName
            End Get
            Set(ByVal Value As String)
                mLastName = Value
            End Set
        End Property
        Property MobileTelephoneNumber() As String
            Get
                Return mMobileTelephoneNumber
            End Get
            Set(ByVal Value As String)
                mMobileTelephoneNumber = Value
            End Set
        End Property
        Property Title() As String
            Get
                Return mTitle
            End Get
            Set(ByVal Value As String)
                mTitle = Value
            End Set
        End Property
        Property User1() As String
            Get
                Return mUser1
            End Get
            Set(ByVal Value As String)
                mUser1 = Value
            End Set
        End Property
        Property HomeTelephoneNumber() As String
            Get
                Return mHomeTelephoneNumber
            End Get
            Set(ByVal Value As String)
                mHomeTelephoneNumber = Value
            End Set
        End Property
        ''' <summary>
        ''' Stored as an ordinary string with no format check and no uniqueness rule, so two
        ''' contacts may hold the same value.
        ''' </summary>
        Property EntryID() As String
            Get
                Return mEntryID
            End Get
            Set(ByVal Value As String)
                mEntryID = Value
            End Set
        End Property
        Property LastNameAndFirstName() As String
            Get
                Return mLastNameAndFirstName
            End Get
            Set(ByVal Value As String)
                mLastNameAndFirstName = Value
            End Set
        End Property
        <CLSCompliant(False)> _
        Property Importance() As OlImportance
            Get
                Return mImportance
            End Get
            Set(ByVal Value As OlImportance)
                mImportance = Value
            End Set
        End Property
        Property BusinessTelephoneNumber() As String
            Get
                Return mBusinessTelephoneNumber
            End Get
            Set(ByVal Value As String)
                mBusinessTelephoneNumber = Value
            End Set
        End Property
        ''' <summary>
        ''' Unlike the enum properties, this is a plain Integer, so a new contact reads 0 here until
        ''' a caller sets a count.
        ''' </summary>
        Property NumberOfReservations() As Integer
            Get
                Return mNumberOfReservations
            End Get
            Set(ByVal Value As Integer)
                mNumberOfReservations = Value
            End Set
        End Property
        Property Newsletter() As String
            Get
                Return mNewsletter
            End Get
            Set(ByVal Value As String)
                mNewsletter = Value
            End Set
        End Property
        Sub Delete()

        End Sub
        Sub Save()

        End Sub
    End Class
End Namespace
