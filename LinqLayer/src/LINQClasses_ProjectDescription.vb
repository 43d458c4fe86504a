''' <summary>
''' Wraps one project-description record and exposes each of its columns as a strongly typed
''' property, with no caching, conversion or validation in between. The wrapper holds one record
''' object: it is either created empty by the parameterless constructor or passed in from a query,
''' as ProjectDescriptionManager does. Every property getter and setter reads or writes that record
''' directly, so a value set on the wrapper is visible on the record at once, and the record is the
''' only state. Dispose drops the record reference. After that, any property access dereferences
''' Nothing and throws a NullReferenceException, so properties must not be used after disposal.
''' </summary>
Public Class ProjectDescription
    Implements IDisposable
#Region "Properties"
    ''' <summary>
    ''' The only state in the class and the target of every property below; it is Nothing after
    ''' Dispose runs.
    ''' </summary>
    Private _ProjectDescriptionTable As valTblProjectDescription
    ''' <summary>
    ''' Replacing the record here makes all the column properties act on the new object from then
    ''' on, and nothing from the previous record is kept.
    ''' </summary>
    Public Property ProjectDescriptionTable() As valTblProjectDescription
        Get
            Return _ProjectDescriptionTable
        End Get
        Set(ByVal value As valTblProjectDescription)
            _ProjectDescriptionTable = value
        End Set
    End Property
    ''' <summary>
    ''' Each column property from here down is a direct pass-through to the same-named field of the
    ''' record. A setter simply assigns the field, so nothing checks ranges or required values
    ''' before the record is saved elsewhere.
    ''' </summary>
    Public Property DescriptionID() As Integer
        Get
            Return ProjectDescriptionTable.fldProjectDescID
        End Get
        Set(ByVal value As Integer)
            ProjectDescriptionTable.fldProjectDescID = value
        End Set
    End Property
    Public Property Description() As String
        Get
            Return ProjectDescriptionTable.fldProjectDescription
        End Get
        Set(ByVal value As String)
            ProjectDescriptionTable.fldProjectDescription = value
        End Set
    End Property
    ''' <summary>
    ''' The property keeps this spelling, so callers must use DecriptionType as written.
    ''' </summary>
    Public Property DecriptionType() As Integer
        Get
            Return ProjectDescriptionTable.fldProjectDescType
        End Get
        Set(ByVal value As Integer)
            ProjectDescriptionTable.fldProjectDescType = value
        End Set
    End Property
    Public Property DueDateCount() As Integer
        Get
            Return ProjectDescriptionTable.fldProjectDescDueDateCount
        End Get
        Set(ByVal value As Integer)
            ProjectDescriptionTable.fldProjectDescDueDateCount = value
        End Set
    End Property
    ''' <summary>
    ''' The due-date month offsets are Double while their day offsets are Integer, so a due-date
    ''' offset such as 1.5 months survives a round trip. The estimate month offsets further down are
    ''' Integer and accept whole months only.
    ''' </summary>
    Public Property FirstDueDateMonths() As Double
        Get
            Return ProjectDescriptionTable.fldProjectDescFirstDueDateMonths
        End Get
        Set(ByVal value As Double)
            ProjectDescriptionTable.fldProjectDescFirstDueDateMonths = value
        End Set
    End Property
    Public Property FirstDueDateDays() As Integer
        Get
            Return ProjectDescriptionTable.fldProjectDescFirstDueDateDays
        End Get
        Set(ByVal value As Integer)
            ProjectDescriptionTable.fldProjectDescFirstDueDateDays = value
        End Set
    End Property
    Public Property SecondDueDateMonths() As Double
        Get
            Return ProjectDescriptionTable.fldProjectDescSecondDueDateMonths
        End Get
        Set(ByVal value As Double)
            ProjectDescriptionTable.fldProjectDescSecondDueDateMonths = value
        End Set
    End Property
    Public Property SecondDueDateDays() As Integer
        Get
            Return ProjectDescriptionTable.fldProjectDescSecondDueDateDays
        End Get
        Set(ByVal value As Integer)
            ProjectDescriptionTable.fldProjectDescSecondDueDateDays = value
        End Set
    End Property
    Public Property ThirdDueDateMonths() As Double
        Get
            Return ProjectDescriptionTable.fldProjectDescThirdDueDateMonths
        End Get
        Set(ByVal value As Double)
            ProjectDescriptionTable.fldProjectDescThirdDueDateMonths = value
        End Set
    End Property
    Public Property ThirdDueDateDays() As Integer
        Get
            Return ProjectDescriptionTable.fldProjectDescThirdDueDateDays
        End Get
        Set(ByVal value As Integer)
            ProjectDescriptionTable.fldProjectDescThirdDueDateDays = value
        End Set
    End Property
    ''' <summary>
    ''' The four estimate month and day pairs sit beside this count, but nothing here ties
    ''' EstimateCount to how many of those pairs are filled in.
    ''' </summary>
    Public Property EstimateCount() As Integer
        Get
            Return ProjectDescriptionTable.fldProjectDescEstimateCount
        End Get
        Set(ByVal value As Integer)
            ProjectDescriptionTable.fldProjectDescEstimateCount = value
        End Set
    End Property
    Public Property FirstEstimateMonths() As Integer
        Get
            Return ProjectDescriptionTable.fldProjectDesc1stEstimateMonths
        End Get
        Set(ByVal value As Integer)
            ProjectDescriptionTable.fldProjectDesc1stEstimateMonths = value
        End Set
    End Property
    Public Property FirstEstimateDays() As Integer
        Get
            Return ProjectDescriptionTable.fldProjectDesc1stEstimateDays
        End Get
        Set(ByVal value As Integer)
            ProjectDescriptionTable.fldProjectDesc1stEstimateDays = value
        End Set
    End Property
    Public Property SecondEstimateMonths() As Integer
        Get
            Return ProjectDescriptionTable.fldProjectDesc2ndEstimateMonths
        End Get
        Set(ByVal value As Integer)
            ProjectDescriptionTable.fldProjectDesc2ndEstimateMonths = value
        End Set
    End Property
    Public Property SecondEstimateDays() As Integer
        Get
            Return ProjectDescriptionTable.fldProjectDesc2ndEstimateDays
        End Get
        Set(ByVal value As Integer)
            ProjectDescriptionTable.fldProjectDesc2ndEstimateDays = value
        End Set
    End Property
    Public Property ThirdEstimateMonths() As Integer
        Get
            Return ProjectDescriptionTable.fldProjectDesc3rdEstimateMonths
        End Get
        Set(ByVal value As Integer)
            ProjectDescriptionTable.fldProjectDesc3rdEstimateMonths = value
        End Set
    End Property
    Public Property ThirdEstimateDays() As Integer
        Get
            Return ProjectDescriptionTable.fldProjectDesc3rdEstimateDays
        End Get
        Set(ByVal value As Integer)
            ProjectDescriptionTable.fldProjectDesc3rdEstimateDays = value
        End Set
    End Property
    Public Property FourthEstimateMonths() As Integer
        Get
            Return ProjectDescriptionTable.fldProjectDesc4thEstimateMonths
        End Get
        Set(ByVal value As Integer)
            ProjectDescriptionTable.fldProjectDesc4thEstimateMonths = value
        End Set
    End Property
    Public Property FourthEstimateDays() As Integer
        Get
            Return ProjectDescriptionTable.fldProjectDesc4thEstimateDays
        End Get
        Set(ByVal value As Integer)
            ProjectDescriptionTable.fldProjectDesc4thEstimateDays = value
        End Set
    End Property
    Public Property Current() As Boolean
        Get
            Return ProjectDescriptionTable.fldCurrent
        End Get
        Set(ByVal value As Boolean)
            ProjectDescriptionTable.fldCurrent = value
        End Set
    End Property
    ''' <summary>
    ''' Exposed under its column name, fldKey, rather than a friendlier alias like the other
    ''' properties.
    ''' </summary>
    Public Property fldKey() As String
        Get
            Return ProjectDescriptionTable.fldKey
        End Get
        Set(ByVal value As String)
            ProjectDescriptionTable.fldKey = value
        End Set
    End Property
    ''' <summary>
    ''' The underlying field is bolTaxProject; the property name differs from it, so searches by
    ''' column name need the field name.
    ''' </summary>
    Public Property isTaxProject() As Boolean
        Get
            Return ProjectDescriptionTable.bolTaxProject
        End Get
        Set(ByVal value As Boolean)
            ProjectDescriptionTable.bolTaxProject = value
        End Set
    End Property
    ''' <summary>
    ''' Backed by lngReoccurValue but typed Integer on both sides.
    ''' </summary>
    Public Property ReoccurValue() As Integer
        Get
            Return ProjectDescriptionTable.lngReoccurValue
        End Get
        Set(ByVal value As Integer)
            ProjectDescriptionTable.lngReoccurValue = value
        End Set
    End Property
    Public Property UseFYE() As Boolean
        Get
            Return ProjectDescriptionTable.fldUseFYE
        End Get
        Set(ByVal value As Boolean)
            ProjectDescriptionTable.fldUseFYE = value
        End Set
    End Property
    ''' <summary>
    ''' An Integer value, not a Boolean flag like the neighbouring Use properties.
    ''' </summary>
    Public Property SkipDaysOff() As Integer
        Get
            Return ProjectDescriptionTable.fldSkipDaysOff
        End Get
        Set(ByVal value As Integer)
            ProjectDescriptionTable.fldSkipDaysOff = value
        End Set
    End Property
    Public Property TaxYearFlag() As Boolean
        Get
            Return ProjectDescriptionTable.fldTaxYearFlag
        End Get
        Set(ByVal value As Boolean)
            ProjectDescriptionTable.fldTaxYearFlag = value
        End Set
    End Property
    Public Property UseOffsets() As Boolean
        Get
            Return ProjectDescriptionTable.fldUseOffsets
        End Get
        Set(ByVal value As Boolean)
            ProjectDescriptionTable.fldUseOffsets = value
        End Set
    End Property
    ''' <summary>
    ''' The four Assignment properties and DefaultAssignmentID and AssignmentOptionsSource below map
    ''' to Status-named columns (StatusGroups, StatusOrder, MultipleStatuses, CreateStatusGroups,
    ''' DefaultStatusID, StatusOptionsSource), so the property name and the column name do not
    ''' match.
    ''' </summary>
    Public Property UseAssignmentGroups() As Boolean
        Get
            Return ProjectDescriptionTable.fldProjectUseStatusGroups
        End Get
        Set(ByVal value As Boolean)
            ProjectDescriptionTable.fldProjectUseStatusGroups = value
        End Set
    End Property
    Public Property EnforceAssignmentOrder() As Boolean
        Get
            Return ProjectDescriptionTable.fldProjectEnforceStatusOrder
        End Get
        Set(ByVal value As Boolean)
            ProjectDescriptionTable.fldProjectEnforceStatusOrder = value
        End Set
    End Property
    Public Property AllowMultipleAssignments() As Boolean
        Get
            Return ProjectDescriptionTable.fldProjectAllowMultipleStatuses
        End Get
        Set(ByVal value As Boolean)
            ProjectDescriptionTable.fldProjectAllowMultipleStatuses = value
        End Set
    End Property
    Public Property CreateAssignmentGroups() As Boolean
        Get
            Return ProjectDescriptionTable.fldProjectCreateStatusGroups
        End Get
        Set(ByVal value As Boolean)
            ProjectDescriptionTable.fldProjectCreateStatusGroups = value
        End Set
    End Property
    Public Property DefaultAssignmentID() As Integer
        Get
            Return ProjectDescriptionTable.fldProjectDefaultStatusID
        End Get
        Set(ByVal value As Integer)
            ProjectDescriptionTable.fldProjectDefaultStatusID = value
        End Set
    End Property
    Public Property AssignmentOptionsSource() As Integer
        Get
            Return ProjectDescriptionTable.fldProjectStatusOptionsSource
        End Get
        Set(ByVal value As Integer)
            ProjectDescriptionTable.fldProjectStatusOptionsSource = value
        End Set
    End Property
    ''' <summary>
    ''' The budget defaults mix types: hours are Integer, while dollars and fee are Double.
    ''' </summary>
    Public Property DefaultBudgetHours() As Integer
        Get
            Return ProjectDescriptionTable.fldDefaultBudgetHours
        End Get
        Set(ByVal value As Integer)
            ProjectDescriptionTable.fldDefaultBudgetHours = value
        End Set
    End Property
    Public Property DefaultBudgetDollars() As Double
        Get
            Return ProjectDescriptionTable.fldDefaultBudgetDollars
        End Get
        Set(ByVal value As Double)
            ProjectDescriptionTable.fldDefaultBudgetDollars = value
        End Set
    End Property
    Public Property DefaultBudgetFee() As Double
        Get
            Return ProjectDescriptionTable.fldDefaultBudgetFee
        End Get
        Set(ByVal value As Double)
            ProjectDescriptionTable.fldDefaultBudgetFee = value
        End Set
    End Property
    Public Property DefaultWorkCodeID() As Integer
        Get
            Return ProjectDescriptionTable.fldDefaultWorkCodeID
        End Get
        Set(ByVal value As Integer)
            ProjectDescriptionTable.fldDefaultWorkCodeID = value
        End Set
    End Property
    Public Property AutoFillStatusBegin() As Boolean
        Get
            Return ProjectDescriptionTable.fldAutoFillStatusBegin
        End Get
        Set(ByVal value As Boolean)
            ProjectDescriptionTable.fldAutoFillStatusBegin = value
        End Set
    End Property
    Public Property BillingDescription() As String
        Get
            Return ProjectDescriptionTable.fldBillingDesc
        End Get
        Set(ByVal value As String)
            ProjectDescriptionTable.fldBillingDesc = value
        End Set
    End Property
    Public Property UseProjectBilling() As Boolean
        Get
            Return ProjectDescriptionTable.fldUseProjectBilling
        End Get
        Set(ByVal value As Boolean)
            ProjectDescriptionTable.fldUseProjectBilling = value
        End Set
    End Property
    ''' <summary>
    ''' The QB fields are plain pass-throughs like the rest. In particular, changing other
    ''' properties does not set QBDirty, so callers must set it themselves when that flag is
    ''' expected to follow edits.
    ''' </summary>
    Public Property QBListID() As String
        Get
            Return ProjectDescriptionTable.fldQBListID
        End Get
        Set(ByVal value As String)
            ProjectDescriptionTable.fldQBListID = value
        End Set
    End Property
    Public Property QBErrorDescription() As String
        Get
            Return ProjectDescriptionTable.fldQBErrorDescription
        End Get
        Set(ByVal value As String)
            ProjectDescriptionTable.fldQBErrorDescription = value
        End Set
    End Property
    Public Property QBDirty() As Boolean
        Get
            Return ProjectDescriptionTable.fldQBDirty
        End Get
        Set(ByVal value As Boolean)
            ProjectDescriptionTable.fldQBDirty = value
        End Set
    End Property
