' Shared values for the data layer: lazily built WPF brushes and a drop shadow for list item
' styling, integer codes that mirror lookup rows, SQL text for invoice summaries, and a staff rate
' lookup. The module-level data context and connection are created once, from
' GetSQLConnectionString, the first time any member of the module is used. Several query strings
' splice qryTimeCardProjects, qryWorkCodeDepartments or qryWorkCodeGroups in as derived tables, so
' renaming a column in those base queries breaks every query that embeds them. Each style property
' hands all of its callers the same object instance.
#Region " Imports "
Imports System.Data.SqlClient
Imports System.Data.Linq
Imports Microsoft.VisualBasic
Imports System.Reflection
Imports System.Linq
Imports System.Windows
#End Region

Partial Module Utility

#Region " Declarations "

    Public Const UNPROCESSED_STATUS As Integer = 1

    ''' <summary>
    ''' Built once when the module initializes and then reused, so entities it loads stay in its
    ''' identity cache for the life of the process.
    ''' </summary>
    Dim db As New OfficeToolsDataContext(GetSQLConnectionString)
    ''' <summary>
    ''' Constructed from the same connection string as db; constructing a SqlConnection does not
    ''' open it, so callers must open it before use.
    ''' </summary>
    Dim scalarSqlConn As New SqlConnection(GetSQLConnectionString)

    Private _ActivityForm As WPFActivityList
    Private _StatusText As StatusText

    ''' <summary>
    ''' These three fields have no As clause, so at module level they are typed Object holding boxed
    ''' Date values, and code that compares or assigns them relies on runtime conversion.
    ''' </summary>
    Public NullDate = #1/1/1970#
    Public NewDate = #12/30/1899#
    Public Default_FYEnding = #12/31/2001#

    Private _ListItemSelectedGradient As System.Windows.Media.LinearGradientBrush
    ''' <summary>
    ''' The first Get builds the brush and caches it. Assigning Nothing makes the next Get rebuild
    ''' the default. Every caller receives the same instance, so changing a stop on it recolours
    ''' every element that uses it.
    ''' </summary>
    Public Property ListItemSelectedBackGradient() As System.Windows.Media.LinearGradientBrush
        Get
            If _ListItemSelectedGradient Is Nothing Then _ListItemSelectedGradient = CreateSelectedGradient()
            Return _ListItemSelectedGradient
        End Get
        Set(ByVal value As System.Windows.Media.LinearGradientBrush)
            _ListItemSelectedGradient = value
        End Set
    End Property
    ''' <summary>
    ''' StartPoint (0,0) and EndPoint (0,1) are relative to the painted element, so the gradient
    ''' runs from top to bottom. Its three opaque stops go from the lightest blue at the top,
    ''' through a middle tone at 0.5, to the darkest at the bottom.
    ''' </summary>
    Private Function CreateSelectedGradient() As System.Windows.Media.LinearGradientBrush
        Dim GradientBrush As New System.Windows.Media.LinearGradientBrush

        GradientBrush.StartPoint = New Windows.Point(0, 0)
        GradientBrush.EndPoint = New Windows.Point(0, 1)

        GradientBrush.GradientStops.Add(New System.Windows.Media.GradientStop(System.Windows.Media.Color.FromArgb(255, 174, 190, 218), 0))
        GradientBrush.GradientStops.Add(New System.Windows.Media.GradientStop(System.Windows.Media.Color.FromArgb(255, 153, 172, 204), 0.5))
        GradientBrush.GradientStops.Add(New System.Windows.Media.GradientStop(System.Windows.Media.Color.FromArgb(255, 126, 148, 186), 1))

        Return GradientBrush
    End Function
    Private _ListItemHoverGradient As System.Windows.Media.LinearGradientBrush
    Public Property ListItemHoverGradient() As System.Windows.Media.LinearGradientBrush
        Get
            ' Lazy and shared in the same way as ListItemSelectedBackGradient: it is built on
            ' first read, and setting it to Nothing restores the default on the next read.
            If _ListItemHoverGradient Is Nothing Then _ListItemHoverGradient = CreateHoverGradient()
            Return _ListItemHoverGradient
        End Get
        Set(ByVal value As System.Windows.Media.LinearGradientBrush)
            _ListItemHoverGradient = value
        End Set
    End Property
    ''' <summary>
    ''' A vertical two-stop gradient that fades from the named LightBlue at the top to a pale
    ''' grey-blue at the bottom.
    ''' </summary>
    Private Function CreateHoverGradient() As System.Windows.Media.LinearGradientBrush
        Dim GradientBrush As New System.Windows.Media.LinearGradientBrush

        GradientBrush.StartPoint = New Windows.Point(0, 0)
        GradientBrush.EndPoint = New Windows.Point(0, 1)

        GradientBrush.GradientStops.Add(New System.Windows.Media.GradientStop(System.Windows.Media.Colors.LightBlue, 0))
        GradientBrush.GradientStops.Add(New System.Windows.Media.GradientStop(System.Windows.Media.Color.FromArgb(255, 221, 228, 235), 1))

        Return GradientBrush
    End Function

    Private _ListItemDropShadowEffect As System.Windows.Media.Effects.DropShadowEffect
    Public Property ListItemDropShadowEffect() As System.Windows.Media.Effects.DropShadowEffect
        Get
            ' Cached and shared like the brushes, so all list items that use it share one effect
            ' object.
            If _ListItemDropShadowEffect Is Nothing Then _ListItemDropShadowEffect = CreateDropShadowEffect()
            Return _ListItemDropShadowEffect
        End Get
        Set(ByVal value As System.Windows.Media.Effects.DropShadowEffect)
            _ListItemDropShadowEffect = value
        End Set
    End Property
    Private Function CreateDropShadowEffect() As System.Windows.Media.Effects.DropShadowEffect
        Dim DropShadowEffect As New System.Windows.Media.Effects.DropShadowEffect
        ' Set the Color of the shadow.
        DropShadowEffect.Color = System.Windows.Media.Color.FromRgb(31, 71, 127)
        ' Set the depth of the shadow being cast and the direction where it is cast.
        DropShadowEffect.ShadowDepth = 2
        ' Direction is in degrees, counterclockwise from the positive x axis, so 240 places the
        ' shadow below the item and a little to its left. Opacity 0.8 leaves it slightly
        ' translucent.
        DropShadowEffect.Direction = 240
        DropShadowEffect.Opacity = 0.8

        Return DropShadowEffect
    End Function

    ''' <summary>
    ''' A plain pass-through with no lazy load. The backing field starts as Nothing, so a reader
    ''' gets Nothing until some caller assigns a list.
    ''' </summary>
    Private Property AllAltContacts() As List(Of tblAltContact)
        Get
            Return _AllAltContacts
        End Get
        Set(ByVal value As List(Of tblAltContact))
            _AllAltContacts = value
        End Set
    End Property
    Private _AllAltContacts As List(Of tblAltContact)

    ''' <summary>
    ''' Same pattern as AllAltContacts: the field is Nothing until assigned.
    ''' </summary>
    Private Property AllDependents() As List(Of tblFamilyInfo)
        Get
            Return _AllDependents
        End Get
        Set(ByVal value As List(Of tblFamilyInfo))
            _AllDependents = value
        End Set
    End Property
    Private _AllDependents As List(Of tblFamilyInfo)

    ''' <summary>
    ''' Get returns False whatever was assigned, and the Set body is empty, so assignments have no
    ''' effect.
    ''' </summary>
    Public Property AutoGenerateAccountNumber() As Boolean
        Get
            Return False
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    ''' <summary>
    ''' Like AutoGenerateAccountNumber, this always reads False, and writes to it are discarded.
    ''' </summary>
    Public Property DocumentAutoCreateFolders() As Boolean
        Get
            Return False
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    Public Property ActivityForm() As WPFActivityList
        Get
            Return _ActivityForm
        End Get
        Set(ByVal value As WPFActivityList)
            _ActivityForm = value
        End Set
    End Property

    ''' <summary>
    ''' Gives one row per time card, because tblTimeCard is left joined. A card whose project is
    ''' missing gets project ID 0 and the description 'Other'. Otherwise the description is "year -
    ''' description", or "year - alias - description" when an alias is present: year 2010, alias
    ''' Audit and description Tax gives "2010 - Audit - Tax". With SQL Server's default null
    ''' handling, a project that has no description row gets a NULL ProjectDesc.
    ''' </summary>
    Public Const qryTimeCardProjects = "SELECT tblTimeCard.fldTimeCardID, CASE IsNull([qryProjectDescriptions].[fldProjectID], 0) WHEN 0 THEN 0 ELSE qryProjectDescriptions.fldProjectID END AS fldProjectID, CASE IsNull([qryProjectDescriptions].[fldProjectID], 0) WHEN 0 THEN 'Other' ELSE [ProjectDesc] END AS fldProjectDescription, qryProjectDescriptions.fldBillingDesc " & _
        "FROM tblTimeCard LEFT JOIN (SELECT tblProject.fldProjectID, " & _
        "CASE IsNull(tblProject.fldProjectAlias, '') WHEN '' THEN CAST(tblProject.fldProjectYear AS nvarchar) + ' - ' + valTblProjectDescriptions.fldProjectDescription " & _
        "ELSE CAST(tblProject.fldProjectYear AS nvarchar) + ' - ' + tblProject.fldProjectAlias + ' - ' + valTblProjectDescriptions.fldProjectDescription END as ProjectDesc," & _
        "tblProject.fldProjectAlias, " & _
        "tblProject.fldProjectContactID, tblProject.fldProjectNumber, " & _
        " tblProject.fldProjectYear, tblProject.fldProjectCompleted, " & _
        "valTblProjectDescriptions.fldBillingDesc, " & _
        " valTblProjectDescriptions.fldProjectDescription " & _
        "FROM tblProject LEFT JOIN valTblProjectDescriptions  " & _
        "ON tblProject.fldProjectDescriptionID = valTblProjectDescriptions.fldProjectDescID) AS qryProjectDescriptions  " & _
        "ON tblTimeCard.fldTimeCardProjectID = qryProjectDescriptions.fldProjectID"

    ''' <summary>
    ''' Inner join, so only work codes that have a department relationship appear. The same SQL is
    ''' repeated inline inside qryWorkCodeDepartments rather than spliced in, so an edit here does
    ''' not change that query.
    ''' </summary>
    Public Const qryWorkCodeDeptRelationships = "SELECT tblWorkCodeDeptRelationships.fldWorkCodeID, tblWorkCodeDeptRelationships.fldWorkCodeDeptID, valTblWorkCodeDepts.fldWCDeptDesc FROM valTblWorkCodeDepts INNER JOIN tblWorkCodeDeptRelationships ON valTblWorkCodeDepts.fldWCDeptID = tblWorkCodeDeptRelationships.fldWorkCodeDeptID"

    ''' <summary>
    ''' Lists every work code, with department ID 0 when it has no relationship row. A work code
    ''' linked to two departments produces two rows, and a time card joined through this query is
    ''' then counted once for each department.
    ''' </summary>
    Public Const qryWorkCodeDepartments = "SELECT valTblWorkCodes.fldWorkCodeID, CASE IsNull(qryWorkCodeDeptRelationships.fldWorkCodeID, 0) WHEN 0 THEN 0 ELSE qryWorkCodeDeptRelationships.fldWorkCodeDeptID END AS fldWorkCodeDeptID " & _
            "FROM valTblWorkCodes LEFT JOIN (SELECT tblWorkCodeDeptRelationships.fldWorkCodeID, tblWorkCodeDeptRelationships.fldWorkCodeDeptID, valTblWorkCodeDepts.fldWCDeptDesc " & _
            "FROM valTblWorkCodeDepts INNER JOIN tblWorkCodeDeptRelationships ON valTblWorkCodeDepts.fldWCDeptID = tblWorkCodeDeptRelationships.fldWorkCodeDeptID ) AS qryWorkCodeDeptRelationships " & _
            "ON valTblWorkCodes.fldWorkCodeID = qryWorkCodeDeptRelationships.fldWorkCodeID"

    ''' <summary>
    ''' Lists every work code, with group 0 and the description 'Other' when it has no group. Like
    ''' the department query, a work code in several groups yields several rows. The inner subquery
    ''' repeats qryWorkCodeGroupRelationships as literal text.
    ''' </summary>
    Public Const qryWorkCodeGroups = "SELECT valTblWorkCodes.fldWorkCodeID, CASE IsNull([qryWorkCodeGroupRelationships].[fldWorkCodeID], 0) WHEN 0 THEN 0 ELSE [qryWorkCodeGroupRelationships].[fldWorkCodeGroupID] END AS fldGroupID, " & _
        " CASE IsNull([qryWorkCodeGroupRelationships].[fldWorkCodeID], 0) WHEN 0 THEN 'Other' ELSE [qryWorkCodeGroupRelationships].[fldWorkCodeGroupDescription] END AS fldGroupDescription" & _
        " FROM valTblWorkCodes LEFT JOIN (SELECT tblWorkCodeGroupRelationships.fldWorkCodeID, " & _
        " tblWorkCodeGroupRelationships.fldWorkCodeGroupID, valtblWorkCodeGroups.fldWorkCodeGroupDescription" & _
        " FROM tblWorkCodeGroupRelationships INNER JOIN valtblWorkCodeGroups " & _
        " ON tblWorkCodeGroupRelationships.fldWorkCodeGroupID = valtblWorkCodeGroups.fldWorkCodeGroupID )" & _
        " AS qryWorkCodeGroupRelationships ON valTblWorkCodes.fldWorkCodeID = qryWorkCodeGroupRelationships.fldWorkCodeID"

    Public Const qryWorkCodeGroupRelationships = "SELECT tblWorkCodeGroupRelationships.fldWorkCodeID, tblWorkCodeGroupRelationships.fldWorkCodeGroupID, valtblWorkCodeGroups.fldWorkCodeGroupDescription" & _
        " FROM tblWorkCodeGroupRelationships INNER JOIN valtblWorkCodeGroups ON tblWorkCodeGroupRelationships.fldWorkCodeGroupID = valtblWorkCodeGroups.fldWorkCodeGroupID"

    ''' <summary>
    ''' Multiplies the rate by the billable hours plus markup hours, whereas the other summaries add
    ''' markup dollars instead. For example, 2 hours plus 0.5 markup hours at a rate of 100 gives
    ''' 250. The HAVING clause drops time cards that have no invoice or invoice 0. A row with a NULL
    ''' operand contributes nothing, because SUM skips NULLs.
    ''' </summary>
    Public Const qryInvoicePartialDetailSub = "SELECT tblTimeCard.fldTimeCardInvoiceID, tblTimeCard.fldTimeCardWorkCodeID AS fldWorkCodeID, Sum(([fldTimeCardBillableTime]+[fldTimeCardMarkupHrs])*[fldTimeCardBillableRate]) AS fldBillableDollars, Sum([fldTimeCardBillableTime]+[fldTimeCardMarkUpHrs]) AS fldBillableTime" & _
    " FROM tblTimeCard" & _
    " GROUP BY tblTimeCard.fldTimeCardInvoiceID, tblTimeCard.fldTimeCardWorkCodeID" & _
    " HAVING ((Not (tblTimeCard.fldTimeCardInvoiceID) Is Null And (tblTimeCard.fldTimeCardInvoiceID)<>0)) "

    ''' <summary>
    ''' Reads from a database object named InvoicePartialDetailSub; the qryInvoicePartialDetailSub
    ''' text is not spliced in. Inner joins drop any work code that lacks a matching description row
    ''' or valTblWorkCodes row. Rows come out in work code sort order, then by numeric code, then by
    ''' description. TotalBillableDollars is exposed as fldWorkCodeOverride.
    ''' </summary>
    Public Const qryInvoicePartialDetailSubSecondary = "SELECT InvoicePartialDetailSub.fldTimeCardInvoiceID, " & _
        "InvoicePartialDetailSub.fldBillableDollars, InvoicePartialDetailSub.fldBillableTime," & _
        " tblInvoiceWorkCodeDescription.TotalBillableDollars AS fldWorkCodeOverride," & _
        " tblInvoiceWorkCodeDescription.fldIWCDDescription, valTblWorkCodes.fldSortOrder," & _
        " valTblWorkCodes.fldWorkCodeNumeric, InvoicePartialDetailSub.fldWorkCodeID" & _
        " FROM tblInvoiceWorkCodeDescription INNER JOIN" & _
        " (InvoicePartialDetailSub INNER JOIN valTblWorkCodes ON InvoicePartialDetailSub.fldWorkCodeID = valTblWorkCodes.fldWorkCodeID)" & _
        " ON tblInvoiceWorkCodeDescription.fldID = InvoicePartialDetailSub.fldWorkCodeDescID" & _
        " ORDER BY valTblWorkCodes.fldSortOrder," & _
        " valTblWorkCodes.fldWorkCodeNumeric," & _
        " tblInvoiceWorkCodeDescription.fldIWCDDescription"

    ''' <summary>
    ''' Embeds qryTimeCardProjects, so cards with no project roll up under project 0. The project
    ''' description is in GROUP BY but not in the select list. Dollars here are billable time times
    ''' rate, plus markup dollars.
    ''' </summary>
    Public Const qryInvoiceProjectSummarySub = "SELECT tblTimeCard.fldTimeCardInvoiceID, qryTimeCardProjects.fldProjectID," & _
        " Sum(([fldTimeCardBillableTime]*[fldTimeCardBillableRate])+[fldTimeCardMarkUpDollars]) AS fldBillableDollars," & _
        " Sum([fldTimeCardBillableTime]+[fldTimeCardMarkUpHrs]) AS fldBillableTime" & _
        " FROM tblTimeCard INNER JOIN " & _
        "(" & qryTimeCardProjects & ") AS qryTimeCardProjects" & _
        " ON tblTimeCard.fldTimeCardID = qryTimeCardProjects.fldTimeCardID" & _
        " GROUP BY tblTimeCard.fldTimeCardInvoiceID, qryTimeCardProjects.fldProjectID, qryTimeCardProjects.fldProjectDescription" & _
        " HAVING ((Not (tblTimeCard.fldTimeCardInvoiceID) Is Null And (tblTimeCard.fldTimeCardInvoiceID)<>0)) "

    Public Const qryInvoiceProjectSummarySubSecondary = ""

    ''' <summary>
    ''' Totals per invoice, project, work code and employee. The inner joins drop cards whose
    ''' employee or work code row is missing. Example: 3 hours billable, 0.5 markup hours, rate 80
    ''' and 20 markup dollars give BillableDollars 260, BillableHours 3.5,
    ''' SumOffldTimeCardBillableTime 3 and SumOffldTimeCardMarkUpHrs 0.5.
    ''' </summary>
    Public Const qryInvoiceProjectDetailSub = "SELECT tblTimeCard.fldTimeCardInvoiceID, qryTimeCardProjects.fldProjectID AS fldTimeCardProjectID," & _
        " valTblWorkCodes.fldWorkCodeID, tblTimeCard.fldTimeCardEmployeeID, tblEmployees.fldSortOrder," & _
        " [fldFirstName] + ' ' + [fldLastName] AS FullName," & _
        " Sum(tblTimeCard.fldTimeCardBillableTime) AS SumOffldTimeCardBillableTime," & _
        " Sum(([fldTimeCardBillableTime]*[fldTimeCardBillableRate])+[fldTimeCardMarkUpDollars]) AS BillableDollars," & _
        " Sum([fldTimeCardBillableTime]+[fldTimeCardMarkUpHrs]) AS BillableHours," & _
        " Sum(tblTimeCard.fldTimeCardMarkUpHrs) AS SumOffldTimeCardMarkUpHrs" & _
    " FROM ((tblTimeCard INNER JOIN tblEmployees ON tblTimeCard.fldTimeCardEmployeeID = tblEmployees.fldEmployeeID)" & _
    " INNER JOIN valTblWorkCodes ON tblTimeCard.fldTimeCardWorkCodeID = valTblWorkCodes.fldWorkCodeID) INNER JOIN " & _
     "(" & qryTimeCardProjects & ") AS qryTimeCardProjects" & _
    " ON tblTimeCard.fldTimeCardID = qryTimeCardProjects.fldTimeCardID" & _
    " GROUP BY tblTimeCard.fldTimeCardInvoiceID, qryTimeCardProjects.fldProjectID," & _
        " valTblWorkCodes.fldWorkCodeID, tblTimeCard.fldTimeCardEmployeeID, tblEmployees.fldSortOrder," & _
        " [fldFirstName] + ' ' + [fldLastName]" & _
    " HAVING ((Not (tblTimeCard.fldTimeCardInvoiceID) Is Null And (tblTimeCard.fldTimeCardInvoiceID)<>0)) "

    ''' <summary>
    ''' One row per invoice and employee, with the columns renamed to fldInvoiceID and fldStaffID
    ''' and the results ordered by invoice.
    ''' </summary>
    Public Const qryInvoiceStaffSummarySub = "SELECT tblTimeCard.fldTimeCardInvoiceID AS fldInvoiceID, tblTimeCard.fldTimeCardEmployeeID AS fldStaffID," & _
        " Sum(([fldTimeCardBillableTime]*[fldTimeCardBillableRate])+[fldTimeCardMarkUpDollars]) AS fldBillableDollars," & _
        " Sum([fldTimeCardBillableTime]+[fldTimeCardMarkUpHrs]) AS fldBillableTime" & _
    " FROM tblTimeCard" & _
    " GROUP BY tblTimeCard.fldTimeCardInvoiceID, tblTimeCard.fldTimeCardEmployeeID" & _
    " HAVING ((Not (tblTimeCard.fldTimeCardInvoiceID) Is Null And (tblTimeCard.fldTimeCardInvoiceID)<>0))" & _
    " ORDER BY tblTimeCard.fldTimeCardInvoiceID"

    ''' <summary>
    ''' Department 0 collects work codes that have no department. Because of the row duplication in
    ''' qryWorkCodeDepartments, the department totals for one invoice can add up to more than the
    ''' invoice itself.
    ''' </summary>
    Public Const qryInvoiceDepartmentSummarySub = "SELECT tblTimeCard.fldTimeCardInvoiceID AS fldInvoiceID, qryWorkCodeDepartments.fldWorkCodeDeptID AS fldDepartmentID," & _
        " Sum(([fldTimeCardBillableTime]*[fldTimeCardBillableRate])+[fldTimeCardMarkUpDollars]) AS fldBillableDollars," & _
        " Sum([fldTimeCardBillableTime]+[fldTimeCardMarkUpHrs]) AS fldBillableTime" & _
    " FROM tblTimeCard INNER JOIN" & _
    " (" & qryWorkCodeDepartments & ") AS qryWorkCodeDepartments" & _
    " ON tblTimeCard.fldTimeCardWorkCodeID = qryWorkCodeDepartments.fldWorkCodeID" & _
    " GROUP BY tblTimeCard.fldTimeCardInvoiceID, qryWorkCodeDepartments.fldWorkCodeDeptID" & _
    " HAVING ((Not (tblTimeCard.fldTimeCardInvoiceID) Is Null And (tblTimeCard.fldTimeCardInvoiceID)<>0)) "
    ''' <summary>
    ''' Group 0 collects ungrouped work codes. A work code in several groups has its hours counted
    ''' in each of those groups.
    ''' </summary>
    Public Const qryInvoiceGroupSummarySub = "SELECT tblTimeCard.fldTimeCardInvoiceID AS fldInvoiceID, qryWorkCodeGroups.fldGroupID," & _
        " Sum(([fldTimeCardBillableTime]*[fldTimeCardBillableRate])+[fldTimeCardMarkUpDollars]) AS fldBillableDollars," & _
        " Sum([fldTimeCardBillableTime]+[fldTimeCardMarkUpHrs]) AS fldBillableTime" & _
    " FROM tblTimeCard INNER JOIN" & _
    " (" & qryWorkCodeGroups & ") AS qryWorkCodeGroups" & _
    " ON tblTimeCard.fldTimeCardWorkCodeID = qryWorkCodeGroups.fldWorkCodeID" & _
    " GROUP BY tblTimeCard.fldTimeCardInvoiceID, qryWorkCodeGroups.fldGroupID" & _
    " HAVING ((Not (tblTimeCard.fldTimeCardInvoiceID) Is Null And (tblTimeCard.fldTimeCardInvoiceID)<>0)) "

    ''' <summary>
    ''' The layout codes 1 to 8 fit in the low byte, while the detail levels 256, 512 and 1024 are
    ''' single higher bits. One of each can therefore share one integer: WORK_CODE_INVOICE Or
    ''' PARTIAL_DETAIL is 514, and 514 And 255 gives 2 back.
    ''' </summary>
    Public Const SUMMARY_INVOICE As Integer = 1
    Public Const WORK_CODE_INVOICE As Integer = 2
    Public Const DEPARTMENT_INVOICE As Integer = 3
    Public Const GROUP_INVOICE As Integer = 4
    Public Const DATE_INVOICE As Integer = 5
    Public Const STAFF_INVOICE As Integer = 6
    Public Const LEGAL_INVOICE As Integer = 7
    Public Const PROJECT_INVOICE As Integer = 8

    Public Const NO_DETAIL As Integer = 0
    Public Const SUMMARY_DETAIL As Integer = 256
    Public Const PARTIAL_DETAIL As Integer = 512
    Public Const FULL_DETAIL As Integer = 1024

    Public Const MY_COMPANY_SOURCE As Integer = 1
    Public Const CONTACT_SOURCE As Integer = 2

    Public Const EXPENSE_OVERRIDE As Integer = 2

#Region "Semi-Constant values based on Data Selects: Don't change these unless the DB changes in accordance"
    Public Const LATE_CHARGE_INTEREST As Integer = 1
    Public Const LATE_CHARGE_FEE As Integer = 2
    Public Const BILLABLE As Integer = 1
    Public Const NON_BILLABLE As Integer = 2
    Public Const WRITE_OFF As Integer = 3
    Public Const UNASSIGNED As Integer = 4
    Public Const FLAT_RATE As Integer = 5
    Public Const PROJECT_BILLING_CODE As Integer = 6

    ''' <summary>
    ''' These codes are not contiguous (4, 5, 10 and 11 are absent), so code must not loop over a
    ''' numeric range to enumerate them.
    ''' </summary>
    Public Const CORPORATION As Integer = 1
    Public Const INDIVIDUAL As Integer = 2
    Public Const S_CORP As Integer = 3
    Public Const FIDUCIARY As Integer = 6
    Public Const PARTNERSHIP As Integer = 7
    Public Const ESTATE_GIFT As Integer = 8
    Public Const NON_PROFIT As Integer = 9
    Public Const LLC As Integer = 12
    Public Const LLP As Integer = 13
    Public Const TRUST As Integer = 14
    Public Const EXEMPT_ORG As Integer = 15
    Public Const DEFERRED_COMP As Integer = 16

    Public Const CLIENT As Integer = 1
    Public Const PERSONAL As Integer = 2
    Public Const PROSPECT As Integer = 3
    Public Const VENDOR As Integer = 4
    Public Const LEGAL_PARTY As Integer = 5
    Public Const STUDENT As Integer = 6
    Public Const PROFESSIONAL As Integer = 7
    Public Const OTHER As Integer = 8

    Public Const IN_PROCESS As Integer = 1
    Public Const REVIEW As Integer = 2
    Public Const FINAL As Integer = 3
    Public Const PARTIAL_PAID As Integer = 4
    Public Const PAID_IN_FULL As Integer = 5
    Public Const WRITEN_OFF As Integer = 6

    Public Const C_MINUTE As Integer = 1
    Public Const C_HOUR As Integer = 2
    Public Const C_DAY As Integer = 3
    Public Const C_WEEK As Integer = 4
    Public Const C_MONTH As Integer = 5

    Public Const CALL_EVENT As Integer = 1
    Public Const TODO_EVENT As Integer = 2
    Public Const SCHD_EVENT As Integer = 3
    Public Const DEAD_EVENT As Integer = 4
    Public Const STAT_EVENT As Integer = 5
    Public Const ESTI_EVENT As Integer = 6
    Public Const NOTE_EVENT As Integer = 7
    Public Const PROJECT_EVENT As Integer = 8
    Public Const TIMECARD_EVENT As Integer = 9
    Public Const EMAIL_EVENT As Integer = 10
    Public Const CASE_EVENT As Integer = 11
    Public Const CASE_STAT_EVENT As Integer = 12
    Public Const DOCUMENT_EVENT As Integer = 13
    Public Const EXTENSION_EVENT As Integer = 14
    Public Const UNPROCESSED_EVENT As Integer = 15
    Public Const ALERT_EVENT As Integer = 16
    Public Const REVIEW_EVENT As Integer = 17
#End Region

#End Region

#Region " Code "

    ''' <summary>
    ''' Returns the staff rate for an exact project, work code and employee match, or 0.0 when no
    ''' row matches.
    ''' </summary>
    Public Function GetProjectWorkCodeRate(ByVal ProjectID As Integer, ByVal WorkCodeID As Integer, _
                                           ByVal EmployeeID As Integer) As Double
        ' Uses a fresh context instead of the module's db, so the rates are read from the server
        ' rather than from entities cached earlier. The query is deferred and only runs when the
        ' loop below enumerates it.
        Dim rateQuery = From pr In New OfficeToolsDataContext(GetSQLConnectionString).tblProjectRates _
            Where pr.fldProjectID = ProjectID And pr.fldWorkCodeID = WorkCodeID And _
            pr.fldEmployeeID = EmployeeID

        Dim r As Double = 0.0
        ' Only the first row is read. The query has no ordering, so when duplicate rate rows
        ' exist, which one wins depends on the server.
        For Each rate As tblProjectRate In rateQuery
            r = nz(rate.fldStaffRate, 0)
            Exit For
        Next
        Return r

    End Function

#End Region


End Module
