''' <summary> A dependant of a contact (tblFamilyInfos). </summary>
Public Class ContactDependant
    Implements IDisposable

    Public Sub New()
        ' The new row is not attached to any data context, so nothing in this class stores it.
        DependantTable = New tblFamilyInfo
    End Sub

    Public Sub New(ByVal Row As tblFamilyInfo)
        ' The row object itself is wrapped, so each setter edits that row directly.
        DependantTable = Row
    End Sub

    ''' <summary>
    ''' The field has no accessor, so code outside this class cannot reach the row or give it to a
    ''' data context. There is also no change flag, so edits exist only as values in this row.
    ''' </summary>
    Private DependantTable As tblFamilyInfo
    Public Property FirstName() As String
        Get
            Return nz(DependantTable.fldFirstName, "")
        End Get
        Set(ByVal value As String)
            DependantTable.fldFirstName = value
        End Set
    End Property

    Public Property LastName() As String
        Get
            Return nz(DependantTable.fldLastName, "")
        End Get
        Set(ByVal value As String)
            DependantTable.fldLastName = value
        End Set
    End Property

    Public Property HomePhone() As String
        Get
            Return nz(DependantTable.fldHomePhone, "")
        End Get
        Set(ByVal value As String)
            DependantTable.fldHomePhone = value
        End Set
    End Property

    Public Property WorkPhone() As String
        Get
            Return nz(DependantTable.fldWorkPhone, "")
        End Get
        Set(ByVal value As String)
            DependantTable.fldWorkPhone = value
        End Set
    End Property

    Public Property WorkPhoneExt() As String
        Get
            Return nz(DependantTable.fldWorkPhoneExt, "")
        End Get
        Set(ByVal value As String)
            DependantTable.fldWorkPhoneExt = value
        End Set
    End Property

    Public Property MobileNumber() As String
        Get
            Return nz(DependantTable.fldMobileNumber, "")
        End Get
        Set(ByVal value As String)
            DependantTable.fldMobileNumber = value
        End Set
    End Property


    Public Sub Dispose() Implements IDisposable.Dispose
        ' After this, every property get or set throws, because DependantTable is Nothing.
        DependantTable = Nothing
    End Sub
End Class
