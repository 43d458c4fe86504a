''' <summary>
''' Wraps one tblAltContact row and exposes its columns as typed properties. Each getter passes its
''' column to Utility.nz along with a second argument matched to the property's type: 0, "", False
''' or Utility.NullDate. Each setter writes its value straight into the column, with no check or
''' conversion. FullName is the only derived value, and it is built from FirstName and LastName. The
''' class keeps no state beyond the row reference, so every edit lands on that row object and
''' reaches the database only if the row is submitted through a data context that tracks it.
''' </summary>
Public Class AltContact
    ''' <summary>
    ''' Every property reads and writes through this one row, so two wrappers built on the same row
    ''' see each other's edits.
    ''' </summary>
    Private _AltContactTable As tblAltContact

    ''' <summary>
    ''' Starts from a new row that no data context is tracking yet. In LINQ to SQL it is stored only
    ''' after a context inserts or attaches it.
    ''' </summary>
    Public Sub New()
        _AltContactTable = New tblAltContact
    End Sub
    ''' <summary>
    ''' Keeps the given row itself rather than a copy. If Nothing is passed, every later property
    ''' access throws NullReferenceException, because each getter and setter dereferences the row.
    ''' </summary>
    Public Sub New(ByVal AltContact As tblAltContact)
        _AltContactTable = AltContact
    End Sub

    ''' <summary>
    ''' Assigning a different row here redirects every other property at once, and no values are
    ''' carried over from the old row.
    ''' </summary>
    Public Property AltContactTable() As tblAltContact
        Get
            Return _AltContactTable
        End Get
        Set(ByVal value As tblAltContact)
            _AltContactTable = value
        End Set
    End Property

    ''' <summary>
    ''' The setter stores the Integer exactly as given, so assigning 0 writes 0 into the column. The
    ''' getter's second argument to Utility.nz is also 0.
    ''' </summary>
    Public Property AltContactID() As Integer
        Get
            Return Utility.nz(AltContactTable.fldAltContactID, 0)
        End Get
        Set(ByVal value As Integer)
            AltContactTable.fldAltContactID = value
        End Set
    End Property

    ''' <summary>
    ''' Joins first and last name with one space, then trims. For example, "A" and "B" give "A B",
    ''' an empty first name with "B" gives " B" trimmed to "B", and two empty parts give " " trimmed
    ''' to "".
    ''' </summary>
    Public ReadOnly Property FullName() As String
        Get
            Return Trim(Utility.nz(FirstName, "") & " " & Utility.nz(LastName, ""))
        End Get
    End Property

    Public Property ContactID() As Integer
        Get
            Return Utility.nz(AltContactTable.fldContactID, 0)
        End Get
        Set(ByVal value As Integer)
            AltContactTable.fldContactID = value
        End Set
    End Property

    ''' <summary>
    ''' Every String property below follows this shape: the getter passes "" as the second argument
    ''' to Utility.nz, and the setter stores the value unchanged, including Nothing or untrimmed
    ''' text.
    ''' </summary>
    Public Property FirstName() As String
        Get
            Return Utility.nz(AltContactTable.fldFirstName, "")
        End Get
        Set(ByVal value As String)
            AltContactTable.fldFirstName = value
        End Set
    End Property

    Public Property LastName() As String
        Get
            Return Utility.nz(AltContactTable.fldLastName, "")
        End Get
        Set(ByVal value As String)
            AltContactTable.fldLastName = value
        End Set
    End Property

    Public Property Title() As String
        Get
            Return Utility.nz(AltContactTable.fldTitle, "")
        End Get
        Set(ByVal value As String)
            AltContactTable.fldTitle = value
        End Set
    End Property

    Public Property WorkPhone() As String
        Get
            Return Utility.nz(AltContactTable.fldWorkPhone, "")
        End Get
        Set(ByVal value As String)
            AltContactTable.fldWorkPhone = value
        End Set
    End Property

    Public Property WorkExt() As String
        Get
            Return Utility.nz(AltContactTable.fldWorkExt, "")
        End Get
        Set(ByVal value As String)
            AltContactTable.fldWorkExt = value
        End Set
    End Property

    Public Property HomePhone() As String
        Get
            Return Utility.nz(AltContactTable.fldHomePhone, "")
        End Get
        Set(ByVal value As String)
            AltContactTable.fldHomePhone = value
        End Set
    End Property

    Public Property Fax() As String
        Get
            Return Utility.nz(AltContactTable.fldFax, "")
        End Get
        Set(ByVal value As String)
            AltContactTable.fldFax = value
        End Set
    End Property

    Public Property Pager() As String
        Get
            Return Utility.nz(AltContactTable.fldPager, "")
        End Get
        Set(ByVal value As String)
            AltContactTable.fldPager = value
        End Set
    End Property

    Public Property Mobile() As String
        Get
            Return Utility.nz(AltContactTable.fldMobile, "")
        End Get
        Set(ByVal value As String)
            AltContactTable.fldMobile = value
        End Set
    End Property

    Public Property EmailAddress() As String
        Get
            Return Utility.nz(AltContactTable.fldEmailAddress, "")
        End Get
        Set(ByVal value As String)
            AltContactTable.fldEmailAddress = value
        End Set
    End Property

    Public Property Notes() As String
        Get
            Return Utility.nz(AltContactTable.fldNotes, "")
        End Get
        Set(ByVal value As String)
            AltContactTable.fldNotes = value
        End Set
    End Property

    Public Property AddressLine1() As String
        Get
            Return Utility.nz(AltContactTable.fldAddressLine1, "")
        End Get
        Set(ByVal value As String)
            AltContactTable.fldAddressLine1 = value
        End Set
    End Property

    Public Property AddressLine2() As String
        Get
            Return Utility.nz(AltContactTable.fldAddressLine2, "")
        End Get
        Set(ByVal value As String)
            AltContactTable.fldAddressLine2 = value
        End Set
    End Property

    Public Property AddressLine3() As String
        Get
            Return Utility.nz(AltContactTable.fldAddressLine3, "")
        End Get
        Set(ByVal value As String)
            AltContactTable.fldAddressLine3 = value
        End Set
    End Property

    Public Property City() As String
        Get
            Return Utility.nz(AltContactTable.fldCity, "")
        End Get
        Set(ByVal value As String)
            AltContactTable.fldCity = value
        End Set
    End Property

    ''' <summary>
    ''' Stores only an Integer key, and nothing in this class looks it up or checks that it exists.
    ''' </summary>
    Public Property StateID() As Integer
        Get
            Return Utility.nz(AltContactTable.fldStateID, 0)
        End Get
        Set(ByVal value As Integer)
            AltContactTable.fldStateID = value
        End Set
    End Property

    Public Property Zip() As String
        Get
            Return Utility.nz(AltContactTable.fldZip, "")
        End Get
        Set(ByVal value As String)
            AltContactTable.fldZip = value
        End Set
    End Property
    Public Property Location() As String
        Get
            Return Utility.nz(AltContactTable.fldLocation, "")
        End Get
        Set(ByVal value As String)
            AltContactTable.fldLocation = value
        End Set
    End Property

    ''' <summary>
    ''' Callers compare the result against Utility.NullDate, as CallsManager does for reminder
    ''' dates. The setter writes whatever Date it receives, so assigning Utility.NullDate stores
    ''' that date value in the column.
    ''' </summary>
    Public Property DateOfBirth() As Date
        Get
            Return Utility.nz(AltContactTable.fldAltContactDOB, Utility.NullDate)
        End Get
        Set(ByVal value As Date)
            AltContactTable.fldAltContactDOB = value
        End Set
    End Property

    Public Property Salutation() As String
        Get
            Return Utility.nz(AltContactTable.fldAltSalutation, "")
        End Get
        Set(ByVal value As String)
            AltContactTable.fldAltSalutation = value
        End Set
    End Property

    Public Property TitleID() As Integer
        Get
            Return Utility.nz(AltContactTable.fldTitleID, 0)
        End Get
        Set(ByVal value As Integer)
            AltContactTable.fldTitleID = value
        End Set
    End Property

    Public Property Custom1() As String
        Get
            Return Utility.nz(AltContactTable.fldCustom1, "")
        End Get
        Set(ByVal value As String)
            AltContactTable.fldCustom1 = value
        End Set
    End Property

    Public Property Custom2() As String
        Get
            Return Utility.nz(AltContactTable.fldCustom2, "")
        End Get
        Set(ByVal value As String)
            AltContactTable.fldCustom2 = value
        End Set
    End Property

    Public Property Custom3() As String
        Get
            Return Utility.nz(AltContactTable.fldCustom3, "")
        End Get
        Set(ByVal value As String)
            AltContactTable.fldCustom3 = value
        End Set
    End Property

    Public Property Custom4() As String
        Get
            Return Utility.nz(AltContactTable.fldCustom4, "")
        End Get
        Set(ByVal value As String)
            AltContactTable.fldCustom4 = value
        End Set
    End Property

    ''' <summary>
    ''' Flag writes change only the row in memory, and nothing in this class submits them.
    ''' </summary>
    Public Property IsArchived() As Boolean
        Get
            Return Utility.nz(AltContactTable.IsArchived, False)
        End Get
        Set(ByVal value As Boolean)
            AltContactTable.IsArchived = value
        End Set
    End Property

    Public Property IsDeleted() As Boolean
        Get
            Return Utility.nz(AltContactTable.IsDeleted, False)
        End Get
        Set(ByVal value As Boolean)
            AltContactTable.IsDeleted = value
        End Set
    End Property

    ''' <summary>
    ''' No other setter in this class touches IsDirty, so it changes only when assigned through this
    ''' property.
    ''' </summary>
    Public Property IsDirty() As Boolean
        Get
            Return Utility.nz(AltContactTable.IsDirty, False)
        End Get
        Set(ByVal value As Boolean)
            AltContactTable.IsDirty = value
        End Set
    End Property

    ''' <summary>
    ''' IsNew is likewise set only here. The constructor that creates a fresh row does not set it.
    ''' </summary>
    Public Property IsNew() As Boolean
        Get
            Return Utility.nz(AltContactTable.IsNew, False)
        End Get
        Set(ByVal value As Boolean)
            AltContactTable.IsNew = value
        End Set
    End Property

    Public Property IsPrivate() As Boolean
        Get
            Return Utility.nz(AltContactTable.IsPrivate, False)
        End Get
        Set(ByVal value As Boolean)
            AltContactTable.IsPrivate = value
        End Set
    End Property

    Public Property UniqueID() As Integer
        Get
            Return Utility.nz(AltContactTable.UniqueID, 0)
        End Get
        Set(ByVal value As Integer)
            AltContactTable.UniqueID = value
        End Set
    End Property

    Public Property SyncEmployeeID() As Integer
        Get
            Return Utility.nz(AltContactTable.fldSyncEmployeeID, 0)
        End Get
        Set(ByVal value As Integer)
            AltContactTable.fldSyncEmployeeID = value
        End Set
    End Property

    Public Property RelationshipID() As Integer
        Get
            Return Utility.nz(AltContactTable.fldRelationshipID, 0)
        End Get
        Set(ByVal value As Integer)
            AltContactTable.fldRelationshipID = value
        End Set
    End Property

    Public Property Country() As String
        Get
            Return Utility.nz(AltContactTable.fldCountry, "")
        End Get
        Set(ByVal value As String)
            AltContactTable.fldCountry = value
        End Set
    End Property

    Public Property Audit() As String
        Get
            Return Utility.nz(AltContactTable.fldAudit, "")
        End Get
        Set(ByVal value As String)
            AltContactTable.fldAudit = value
        End Set
    End Property

    ''' <summary>
    ''' ModifiedDate and ModifiedBy change only when assigned directly. The other setters leave them
    ''' as they were.
    ''' </summary>
    Public Property ModifiedDate() As Date
        Get
            Return Utility.nz(AltContactTable.fldModifiedDate, Utility.NullDate)
        End Get
        Set(ByVal value As Date)
            AltContactTable.fldModifiedDate = value
        End Set
    End Property
    Public Property ModifiedBy() As Integer
        Get
            Return Utility.nz(AltContactTable.fldModifiedBy, 0)
        End Get
        Set(ByVal value As Integer)
            AltContactTable.fldModifiedBy = value
        End Set
    End Property
End Class
