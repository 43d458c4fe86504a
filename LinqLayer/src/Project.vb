' Wraps one tblProject row, the LINQ to SQL entity used with OfficeToolsDataContext, as an
' editable project object. Each field property reads and writes a column of that row, and each
' setter raises HasChanged. Read-only properties build display text, look up status text and
' compare budget against actuals for cost, hours, fee and delivery. CreateProject copies the
' current values into a new row, adds the default budgets of the chosen description and inserts
' it; FindDuplicates and GetCurrentStatus run their own queries. A row must be in ProjectTable
' before any field property is used, and after Dispose clears it, those properties throw
' NullReferenceException.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlTypes


''' <summary>
''' Dispose only drops the reference to the wrapped row. The queries below open and release their
''' own connections and contexts inside each call, so an instance holds no connection between calls.
''' </summary>
Public Class Project
    Implements IDisposable

    ''' <summary>
    ''' Backing store for the entity that every field property goes through. Both constructors set
    ''' it, and Dispose sets it to Nothing.
    ''' </summary>
    Private _ProjectTable As tblProject
    ''' <summary>
    ''' Replacing the row through this setter does not touch HasChanged, so the flag can describe
    ''' edits made to an earlier row.
    ''' </summary>
    Public Property ProjectTable() As tblProject
        Get
            Return _ProjectTable
        End Get
        Set(ByVal value As tblProject)
            _ProjectTable = value
        End Set
    End Property

    ''' <summary>
    ''' Field setters assign True even when the new value equals the old one. Nothing in this class
    ''' ever sets it back to False, so it stays True until a caller assigns False.
    ''' </summary>
    Private _HasChanged = False
    Public Property HasChanged() As Boolean
        Get
            Return _HasChanged
        End Get
        Set(ByVal value As Boolean)
            _HasChanged = value
        End Set
    End Property

    ''' <summary>
    ''' The inner Trim keeps an empty alias from leaving a double space. With Year 2009, alias ""
    ''' and description "Tax Return", "2009 " trims to "2009", and the result is "2009 Tax Return".
    ''' An unset Year still shows as a leading "0".
    ''' </summary>
    Public ReadOnly Property DisplayAs() As String
        Get
            Dim strYear As String = Trim(Year.ToString)
            Dim strAlias As String = Trim(ProjectAlias)
            ' The lookup goes by DescriptionID. The Description property further down goes by
            ' ProjectID instead, so the two can differ for the same object.
            Dim strDescription As String = Trim(GetProjectDescriptionByDescID(DescriptionID))
            Return nz(Trim(Trim(strYear & " " & strAlias) & " " & strDescription), "")
        End Get

    End Property

    ''' <summary>
    ''' The field properties below share one pattern. The getter passes the column and a fallback of
    ''' matching type (0, False, "" or NullDate) to nz, and the setter writes the column straight
    ''' through and sets HasChanged. No setter validates or range-checks its value.
    ''' </summary>
    Public Property ProjectID() As Integer
        Get
            Return nz(ProjectTable.fldProjectID, 0)
        End Get
        Set(ByVal value As Integer)
            ProjectTable.fldProjectID = value
            HasChanged = True
        End Set
    End Property
    ''' <summary>
    ''' Read by CreateProject both for the new row's contact column and to look up the contact name
    ''' it stores.
    ''' </summary>
    Public Property ContactID() As Integer
        Get
            Return nz(ProjectTable.fldProjectContactID, 0)
        End Get
        Set(ByVal value As Integer)
            ProjectTable.fldProjectContactID = value
            HasChanged = True
        End Set
    End Property
    ''' <summary>
    ''' Feeds DisplayAs and is copied as-is by CreateProject.
    ''' </summary>
    Public Property Year() As Integer
        Get
            Return nz(ProjectTable.fldProjectYear, 0)
        End Get
        Set(ByVal value As Integer)
            ProjectTable.fldProjectYear = value
            HasChanged = True
        End Set
    End Property
    ''' <summary>
    ''' Drives DisplayAs and selects which description row CreateProject reads default budgets from.
    ''' </summary>
    Public Property DescriptionID() As Integer
        Get
            Return nz(ProjectTable.fldProjectDescriptionID, 0)
        End Get
        Set(ByVal value As Integer)
            ProjectTable.fldProjectDescriptionID = value
            HasChanged = True
        End Set
    End Property
    Public Property Estimates() As Boolean
        Get
            Return nz(ProjectTable.fldProjectEstimates, False)
        End Get
        Set(ByVal value As Boolean)
            ProjectTable.fldProjectEstimates = value
            HasChanged = True
        End Set
    End Property
    ''' <summary>
    ''' CreateProject copies this value even when it is unset, unlike the extension and estimate
    ''' dates, which it copies only when they are later than NullDate.
    ''' </summary>
    Public Property DueDate() As Date
        Get
            Return nz(ProjectTable.fldProjectDueDate, NullDate)
        End Get
        Set(ByVal value As Date)
            ProjectTable.fldProjectDueDate = value
            HasChanged = True
        End Set
    End Property
    ''' <summary>
    ''' The getter of FirstExtString formats this date, and its setter parses into it.
    ''' </summary>
    Public Property FirstExtentionDueDate() As Date
        Get
            Return nz(ProjectTable.fldProject1stExtentionDueDate, NullDate)
        End Get
        Set(ByVal value As Date)
            ProjectTable.fldProject1stExtentionDueDate = value
            HasChanged = True
        End Set
    End Property
    Public Property SecondExtentionDueDate() As Date
        Get
            Return nz(ProjectTable.fldProject2ndExtentionDueDate, NullDate)
        End Get
        Set(ByVal value As Date)
            ProjectTable.fldProject2ndExtentionDueDate = value
            HasChanged = True
        End Set
    End Property
    Public Property Estimate1stQuarterDueDate() As Date
        Get
            Return nz(ProjectTable.fldProjectEstimate1stQuarterDueDate, NullDate)
        End Get
        Set(ByVal value As Date)
            ProjectTable.fldProjectEstimate1stQuarterDueDate = value
            HasChanged = True
        End Set
    End Property
    ''' <summary>
    ''' The odd name is the one the estimate-string property and CreateProject use for the
    ''' second-quarter due date.
    ''' </summary>
    Public Property Estimate2ndQuarterDueDueDate() As Date
        Get
            Return nz(ProjectTable.fldProjectEstimate2ndQuarterDueDate, NullDate)
        End Get
        Set(ByVal value As Date)
            ProjectTable.fldProjectEstimate2ndQuarterDueDate = value
            HasChanged = True
        End Set
    End Property
    Public Property Estimate3rdQuarterDueDate() As Date
        Get
            Return nz(ProjectTable.fldProjectEstimate3rdQuarterDueDate, NullDate)
        End Get
        Set(ByVal value As Date)
            ProjectTable.fldProjectEstimate3rdQuarterDueDate = value
            HasChanged = True
        End Set
    End Property
    Public Property Estimate4thQuarterDueDate() As Date
        Get
            Return nz(ProjectTable.fldProjectEstimate4thQuarterDueDate, NullDate)
        End Get
        Set(ByVal value As Date)
            ProjectTable.fldProjectEstimate4thQuarterDueDate = value
            HasChanged = True
        End Set
    End Property
    ''' <summary>
    ''' CreateProject does not read the four per-quarter rep properties. It writes EmployeeID into
    ''' all four columns instead.
    ''' </summary>
    Public Property Estimate1stQuarterAssignedRepID() As Integer
        Get
            Return nz(ProjectTable.fldProjectEstimate1stQuarterAssignedRepID, 0)
        End Get
        Set(ByVal value As Integer)
            ProjectTable.fldProjectEstimate1stQuarterAssignedRepID = value
            HasChanged = True
        End Set
    End Property
    Public Property Estimate2ndQuarterAssignedRepID() As Integer
        Get
            Return nz(ProjectTable.fldProjectEstimate2ndQuarterAssignedRepID, 0)
        End Get
        Set(ByVal value As Integer)
            ProjectTable.fldProjectEstimate2ndQuarterAssignedRepID = value
            HasChanged = True
        End Set
    End Property
    Public Property Estimate3rdQuarterAssignedRepID() As Integer
        Get
            Return nz(ProjectTable.fldProjectEstimate3rdQuarterAssignedRepID, 0)
        End Get
        Set(ByVal value As Integer)
            ProjectTable.fldProjectEstimate3rdQuarterAssignedRepID = value
            HasChanged = True
        End Set
    End Property
    Public Property Estimate4thQuarterAssignedRepID() As Integer
        Get
            Return nz(ProjectTable.fldProjectEstimate4thQuarterAssignedRepID, 0)
        End Get
        Set(ByVal value As Integer)
            ProjectTable.fldProjectEstimate4thQuarterAssignedRepID = value
            HasChanged = True
        End Set
    End Property
    ''' <summary>
    ''' CreateProject writes the alias only when it is non-empty, so an empty alias leaves the new
    ''' row's column unassigned.
    ''' </summary>
    Public Property ProjectAlias() As String
        Get
            Return nz(ProjectTable.fldProjectAlias, "")
        End Get
        Set(ByVal value As String)
            ProjectTable.fldProjectAlias = value
            HasChanged = True
        End Set
    End Property
    ''' <summary>
    ''' CreateProject never copies this property. ModifiedDateString formats it.
    ''' </summary>
    Public Property ModifiedDate() As Date
        Get
            Return nz(ProjectTable.fldModifiedDate, NullDate)
        End Get
        Set(ByVal value As Date)
            ProjectTable.fldModifiedDate = value
            HasChanged = True
        End Set
    End Property
    ''' <summary>
    ''' ModifiedByInitials resolves this ID to initials.
    ''' </summary>
    Public Property ModifiedBy() As Integer
        Get
            Return nz(ProjectTable.fldModifiedBy, 0)
        End Get
        Set(ByVal value As Integer)
            ProjectTable.fldModifiedBy = value
            HasChanged = True
        End Set
    End Property
    ''' <summary>
    ''' The project manager ID. It feeds ProjectManagerString and ProjectManagerFullName, and
    ''' CreateProject also writes it into the four quarterly rep columns.
    ''' </summary>
    Public Property EmployeeID() As Integer
        Get
            Return nz(ProjectTable.fldProjectEmployeeID, 0)
        End Get
        Set(ByVal value As Integer)
            ProjectTable.fldProjectEmployeeID = value
            HasChanged = True
        End Set
    End Property
    ''' <summary>
    ''' CreateProject ignores this property and stores GetCompanyType() in the column instead.
    ''' </summary>
    Public Property Type() As Integer
        Get
            Return nz(ProjectTable.fldProjectType, 0)
        End Get
        Set(ByVal value As Integer)
            ProjectTable.fldProjectType = value
            HasChanged = True
        End Set
    End Property
    ''' <summary>
    ''' CreateProject copies this unconditionally, and ReceivedDateString formats and parses it.
    ''' </summary>
    Public Property ReceivedDate() As Date
        Get
            Return nz(ProjectTable.fldProjectReceivedDate, NullDate)
        End Get
        Set(ByVal value As Date)
            ProjectTable.fldProjectReceivedDate = value
            HasChanged = True
        End Set
    End Property
    ''' <summary>
    ''' The reminder, popup, status-popup, estimate task list and estimate popup groups that follow
    ''' pair an on flag with a unit and a value. CreateProject copies each of them one-to-one.
    ''' </summary>
    Public Property ReminderOn() As Boolean
        Get
            Return nz(ProjectTable.fldProjectReminderOn, False)
        End Get
        Set(ByVal value As Boolean)
            ProjectTable.fldProjectReminderOn = value
            HasChanged = True
        End Set
    End Property
    Public Property ReminderUnit() As Integer
        Get
            Return nz(ProjectTable.fldProjectReminderUnit, 0)
        End Get
        Set(ByVal value As Integer)
            ProjectTable.fldProjectReminderUnit = value
            HasChanged = True
        End Set
    End Property
    Public Property ReminderValue() As Integer
        Get
            Return nz(ProjectTable.fldProjectReminderValue, 0)
        End Get
        Set(ByVal value As Integer)
            ProjectTable.fldProjectReminderValue = value
            HasChanged = True
        End Set
    End Property
    Public Property Popup() As Boolean
        Get
            Return nz(ProjectTable.fldProjectPopup, False)
        End Get
        Set(ByVal value As Boolean)
            ProjectTable.fldProjectPopup = value
            HasChanged = True
        End Set
    End Property
    Public Property PopupValue() As Integer
        Get
            Return nz(ProjectTable.fldProjectPopupValue, 0)
        End Get
        Set(ByVal value As Integer)
            ProjectTable.fldProjectPopupValue = value
            HasChanged = True
        End Set
    End Property
    Public Property PopupUnit() As Integer
        Get
            Return nz(ProjectTable.fldProjectPopupUnit, 0)
        End Get
        Set(ByVal value As Integer)
            ProjectTable.fldProjectPopupUnit = value
            HasChanged = True
        End Set
    End Property
    Public Property NotUnprocessedOn() As Boolean
        Get
            Return nz(ProjectTable.fldProjectStatusNotUnprocessedPopupOn, False)
        End Get
        Set(ByVal value As Boolean)
            ProjectTable.fldProjectStatusNotUnprocessedPopupOn = value
            HasChanged = True
        End Set
    End Property
    Public Property UnprocessedOn() As Boolean
        Get
            Return nz(ProjectTable.fldProjectStatusUnprocessedPopupOn, False)
        End Get
        Set(ByVal value As Boolean)
            ProjectTable.fldProjectStatusUnprocessedPopupOn = value
            HasChanged = True
        End Set
    End Property
    Public Property UnprocessedUnit() As Integer
        Get
            Return nz(ProjectTable.fldProjectStatusUnprocessedPopupUnit, 0)
        End Get
        Set(ByVal value As Integer)
            ProjectTable.fldProjectStatusUnprocessedPopupUnit = value
            HasChanged = True
        End Set
    End Property
    Public Property UnprocessedValue() As Integer
        Get
            Return nz(ProjectTable.fldProjectStatusUnprocessedPopupValue, 0)
        End Get
        Set(ByVal value As Integer)
            ProjectTable.fldProjectStatusUnprocessedPopupValue = value
            HasChanged = True
        End Set
    End Property
    Public Property EstimateTaskListOn() As Boolean
        Get
            Return nz(ProjectTable.fldProjectEstimateTaskListOn, False)
        End Get
        Set(ByVal value As Boolean)
            ProjectTable.fldProjectEstimateTaskListOn = value
            HasChanged = True
        End Set
    End Property
    Public Property EstimateTaskListUnit() As Integer
        Get
            Return nz(ProjectTable.fldProjectEstimateTaskListUnit, 0)
        End Get
        Set(ByVal value As Integer)
            ProjectTable.fldProjectEstimateTaskListUnit = value
            HasChanged = True
        End Set
    End Property
    Public Property EstimateTaskListValue() As Integer
        Get
            Return nz(ProjectTable.fldProjectEstimateTaskListValue, 0)
        End Get
        Set(ByVal value As Integer)
            ProjectTable.fldProjectEstimateTaskListValue = value
            HasChanged = True
        End Set
    End Property
    Public Property EstimatePopupOn() As Boolean
        Get
            Return nz(ProjectTable.fldProjectEstimatePopupOn, False)
        End Get
        Set(ByVal value As Boolean)
            ProjectTable.fldProjectEstimatePopupOn = value
            HasChanged = True
        End Set
    End Property
    Public Property EstimatePopupUnit() As Integer
        Get
            Return nz(ProjectTable.fldProjectEstimatePopupUnit, 0)
        End Get
        Set(ByVal value As Integer)
            ProjectTable.fldProjectEstimatePopupUnit = value
            HasChanged = True
        End Set
    End Property
    Public Property EstimatePopupValue() As Integer
        Get
            Return nz(ProjectTable.fldProjectEstimatePopupValue, 0)
        End Get
        Set(ByVal value As Integer)
            ProjectTable.fldProjectEstimatePopupValue = value
            HasChanged = True
        End Set
    End Property
    ''' <summary>
    ''' CreatedByInitials reads this property, but CreateProject fills the matching column from
    ''' CreatedByID rather than from here.
    ''' </summary>
    Public Property CreatedBy() As Integer
        Get
            Return nz(ProjectTable.fldCreatedBy, 0)
        End Get
        Set(ByVal value As Integer)
            ProjectTable.fldCreatedBy = value
            HasChanged = True
        End Set
    End Property
    ''' <summary>
    ''' CreateProject ignores any value set here and stamps the new row with Date.Now.
    ''' CreatedDateString and DeliveryPercentage read it.
    ''' </summary>
    Public Property CreatedDate() As Date
        Get
            Return nz(ProjectTable.fldCreatedDate, NullDate)
        End Get
        Set(ByVal value As Date)
            ProjectTable.fldCreatedDate = value
            HasChanged = True
        End Set
    End Property
    ''' <summary>
    ''' CreateProject writes this ID into both fldProjectCreatedByID and fldCreatedBy.
    ''' </summary>
    Public Property CreatedByID() As Integer
        Get
            Return nz(ProjectTable.fldProjectCreatedByID, 0)
        End Get
        Set(ByVal value As Integer)
            ProjectTable.fldProjectCreatedByID = value
            HasChanged = True
        End Set
    End Property
    ''' <summary>
    ''' The red and yellow activity-list groups each pair a flag with hour, cost and price
    ''' thresholds. Hours are Integer, while cost and price are Double. CreateProject copies all of
    ''' them.
    ''' </summary>
    Public Property ActivityListRed() As Boolean
        Get
            Return nz(ProjectTable.fldProjectActivityListRed, False)
        End Get
        Set(ByVal value As Boolean)
            ProjectTable.fldProjectActivityListRed = value
            HasChanged = True
        End Set
    End Property
    Public Property ActivityListRedHour() As Integer
        Get
            Return nz(ProjectTable.fldProjectActivityListRedHour, 0)
        End Get
        Set(ByVal value As Integer)
            ProjectTable.fldProjectActivityListRedHour = value
            HasChanged = True
        End Set
    End Property
    ''' <summary>
    ''' The Integer fallback 0 widens to 0.0 for Double properties such as this one.
    ''' </summary>
    Public Property ActivityListRedCost() As Double
        Get
            Return nz(ProjectTable.fldProjectActivityListRedCost, 0)
        End Get
        Set(ByVal value As Double)
            ProjectTable.fldProjectActivityListRedCost = value
            HasChanged = True
        End Set
    End Property
    Public Property ActivityListRedPrice() As Double
        Get
            Return nz(ProjectTable.fldProjectActivityListRedPrice, 0)
        End Get
        Set(ByVal value As Double)
            ProjectTable.fldProjectActivityListRedPrice = value
            HasChanged = True
        End Set
    End Property
    Public Property ActivityListYellow() As Boolean
        Get
            Return nz(ProjectTable.fldProjectActivityListYellow, False)
        End Get
        Set(ByVal value As Boolean)
            ProjectTable.fldProjectActivityListYellow = value
            HasChanged = True
        End Set
    End Property
    Public Property ActivityListYellowHour() As Integer
        Get
            Return nz(ProjectTable.fldProjectActivityListYellowHour, 0)
        End Get
        Set(ByVal value As Integer)
            ProjectTable.fldProjectActivityListYellowHour = value
            HasChanged = True
        End Set
    End Property
    Public Property ActivityListYellowCost() As Double
        Get
            Return nz(ProjectTable.fldProjectActivityListYellowCost, 0)
        End Get
        Set(ByVal value As Double)
            ProjectTable.fldProjectActivityListYellowCost = value
            HasChanged = True
        End Set
    End Property
    Public Property ActivityListYellowPrice() As Double
        Get
            Return nz(ProjectTable.fldProjectActivityListYellowPrice, 0)
        End Get
        Set(ByVal value As Double)
            ProjectTable.fldProjectActivityListYellowPrice = value
            HasChanged = True
        End Set
    End Property
    ''' <summary>
    ''' The popup-reminder thresholds mirror the activity-list ones. The column names mix "Popup"
    ''' and "PopUp" casing, and the mapping follows them exactly.
    ''' </summary>
    Public Property PopupReminderRed() As Boolean
        Get
            Return nz(ProjectTable.fldProjectPopupReminderRed, False)
        End Get
        Set(ByVal value As Boolean)
            ProjectTable.fldProjectPopupReminderRed = value
            HasChanged = True
        End Set
    End Property
    Public Property PopupReminderRedHour() As Integer
        Get
            Return nz(ProjectTable.fldProjectPopUpReminderRedHour, 0)
        End Get
        Set(ByVal value As Integer)
            ProjectTable.fldProjectPopUpReminderRedHour = value
            HasChanged = True
        End Set
    End Property
    Public Property PopupReminderRedCost() As Double
        Get
            Return nz(ProjectTable.fldProjectPopUpReminderRedCost, 0)
        End Get
        Set(ByVal value As Double)
            ProjectTable.fldProjectPopUpReminderRedCost = value
            HasChanged = True
        End Set
    End Property
    Public Property PopupReminderRedPrice() As Double
        Get
            Return nz(ProjectTable.fldProjectPopUpReminderRedPrice, 0)
        End Get
        Set(ByVal value As Double)
            ProjectTable.fldProjectPopUpReminderRedPrice = value
            HasChanged = True
        End Set
    End Property
    Public Property PopupReminderYellow() As Boolean
        Get
            Return nz(ProjectTable.fldProjectPopupReminderYellow, False)
        End Get
        Set(ByVal value As Boolean)
            ProjectTable.fldProjectPopupReminderYellow = value
            HasChanged = True
        End Set
    End Property
    Public Property PopupReminderYellowHour() As Integer
        Get
            Return nz(ProjectTable.fldProjectPopupReminderYellowHour, 0)
        End Get
        Set(ByVal value As Integer)
            ProjectTable.fldProjectPopupReminderYellowHour = value
            HasChanged = True
        End Set
    End Property
    Public Property PopupReminderYellowCost() As Double
        Get
            Return nz(ProjectTable.fldProjectPopupReminderYellowCost, 0)
        End Get
        Set(ByVal value As Double)
            ProjectTable.fldProjectPopupReminderYellowCost = value
            HasChanged = True
        End Set
    End Property
    Public Property PopupReminderYellowPrice() As Double
        Get
            Return nz(ProjectTable.fldProjectPopupReminderYellowPrice, 0)
        End Get
        Set(ByVal value As Double)
            ProjectTable.fldProjectPopupReminderYellowPrice = value
            HasChanged = True
        End Set
    End Property
    ''' <summary>
    ''' The four Staff thresholds are Integer, unlike the Double cost and price thresholds they
    ''' accompany.
    ''' </summary>
    Public Property ActivityListRedCostStaff() As Integer
        Get
            Return nz(ProjectTable.fldProjectActivityListRedCostStaff, 0)
        End Get
        Set(ByVal value As Integer)
            ProjectTable.fldProjectActivityListRedCostStaff = value
            HasChanged = True
        End Set
    End Property
    Public Property ActivityListRedPriceStaff() As Integer
        Get
            Return nz(ProjectTable.fldProjectActivityListRedPriceStaff, 0)
        End Get
        Set(ByVal value As Integer)
            ProjectTable.fldProjectActivityListRedPriceStaff = value
            HasChanged = True
        End Set
    End Property
    Public Property ActivityListYellowCostStaff() As Integer
        Get
            Return nz(ProjectTable.fldProjectActivityListYellowCostStaff, 0)
        End Get
        Set(ByVal value As Integer)
            ProjectTable.fldProjectActivityListYellowCostStaff = value
            HasChanged = True
        End Set
    End Property
    Public Property ActivityListYellowPriceStaff() As Integer
        Get
            Return nz(ProjectTable.fldProjectActivityListYellowPriceStaff, 0)
        End Get
        Set(ByVal value As Integer)
            ProjectTable.fldProjectActivityListYellowPriceStaff = value
            HasChanged = True
        End Set
    End Property
    ''' <summary>
    ''' Exposed as WorkCodeID but stored in the fldProjectRateID column.
    ''' </summary>
    Public Property WorkCodeID() As Integer
        Get
            Return nz(ProjectTable.fldProjectRateID, 0)
        End Get
        Set(ByVal value As Integer)
            ProjectTable.fldProjectRateID = value
            HasChanged = True
        End Set
    End Property
    ''' <summary>
    ''' The four delivery alert values are plain Integers. CreateProject copies only the two
    ''' reminder ones.
    ''' </summary>
    Public Property ReminderDeliveryYellowAlert() As Integer
        Get
            Return nz(ProjectTable.fldReminderDeliveryYellowAlert, 0)
        End Get
        Set(ByVal value As Integer)
            ProjectTable.fldReminderDeliveryYellowAlert = value
            HasChanged = True
        End Set
    End Property
    Public Property ReminderDeliveryRedAlert() As Integer
        Get
            Return nz(ProjectTable.fldReminderDeliveryRedAlert, 0)
        End Get
        Set(ByVal value As Integer)
            ProjectTable.fldReminderDeliveryRedAlert = value
            HasChanged = True
        End Set
    End Property
    Public Property ActivityListDeliveryYellowAlert() As Integer
        Get
            Return nz(ProjectTable.fldActivityListDeliveryYellowAlert, 0)
        End Get
        Set(ByVal value As Integer)
            ProjectTable.fldActivityListDeliveryYellowAlert = value
            HasChanged = True
        End Set
    End Property
    Public Property ActivityListDeliveryRedAlert() As Integer
        Get
            Return nz(ProjectTable.fldActivityListDeliveryRedAlert, 0)
        End Get
        Set(ByVal value As Integer)
            ProjectTable.fldActivityListDeliveryRedAlert = value
            HasChanged = True
        End Set
    End Property
    ''' <summary>
    ''' A value of 0 makes StatusDescription return "Unprocessed" and StatusNote return "". Any
    ''' other value is looked up in the status tables.
    ''' </summary>
    Public Property CurrentStatusID() As Integer
        Get
            Return nz(ProjectTable.fldProjectCurrentStatusID, 0)
        End Get
        Set(ByVal value As Integer)
            ProjectTable.fldProjectCurrentStatusID = value
            HasChanged = True
        End Set
    End Property
    ''' <summary>
    ''' Copied to new rows by CreateProject.
    ''' </summary>
    Public Property ReRunNumber() As Integer
        Get
            Return nz(ProjectTable.fldProjectReRunNumber, 0)
        End Get
        Set(ByVal value As Integer)
            ProjectTable.fldProjectReRunNumber = value
            HasChanged = True
        End Set
    End Property
    ''' <summary>
    ''' StatusDescription returns "Complete" when this flag is set, but only if CurrentStatusID is
    ''' nonzero.
    ''' </summary>
    Public Property Completed() As Boolean
        Get
            Return nz(ProjectTable.fldProjectCompleted, False)
        End Get
        Set(ByVal value As Boolean)
            ProjectTable.fldProjectCompleted = value
            HasChanged = True
        End Set
    End Property
    Public Property Notes() As String
        Get
            Return nz(ProjectTable.fldProjectNote, "")
        End Get
        Set(ByVal value As String)
            ProjectTable.fldProjectNote = value
            HasChanged = True
        End Set
    End Property
    ''' <summary>
    ''' CreateProject does not read this property. It stores a name looked up from ContactID
    ''' instead.
    ''' </summary>
    Public Property ContactName() As String
        Get
            Return nz(ProjectTable.fldProjectContact, "")
        End Get
        Set(ByVal value As String)
            ProjectTable.fldProjectContact = value
            HasChanged = True
        End Set
    End Property
    ''' <summary>
    ''' CreateProject copies neither the TrackEstimate flags nor the per-quarter Estimate flags.
    ''' </summary>
    Public Property TrackEstimate1() As Boolean
        Get
            Return nz(ProjectTable.fldTrackEstimate1, False)
        End Get
        Set(ByVal value As Boolean)
            ProjectTable.fldTrackEstimate1 = value
            HasChanged = True
        End Set
    End Property
    Public Property TrackEstimate2() As Boolean
        Get
            Return nz(ProjectTable.fldTrackEstimate2, False)
        End Get
        Set(ByVal value As Boolean)
            ProjectTable.fldTrackEstimate2 = value
            HasChanged = True
        End Set
    End Property
    Public Property TrackEstimate3() As Boolean
        Get
            Return nz(ProjectTable.fldTrackEstimate3, False)
        End Get
        Set(ByVal value As Boolean)
            ProjectTable.fldTrackEstimate3 = value
            HasChanged = True
        End Set
    End Property
    Public Property TrackEstimate4() As Boolean
        Get
            Return nz(ProjectTable.fldTrackEstimate4, False)
        End Get
        Set(ByVal value As Boolean)
            ProjectTable.fldTrackEstimate4 = value
            HasChanged = True
        End Set
    End Property
    Public Property Estimate1stQuarter() As Boolean
        Get
            Return nz(ProjectTable.fldProjectEstimate1stQuarter, False)
        End Get
        Set(ByVal value As Boolean)
            ProjectTable.fldProjectEstimate1stQuarter = value
            HasChanged = True
        End Set
    End Property
    Public Property Estimate2ndQuarter() As Boolean
        Get
            Return nz(ProjectTable.fldProjectEstimate2ndQuarter, False)
        End Get
        Set(ByVal value As Boolean)
            ProjectTable.fldProjectEstimate2ndQuarter = value
            HasChanged = True
        End Set
    End Property
    Public Property Estimate3rdQuarter() As Boolean
        Get
            Return nz(ProjectTable.fldProjectEstimate3rdQuarter, False)
        End Get
        Set(ByVal value As Boolean)
            ProjectTable.fldProjectEstimate3rdQuarter = value
            HasChanged = True
        End Set
    End Property
    Public Property Estimate4thQuarter() As Boolean
        Get
            Return nz(ProjectTable.fldProjectEstimate4thQuarter, False)
        End Get
        Set(ByVal value As Boolean)
            ProjectTable.fldProjectEstimate4thQuarter = value
            HasChanged = True
        End Set
    End Property
    ''' <summary>
    ''' A zero budget makes HoursDifferential and HoursPercentage return 0. When a matching
    ''' description row exists, CreateProject replaces this with the description's default hours.
    ''' </summary>
    Public Property BudgetHours() As Double
        Get
            Return nz(ProjectTable.fldProjectBudgetHours, 0)
        End Get
        Set(ByVal value As Double)
            ProjectTable.fldProjectBudgetHours = value
            HasChanged = True
        End Set
    End Property
    ''' <summary>
    ''' A zero value here makes CostDifferential and CostPercentage return 0.
    ''' </summary>
    Public Property BudgetDollars() As Double
        Get
            Return nz(ProjectTable.fldProjectBudgetDollars, 0)
        End Get
        Set(ByVal value As Double)
            ProjectTable.fldProjectBudgetDollars = value
            HasChanged = True
        End Set
    End Property
    ''' <summary>
    ''' Stored in fldEstimateRetailDollars. A zero value makes both Fee properties return 0.
    ''' </summary>
    Public Property BudgetRetail() As Double
        Get
            Return nz(ProjectTable.fldEstimateRetailDollars, 0)
        End Get
        Set(ByVal value As Double)
            ProjectTable.fldEstimateRetailDollars = value
            HasChanged = True
        End Set
    End Property
    Public Property RedHoursAlertDismissed() As Boolean
        Get
            Return nz(ProjectTable.fldHoursAlertRedDismissed, False)
        End Get
        Set(ByVal value As Boolean)
            ProjectTable.fldHoursAlertRedDismissed = value
            HasChanged = True
        End Set
    End Property
    ''' <summary>
    ''' Compared against BudgetHours by the Hours properties.
    ''' </summary>
    Public Property ActualHours() As Double
        Get
            Return nz(ProjectTable.fldProjectActualHours, 0)
        End Get
        Set(ByVal value As Double)
            ProjectTable.fldProjectActualHours = value
            HasChanged = True
        End Set
    End Property
    ''' <summary>
    ''' Stored in fldProjectActualDollars and compared against BudgetDollars.
    ''' </summary>
    Public Property ActualCost() As Double
        Get
            Return nz(ProjectTable.fldProjectActualDollars, 0)
        End Get
        Set(ByVal value As Double)
            ProjectTable.fldProjectActualDollars = value
            HasChanged = True
        End Set
    End Property
    ''' <summary>
    ''' Compared against BudgetRetail by the Fee properties.
    ''' </summary>
    Public Property ActualRetail() As Double
        Get
            Return nz(ProjectTable.fldActualRetailDollars, 0)
        End Get
        Set(ByVal value As Double)
            ProjectTable.fldActualRetailDollars = value
            HasChanged = True
        End Set
    End Property
    Public Property YellowHoursAlertDismissed() As Boolean
        Get
            Return nz(ProjectTable.fldHoursAlertYellowDismissed, False)
        End Get
        Set(ByVal value As Boolean)
            ProjectTable.fldHoursAlertYellowDismissed = value
            HasChanged = True
        End Set
    End Property
    Public Property RedCostAlertDismissed() As Boolean
        Get
            Return nz(ProjectTable.fldCostAlertRedDismissed, False)
        End Get
        Set(ByVal value As Boolean)
            ProjectTable.fldCostAlertRedDismissed = value
            HasChanged = True
        End Set
    End Property
    Public Property YellowCostAlertDismissed() As Boolean
        Get
            Return nz(ProjectTable.fldCostAlertYellowDismissed, False)
        End Get
        Set(ByVal value As Boolean)
            ProjectTable.fldCostAlertYellowDismissed = value
            HasChanged = True
        End Set
    End Property
    ''' <summary>
    ''' The Retail dismissal flags map to the Price alert columns.
    ''' </summary>
    Public Property RedRetailAlertDismissed() As Boolean
        Get
            Return nz(ProjectTable.fldPriceAlertRedDismissed, False)
        End Get
        Set(ByVal value As Boolean)
            ProjectTable.fldPriceAlertRedDismissed = value
            HasChanged = True
        End Set
    End Property
    Public Property YellowRetailAlertDismissed() As Boolean
        Get
            Return nz(ProjectTable.fldPriceAlertYellowDismissed, False)
        End Get
        Set(ByVal value As Boolean)
            ProjectTable.fldPriceAlertYellowDismissed = value
            HasChanged = True
        End Set
    End Property
    Public Property RedDeliveryAlertDismissed() As Boolean
        Get
            Return nz(ProjectTable.fldDeliveryAlertRedDismissed, False)
        End Get
        Set(ByVal value As Boolean)
            ProjectTable.fldDeliveryAlertRedDismissed = value
            HasChanged = True
        End Set
    End Property
    Public Property YellowDeliveryAlertDismissed() As Boolean
        Get
            Return nz(ProjectTable.fldDeliveryAlertYellowDismissed, False)
        End Get
        Set(ByVal value As Boolean)
            ProjectTable.fldDeliveryAlertYellowDismissed = value
            HasChanged = True
        End Set
    End Property
    ''' <summary>
    ''' Drives DeliveryDifferential and DeliveryPercentage. CreateProject does not copy it.
    ''' </summary>
    Public Property PromisedDate() As Date
        Get
            Return nz(ProjectTable.fldPromisedDate, NullDate)
        End Get
        Set(ByVal value As Date)
            ProjectTable.fldPromisedDate = value
            HasChanged = True
        End Set
    End Property

    ''' <summary>
    ''' The only value held outside ProjectTable, so CreateProject does not save it. Being a Date,
    ''' it holds the type's default (midnight of 1 January, year 1) until set.
    ''' </summary>
    Private _FYEnding As Date
    ''' <summary>
    ''' Its setter still raises HasChanged, although the value never reaches the row.
    ''' </summary>
    Public Property FYEnding() As Date
        Get
            Return nz(_FYEnding, NullDate)
        End Get
        Set(ByVal value As Date)
            _FYEnding = value
            HasChanged = True
        End Set
    End Property

    ''' <summary>
    ''' Looked up by ProjectID, so an object built with the parameterless constructor and never
    ''' loaded passes 0.
    ''' </summary>
    Public ReadOnly Property Description() As String
        Get
            Return Utility.GetProjectDescription(ProjectID)
        End Get
    End Property

    ''' <summary>
    ''' Uses the CreatedBy column, not CreatedByID.
    ''' </summary>
    Public ReadOnly Property CreatedByInitials() As String
        Get
            Return GetStaffInitials(CreatedBy)
        End Get
    End Property
    Public ReadOnly Property ModifiedByInitials() As String
        Get
            Return GetStaffInitials(ModifiedBy)
        End Get
    End Property
    ''' <summary>
    ''' Always uses the fixed MM/dd/yy pattern, so 5 March 2009 shows as "03/05/09".
    ''' ModifiedDateString uses the culture's short date instead.
    ''' </summary>
    Public ReadOnly Property CreatedDateString() As String
        Get
            If CreatedDate = NullDate Then
                Return ""
            Else
                Return CreatedDate.ToString("MM/dd/yy")
            End If
        End Get

    End Property
    Public ReadOnly Property ModifiedDateString() As String
        Get
            If ModifiedDate = NullDate Then
                Return ""
            Else
                ' ToShortDateString follows the current culture, so the output layout varies by
                ' machine settings.
                Return ModifiedDate.ToShortDateString
            End If
        End Get

    End Property
    ''' <summary>
    ''' Assigning to the property name sets its return value. Each read opens a new data context,
    ''' and Count and the indexed read each run the query, so one read costs two round trips.
    ''' </summary>
    Public ReadOnly Property StatusNote() As String
        Get
            If CurrentStatusID <> 0 Then
                Dim db As New OfficeToolsDataContext(GetSQLConnectionString)

                ' Matches tblProjectStatus on fldStatusID, which is a different table from the one
                ' StatusDescription queries.
                Dim results As IQueryable(Of tblProjectStatus) = db.tblProjectStatus.Where(Function(x) x.fldStatusID = CurrentStatusID)

                If results.Count > 0 Then
                    ' Only the first matching status row's note is used, and any further rows are
                    ' ignored.
                    StatusNote = nz(results(0).fldStatusNote, "")
                Else
                    StatusNote = ""
                End If
            Else
                StatusNote = ""
            End If
        End Get
    End Property
    ''' <summary>
    ''' The checks run in order: a zero status returns "Unprocessed" even when Completed is set,
    ''' then Completed returns "Complete", and only then is the description queried.
    ''' </summary>
    Public ReadOnly Property StatusDescription() As String
        Get
            If CurrentStatusID <> 0 Then
                If Completed Then
                    Return "Complete"
                Else
                    ' The integer ID is formatted into the SQL text. ExecuteScalar returns the
                    ' first column of the first row.
                    Dim sSQL As String = String.Format("SELECT fldProjectStatusDesc FROM valtblProjectStatuses WHERE fldProjectStatusDescID = {0}", CurrentStatusID)
                    Dim cn As New SqlConnection(GetSQLConnectionString)
                    Dim cmd As New SqlCommand(sSQL, cn)
                    Dim strDesc As String = ""
                    Try
                        cn.Open()
                        ' When no row matches, ExecuteScalar returns Nothing and the property
                        ' returns Nothing rather than "". When the query throws, the catch leaves
                        ' strDesc as "".
                        strDesc = cmd.ExecuteScalar
                        cn.Close()
                    Catch ex As Exception

                    Finally
                        ' The Finally disposes the command and the connection whether or not the
                        ' query succeeded.
                        cmd.Dispose()
                        cn.Dispose()
                    End Try
                    Return strDesc
                End If
            Else
                Return "Unprocessed"
            End If
        End Get
    End Property
    ''' <summary>
    ''' Math.Round with no digits rounds to a whole number using the ToEven midpoint rule. Actual
    ''' 1250.40 against budget 1000 gives 250, and an exact 2.5 over budget gives 2. The result is
    ''' negative when under budget.
    ''' </summary>
    Public ReadOnly Property CostDifferential() As Double
        Get
            If BudgetDollars = 0 Then
                Return 0
            Else
                Dim dblDifferential As Double = ActualCost - BudgetDollars
                Return Math.Round(dblDifferential)
            End If
        End Get
    End Property
    ''' <summary>
    ''' A plain ratio, not scaled by 100: 1250 spent against 1000 budgeted gives 1.25, and 600
    ''' against 1000 gives 0.6.
    ''' </summary>
    Public ReadOnly Property CostPercentage() As Double
        Get
            If BudgetDollars = 0 Then
                Return 0
            Else
                Dim dblPercentage As Double = (ActualCost / BudgetDollars)
                Return Math.Round(dblPercentage, 2)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Rounds to 2 places, unlike CostDifferential. 12.5 actual against 10 budgeted gives 2.5.
    ''' </summary>
    Public ReadOnly Property HoursDifferential() As Double
        Get
            If BudgetHours = 0 Then
                Return 0
            Else
                Dim dblDifferential As Double = ActualHours - BudgetHours
                Return Math.Round(dblDifferential, 2)
            End If
        End Get
    End Property
    ''' <summary>
    ''' For example, 7.5 hours against a 10-hour budget gives 0.75. Midpoints round to the even
    ''' digit.
    ''' </summary>
    Public ReadOnly Property HoursPercentage() As Double
        Get
            If BudgetHours = 0 Then
                Return 0
            Else
                Dim dblPercentage As Double = ActualHours / BudgetHours
                Return Math.Round(dblPercentage, 2)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Today is taken at midnight. With a promise for the 15th and today the 12th, the result is 3
    ''' days, and it goes negative once overdue. An unset promise returns a zero span, which looks
    ''' the same as a promise due today.
    ''' </summary>
    Public ReadOnly Property DeliveryDifferential() As TimeSpan
        Get
            If PromisedDate = NullDate Then
                Return New TimeSpan
            Else
                Return PromisedDate.Subtract(DateTime.Now.Date)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Fraction of the promise window already used: days from CreatedDate to today over days from
    ''' CreatedDate to PromisedDate, rounded to 2 places. Created on the 1st, promised for the 11th,
    ''' today the 6th: 5 / 10 = 0.5. Past the promised date it exceeds 1. Returns 0 when no date is
    ''' promised, or promised for the day it was created.
    ''' </summary>
    Public ReadOnly Property DeliveryPercentage() As Double
        Get
            If PromisedDate = NullDate Then
                Return 0
            Else
                Dim intTotalDays As Long = DateDiff(DateInterval.Day, CreatedDate, PromisedDate)
                ' Despite its name, this counts the whole days already elapsed since creation.
                ' DateDiff counts calendar-day boundaries, so the time of day is ignored.
                Dim intDaysToGo As Long = DateDiff(DateInterval.Day, CreatedDate, Date.Now.Date)

                Dim dblPercentage As Double = If(intTotalDays = 0, 0, intDaysToGo / intTotalDays)
                Return Math.Round(dblPercentage, 2)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Actual retail of 1800 against a budget of 1500 gives 300. The result is negative when under
    ''' budget.
    ''' </summary>
    Public ReadOnly Property FeeDifferential() As Double
        Get
            If BudgetRetail = 0 Then
                Return 0
            Else
                Dim dblDifferential As Double = ActualRetail - BudgetRetail
                Return Math.Round(dblDifferential, 2)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same ratio form as CostPercentage: 1800 against 1500 gives 1.2.
    ''' </summary>
    Public ReadOnly Property FeePercentage() As Double
        Get
            If BudgetRetail = 0 Then
                Return 0
            Else
                Dim dblPercentage As Double = ActualRetail / BudgetRetail
                Return Math.Round(dblPercentage, 2)
            End If
        End Get
    End Property
    ''' <summary>
    ''' The initials of the EmployeeID staff member.
    ''' </summary>
    Public ReadOnly Property ProjectManagerString() As String
        Get
            Return GetStaffInitials(EmployeeID)
        End Get
    End Property
    Public ReadOnly Property ProjectManagerFullName() As String
        Get
            Return GetStaffFullName(EmployeeID)

        End Get
    End Property
    ''' <summary>
    ''' The getter uses the fixed MM/dd/yy pattern. The setter parses with TextToDate and, when that
    ''' yields NullDate, shows a modal message and leaves DueDate and HasChanged as they were.
    ''' </summary>
    Public Property DueDateString() As String
        Get
            If DueDate = NullDate Then
                Return ""
            Else
                Return DueDate.ToString("MM/dd/yy")
            End If
        End Get
        Set(ByVal value As String)
            ' The accepted formats listed in the message are the ones the text promises. The
            ' actual parsing is done by TextToDate.
            Dim dt As Date = TextToDate(value)
            If dt = NullDate Then
                MsgBox("Invalid Date Format." & vbCrLf & vbCrLf & "Accepted Formats : " & vbCrLf & vbTab & "12/31/2009" & vbCrLf & vbTab & "12-31-2009" & vbCrLf & vbTab & "12/31/09" & vbCrLf & vbTab & "12-31-09")
            Else
                DueDate = dt
            End If
        End Set
    End Property

    ''' <summary>
    ''' Follows the same pattern as DueDateString, including the fixed MM/dd/yy getter.
    ''' </summary>
    Public Property ReceivedDateString() As String
        Get
            If ReceivedDate = NullDate Then
                Return ""
            Else
                Return ReceivedDate.ToString("MM/dd/yy")
            End If
        End Get
        Set(ByVal value As String)
            Dim dt As Date = TextToDate(value)
            If dt = NullDate Then
                MsgBox("Invalid Date Format." & vbCrLf & vbCrLf & "Accepted Formats : " & vbCrLf & vbTab & "12/31/2009" & vbCrLf & vbTab & "12-31-2009" & vbCrLf & vbTab & "12/31/09" & vbCrLf & vbTab & "12-31-09")
            Else
                ReceivedDate = dt
            End If
        End Set
    End Property
    ''' <summary>
    ''' The extension and estimate string getters use ToShortDateString, which depends on culture,
    ''' unlike the Due and Received strings.
    ''' </summary>
    Public Property FirstExtString() As String
        Get
            If FirstExtentionDueDate = NullDate Then
                Return ""
            Else
                Return FirstExtentionDueDate.ToShortDateString
            End If
        End Get
        Set(ByVal value As String)
            ' A rejected string leaves the stored date and HasChanged unchanged, because the
            ' assignment happens only in the Else branch.
            Dim dt As Date = TextToDate(value)
            If dt = NullDate Then
                MsgBox("Invalid Date Format." & vbCrLf & vbCrLf & "Accepted Formats : " & vbCrLf & vbTab & "12/31/2009" & vbCrLf & vbTab & "12-31-2009" & vbCrLf & vbTab & "12/31/09" & vbCrLf & vbTab & "12-31-09")
            Else
                FirstExtentionDueDate = dt
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same as FirstExtString but bound to the second extension date.
    ''' </summary>
    Public Property SecondExtString() As String
        Get
            If SecondExtentionDueDate = NullDate Then
                Return ""
            Else
                Return SecondExtentionDueDate.ToShortDateString
            End If
        End Get
        Set(ByVal value As String)
            Dim dt As Date = TextToDate(value)
            If dt = NullDate Then
                MsgBox("Invalid Date Format." & vbCrLf & vbCrLf & "Accepted Formats : " & vbCrLf & vbTab & "12/31/2009" & vbCrLf & vbTab & "12-31-2009" & vbCrLf & vbTab & "12/31/09" & vbCrLf & vbTab & "12-31-09")
            Else
                SecondExtentionDueDate = dt
            End If
        End Set
    End Property

    ''' <summary>
    ''' The four quarterly estimate strings each wrap their matching due-date property with the same
    ''' parse-or-warn setter.
    ''' </summary>
    Public Property Estimate1stQuarterString() As String
        Get
            If Estimate1stQuarterDueDate = NullDate Then
                Return ""
            Else
                Return Estimate1stQuarterDueDate.ToShortDateString
            End If
        End Get
        Set(ByVal value As String)
            Dim dt As Date = TextToDate(value)
            If dt = NullDate Then
                MsgBox("Invalid Date Format." & vbCrLf & vbCrLf & "Accepted Formats : " & vbCrLf & vbTab & "12/31/2009" & vbCrLf & vbTab & "12-31-2009" & vbCrLf & vbTab & "12/31/09" & vbCrLf & vbTab & "12-31-09")
            Else
                Estimate1stQuarterDueDate = dt
            End If
        End Set
    End Property
    ''' <summary>
    ''' Bound to Estimate2ndQuarterDueDueDate, the property that holds the second-quarter date.
    ''' </summary>
    Public Property Estimate2ndQuarterString() As String
        Get
            If Estimate2ndQuarterDueDueDate = NullDate Then
                Return ""
            Else
                Return Estimate2ndQuarterDueDueDate.ToShortDateString
            End If
        End Get
        Set(ByVal value As String)
            Dim dt As Date = TextToDate(value)
            If dt = NullDate Then
                MsgBox("Invalid Date Format." & vbCrLf & vbCrLf & "Accepted Formats : " & vbCrLf & vbTab & "12/31/2009" & vbCrLf & vbTab & "12-31-2009" & vbCrLf & vbTab & "12/31/09" & vbCrLf & vbTab & "12-31-09")
            Else
                Estimate2ndQuarterDueDueDate = dt
            End If
        End Set
    End Property
    Public Property Estimate3rdQuarterString() As String
        Get
            If Estimate3rdQuarterDueDate = NullDate Then
                Return ""
            Else
                Return Estimate3rdQuarterDueDate.ToShortDateString
            End If
        End Get
        Set(ByVal value As String)
            Dim dt As Date = TextToDate(value)
            If dt = NullDate Then
                MsgBox("Invalid Date Format." & vbCrLf & vbCrLf & "Accepted Formats : " & vbCrLf & vbTab & "12/31/2009" & vbCrLf & vbTab & "12-31-2009" & vbCrLf & vbTab & "12/31/09" & vbCrLf & vbTab & "12-31-09")
            Else
                Estimate3rdQuarterDueDate = dt
            End If
        End Set
    End Property
    Public Property Estimate4thQuarterString() As String
        Get
            If Estimate4thQuarterDueDate = NullDate Then
                Return ""
            Else
                Return Estimate4thQuarterDueDate.ToShortDateString
            End If
        End Get
        Set(ByVal value As String)
            Dim dt As Date = TextToDate(value)
            If dt = NullDate Then
                MsgBox("Invalid Date Format." & vbCrLf & vbCrLf & "Accepted Formats : " & vbCrLf & vbTab & "12/31/2009" & vbCrLf & vbTab & "12-31-2009" & vbCrLf & vbTab & "12/31/09" & vbCrLf & vbTab & "12-31-09")
            Else
                Estimate4thQuarterDueDate = dt
            End If
        End Set
    End Property
    ''' <summary>
    ''' Gives the field properties an empty row to write into, so setters work before anything has
    ''' been saved.
    ''' </summary>
    Public Sub New()
        ProjectTable = New tblProject
    End Sub
    ''' <summary>
    ''' Stores the caller's row itself, not a copy, because LINQ to SQL entities are classes, so
    ''' setters change the caller's instance. Passing Nothing makes later field access throw.
    ''' </summary>
    Public Sub New(ByVal ProjTable As tblProject)
        ProjectTable = ProjTable
    End Sub

    ''' <summary>
    ''' The parameters shadow the same-named properties, so the match uses only the passed values
    ''' and no instance state. Due dates must match exactly, including any time part. The result is
    ''' 0 when nothing matches.
    ''' </summary>
    Public Function FindDuplicates(ByVal ContactID As Integer, ByVal ProjectDescID As Integer, ByVal DueDate As Date) As Integer


        Dim db As New OfficeToolsDataContext(GetSQLConnectionString)
        Dim TempCount As Integer = 0

        ' The query selects only IDs, and the loop counts them client-side, so every matching ID
        ' is fetched.
        Dim results = (From projects In db.tblProjects _
                        Where projects.fldProjectContactID = ContactID _
                        And projects.fldProjectDescriptionID = ProjectDescID _
                        And projects.fldProjectDueDate = DueDate _
                        Select projects.fldProjectID)

        For Each result In results
            TempCount += 1
        Next

        Return TempCount
    End Function


    ''' <summary>
    ''' Builds a separate tblProject from the current property values rather than inserting
    ''' ProjectTable. The new row's generated ID is not copied back, so ProjectID, ProjectTable and
    ''' HasChanged are left as they were.
    ''' </summary>
    Public Sub CreateProject()
        Dim db As New OfficeToolsDataContext(GetSQLConnectionString)

        Dim proj As New tblProject

        ' The query is deferred and runs when the budget loop enumerates it. The selected
        ' work-code column is not used below.
        Dim results = (From desc In db.valTblProjectDescriptions _
                        Where desc.fldProjectDescID = DescriptionID _
                        Select desc.fldDefaultWorkCodeID, desc.fldDefaultBudgetDollars, desc.fldDefaultBudgetFee, desc.fldDefaultBudgetHours)

        proj.fldProjectContactID = ContactID
        proj.fldProjectYear = Year
        proj.fldProjectDescriptionID = DescriptionID
        proj.fldProjectCurrentStatusID = CurrentStatusID
        ' The company type comes from GetCompanyType(), not from the Type property.
        proj.fldProjectType = GetCompanyType()
        proj.fldProjectReRunNumber = ReRunNumber
        proj.fldCreatedDate = Date.Now


        ' The stored contact name is looked up from ContactID at insert time.
        proj.fldProjectContact = GetCompanyContactName(ContactID)
        proj.fldProjectEmployeeID = EmployeeID
        proj.fldProjectEstimates = Estimates

        ' All four quarterly rep columns take the manager's ID, whatever the per-quarter
        ' properties hold.
        proj.fldProjectEstimate1stQuarterAssignedRepID = EmployeeID
        proj.fldProjectEstimate2ndQuarterAssignedRepID = EmployeeID
        proj.fldProjectEstimate3rdQuarterAssignedRepID = EmployeeID
        proj.fldProjectEstimate4thQuarterAssignedRepID = EmployeeID

        proj.fldProjectPopup = Popup
        proj.fldProjectPopupUnit = PopupUnit
        proj.fldProjectPopupValue = PopupValue
        proj.fldProjectReminderOn = ReminderOn
        proj.fldProjectReminderUnit = ReminderUnit
        proj.fldProjectReminderValue = ReminderValue
        proj.fldProjectStatusNotUnprocessedPopupOn = NotUnprocessedOn
        proj.fldProjectStatusUnprocessedPopupOn = UnprocessedOn
        proj.fldProjectStatusUnprocessedPopupUnit = UnprocessedUnit
        proj.fldProjectStatusUnprocessedPopupValue = UnprocessedValue
        proj.fldProjectEstimatePopupOn = EstimatePopupOn
        proj.fldProjectEstimatePopupUnit = EstimatePopupUnit
        proj.fldProjectEstimatePopupValue = EstimatePopupValue
        proj.fldProjectEstimateTaskListOn = EstimateTaskListOn
        proj.fldProjectEstimateTaskListUnit = EstimateTaskListUnit
        proj.fldProjectEstimateTaskListValue = EstimateTaskListValue
        proj.fldProjectRateID = WorkCodeID

        ' Copied unconditionally, so an unset due date is stored as NullDate.
        proj.fldProjectDueDate = DueDate
        ' The optional dates are assigned only when later than NullDate, so unset ones stay
        ' unassigned on the new row.
        If FirstExtentionDueDate > NullDate Then proj.fldProject1stExtentionDueDate = FirstExtentionDueDate
        If SecondExtentionDueDate > NullDate Then proj.fldProject2ndExtentionDueDate = SecondExtentionDueDate
        If Estimate1stQuarterDueDate > NullDate Then proj.fldProjectEstimate1stQuarterDueDate = Estimate1stQuarterDueDate
        If Estimate2ndQuarterDueDueDate > NullDate Then proj.fldProjectEstimate2ndQuarterDueDate = Estimate2ndQuarterDueDueDate
        If Estimate3rdQuarterDueDate > NullDate Then proj.fldProjectEstimate3rdQuarterDueDate = Estimate3rdQuarterDueDate
        If Estimate4thQuarterDueDate > NullDate Then proj.fldProjectEstimate4thQuarterDueDate = Estimate4thQuarterDueDate
        If ProjectAlias <> "" Then proj.fldProjectAlias = ProjectAlias
        proj.fldProjectActivityListRed = ActivityListRed
        proj.fldProjectActivityListRedHour = ActivityListRedHour
        proj.fldProjectActivityListRedCost = ActivityListRedCost
        proj.fldProjectActivityListRedPrice = ActivityListRedPrice
        proj.fldProjectActivityListYellow = ActivityListYellow
        proj.fldProjectActivityListYellowHour = ActivityListYellowHour
        proj.fldProjectActivityListYellowCost = ActivityListYellowCost
        proj.fldProjectActivityListYellowPrice = ActivityListYellowPrice
        proj.fldProjectPopupReminderRed = PopupReminderRed
        proj.fldProjectPopUpReminderRedHour = PopupReminderRedHour
        proj.fldProjectPopUpReminderRedCost = PopupReminderRedCost
        proj.fldProjectPopUpReminderRedPrice = PopupReminderRedPrice
        proj.fldProjectPopupReminderYellow = PopupReminderYellow
        proj.fldProjectPopupReminderYellowHour = PopupReminderYellowHour
        proj.fldProjectPopupReminderYellowCost = PopupReminderYellowCost
        proj.fldProjectPopupReminderYellowPrice = PopupReminderYellowPrice
        proj.fldReminderDeliveryYellowAlert = ReminderDeliveryYellowAlert
        proj.fldReminderDeliveryRedAlert = ReminderDeliveryRedAlert
        proj.fldProjectActivityListRedCostStaff = ActivityListRedCostStaff
        proj.fldProjectActivityListRedPriceStaff = ActivityListRedPriceStaff
        proj.fldProjectActivityListYellowCostStaff = ActivityListYellowCostStaff
        proj.fldProjectActivityListYellowPriceStaff = ActivityListYellowPriceStaff
        ' Copied unconditionally, like DueDate.
        proj.fldProjectReceivedDate = ReceivedDate
        proj.fldProjectCreatedByID = CreatedByID
        ' Both creator columns receive CreatedByID. The creation stamp is the moment this line
        ' runs.
        proj.fldCreatedBy = CreatedByID
        proj.fldCreatedDate = Date.Now

        ' When no description row matches, the three budget columns stay unassigned. When several
        ' match, the last one enumerated wins.
        For Each rec In results
            proj.fldProjectBudgetHours = rec.fldDefaultBudgetHours
            proj.fldProjectBudgetDollars = rec.fldDefaultBudgetDollars
            proj.fldEstimateRetailDollars = rec.fldDefaultBudgetFee
        Next

        ' InsertOnSubmit only queues the row, and SubmitChanges sends the INSERT. Any database
        ' error propagates to the caller because there is no Try here.
        db.tblProjects.InsertOnSubmit(proj)
        db.SubmitChanges()


    End Sub
    ''' <summary>
    ''' Returns the first ProjectAssignment of this project whose StatusID equals that of the first
    ''' assignment whose DescriptionID matches the looked-up status. For example, status 7 exists,
    ''' the first assignment with DescriptionID 7 has StatusID 42, and the first record with
    ''' StatusID 42 is returned. Returns Nothing when none match.
    ''' </summary>
    Public Function GetCurrentStatus() As ProjectAssignment

        Dim sSQL As String = String.Format("SELECT fldProjectStatusDescID FROM valtblProjectStatuses WHERE fldProjectStatusDescID = {0}", CurrentStatusID)
        Dim cn As New SqlConnection(GetSQLConnectionString)
        Dim cmd As New SqlCommand(sSQL, cn)
        Dim TempStatusID As Integer = 0
        Try
            cn.Open()
            ' The query selects the key it filters on, so this yields CurrentStatusID when the row
            ' exists. A missing row gives Nothing, which converts to 0, and an exception leaves
            ' TempStatusID at 0.
            TempStatusID = cmd.ExecuteScalar
            cn.Close()
            cmd.Dispose()
            cn.Dispose()
        Catch ex As Exception

        End Try

        ' The manager is built from ProjectID, so its contents depend on this object having a
        ' saved ID.
        Dim PAManager As New ProjectAssignmentManager(ProjectID)
        Dim PAQuery = PAManager.Where(Function(x) x.DescriptionID = TempStatusID)
        ' Count enumerates the filtered query once, and the loop below enumerates it again.
        Dim PACount As Integer = PAQuery.Count


        If PACount > 0 Then
            Dim TempID As Integer = 0
            ' Only the first match's StatusID is taken, and Exit For stops after it.
            For Each PA In PAQuery
                TempID = PA.StatusID
                Exit For
            Next
            ' The second pass may return an earlier record that shares the StatusID but has a
            ' different DescriptionID.
            For Each PArecord In PAManager
                If PArecord.StatusID = TempID Then
                    Return PArecord
                End If
            Next
            Return Nothing
        Else
            Return Nothing
        End If
    End Function

#Region "IDisposable Support"
    ''' <summary>
    ''' Set after the first Dispose call so that later calls do nothing.
    ''' </summary>
    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' The disposing argument is not consulted, and only the row reference is released. Field
        ' properties throw after this.
        If Not Me.disposedValue Then
            ProjectTable = Nothing
        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        ' No Finalize override is declared in this class.
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