#End Region
#Region "Constructors"
    ''' <summary>
    ''' Creates a fresh empty record so every property can be read or set immediately without a
    ''' NullReferenceException.
    ''' </summary>
    Public Sub New()
        ProjectDescriptionTable = New valTblProjectDescription
    End Sub
    ''' <summary>
    ''' Wraps an existing record as given. Passing Nothing leaves the wrapper without a record, and
    ''' every column property would then throw.
    ''' </summary>
    Public Sub New(ByVal Desc As valTblProjectDescription)
        ProjectDescriptionTable = Desc
    End Sub
#End Region
#Region "IDisposable Support"
    ''' <summary>
    ''' Ensures the record is cleared only on the first call to Dispose.
    ''' </summary>
    Private disposedValue As Boolean = False ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' The disposing argument is not consulted, so the record reference is dropped the same way
        ' on every first call. Later calls only set the flag again.
        If Not Me.disposedValue Then
            ProjectDescriptionTable = Nothing

        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        ' Called after cleanup so the runtime does not queue this object for finalization.
        GC.SuppressFinalize(Me)
    End Sub
#End Region
#End Region
End Class
''' <summary>
''' Loads project-description records into a list of ProjectDescription wrappers when it is
''' constructed, either every record or only those with a given ID. The manager owns one data
''' context for its whole lifetime. Dispose tears down the wrappers and then the context, so the
''' wrappers it handed out become unusable once it is disposed.
''' </summary>
Public Class ProjectDescriptionManager
    Inherits List(Of ProjectDescription)
    Implements IDisposable

    ''' <summary>
    ''' A field initializer runs before either constructor body, so the context already exists when
    ''' the constructors query it. The connection string comes from Utility.GetSQLConnectionString.
    ''' </summary>
    Dim db As New OfficeToolsDataContext(Utility.GetSQLConnectionString)

    Public Sub New()
        ' Enumerates the whole valTblProjectDescriptions table and adds one wrapper per record in
        ' the order the query returns them. An empty table leaves the list empty.
        For Each Desc In (From d In db.valTblProjectDescriptions Select d)
            ' Each wrapper receives the record object produced by the query, so property sets on
            ' the wrapper change that record.
            Dim NewDesc As New ProjectDescription(Desc)

            Add(NewDesc)
        Next

    End Sub

    Public Sub New(ByVal ProjectDescID As Integer)
        ' Keeps only records whose fldProjectDescID equals the argument. An ID with no match
        ' yields an empty list rather than an error, and the code does not limit how many matches
        ' are added.
        For Each Desc In (From d In db.valTblProjectDescriptions Where d.fldProjectDescID = ProjectDescID)
            Dim NewDesc As New ProjectDescription(Desc)

            Add(NewDesc)
        Next
    End Sub

    ' IDisposable
    Private disposedValue As Boolean = False        ' To detect redundant calls

    ''' <summary>
    ''' Declared Shadows, so a call through a variable typed as List(Of ProjectDescription) does not
    ''' reach this method; only calls on the manager type or through IDisposable do.
    ''' </summary>
    Protected Overridable Shadows Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            ' Disposes every wrapper first, which sets its record to Nothing. Any caller still
            ' holding one of these wrappers will then get a NullReferenceException from its
            ' properties.
            For Each item As ProjectDescription In Me
                item.Dispose()
            Next
            ' Clearing after disposal stops the list from continuing to expose the disposed
            ' wrappers through indexing or enumeration.
            Me.Clear()
            ' The context is disposed last, after the wrappers built from its query results have
            ' been torn down.
            db.Dispose()
        End If
        ' Set unconditionally, so a second Dispose call skips the wrapper loop and the context
        ' disposal.
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Shadows Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        ' Called after Dispose(True) so the runtime does not queue the manager for finalization.
        GC.SuppressFinalize(Me)
    End Sub
#End Region


End Class
