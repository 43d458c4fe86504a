''' <summary>
''' Loads project rows through a LINQ to SQL data context into a list of Project wrappers, then
''' writes changes back and computes a project's due and estimate dates. Each constructor runs one
''' query filter (all projects, by ID, by contact with or without completed ones, or by contact and
''' year) against the shared db field, which stays open for later Save and SaveAll calls.
''' GetProjectDates reads a ProjectDescription and a HolidayManager and relies on
''' GetProjectBasisDate for the start date. Dispose disposes every held Project, empties the list
''' and closes the context, so the manager must outlive any save.
''' </summary>
Public Class ProjectManager
    Inherits List(Of Project)
    Implements IDisposable
    ''' <summary>
    ''' One data context serves every query and save of this manager; rows loaded here stay tracked
    ''' by it, so SubmitChanges writes changes made to those row objects.
    ''' </summary>
    Private db As New OfficeToolsDataContext(Utility.GetSQLConnectionString)
    Private disposedValue As Boolean = False
#Region " Constructors "
    Public Sub New()
        ' create project object.
        Dim projectData = (From p In db.tblProjects).ToList
        Dim project As Project
        For Each projectRecord In projectData
            project = New Project(projectRecord)
            Add(project)
        Next
    End Sub
    Public Sub New(ByVal ProjectID As Integer)
        Dim iProjectID = ProjectID
        ' A missing ID leaves the list empty rather than raising an error.
        Dim projectData = (From p In db.tblProjects Where p.fldProjectID = iProjectID).ToList
        Dim project As Project
        For Each projectRecord In projectData
            project = New Project(projectRecord)
            Add(project)
        Next
    End Sub
    Public Sub New(ByVal ContactID As Integer, ByVal IncludeCompleted As Boolean)
        Dim iContactID = ContactID
        ' When IncludeCompleted is False, only rows whose completed flag is False are kept; both
        ' queries are deferred and run when the For Each enumerates them.
        If IncludeCompleted Then
            Dim projects = From p In db.tblProjects Where (p.fldProjectContactID = iContactID)
            Dim project As Project
            For Each projectRecord In projects
                project = New Project(projectRecord)
                Add(project)
            Next
        Else
            Dim projects = From p In db.tblProjects Where (p.fldProjectContactID = iContactID) And (p.fldProjectCompleted = False)
            Dim project As Project
            For Each projectRecord In projects
                project = New Project(projectRecord)
                Add(project)
            Next
        End If
    End Sub
    ''' <summary>
    ''' This constructor gets all projects by contact ID and also by year.
    ''' </summary>
    ''' <param name="ContactID"></param>
    ''' <param name="Year"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal ContactID As Integer, ByVal Year As Integer)
        Dim iContactID = ContactID
        Dim iYear = Year
        ' Both contact and year must match, and Year is compared with the stored project year
        ' field, not with any date column.
        Dim projects = From p In db.tblProjects Where (p.fldProjectContactID = iContactID) And (p.fldProjectYear = iYear)
        Dim project As Project
        For Each projectRecord In projects
            project = New Project(projectRecord)
            Add(project)
        Next
    End Sub

#End Region
#Region " Public Methods "
    ''' <summary>
    ''' The new Project joins the list at once, but it reaches the database only when a save finds
    ''' its ProjectID is 0 and inserts its row.
    ''' </summary>
    Public Function Create() As Project
        Dim proj As New Project()
        Add(proj)
        Return proj
    End Function
    Public Sub Save(ByVal proj As Project)
        With proj
            ' Unchanged projects are skipped entirely, so their modified stamps stay as they were.
            If .HasChanged Then
                .ModifiedDate = Date.Now
                .ModifiedBy = Utility.GetEmployeeID
                ' A ProjectID of 0 marks a row not yet in the database: the creation stamps are
                ' set and its ProjectTable row is queued for insert before the submit.
                If .ProjectID = 0 Then
                    .CreatedBy = Utility.GetEmployeeID
                    .CreatedDate = Date.Now
                    db.tblProjects.InsertOnSubmit(.ProjectTable)
                End If
                ' SubmitChanges flushes every pending change tracked by the shared context, not
                ' only this project's, so edits to other loaded projects are written too, without
                ' their modified stamps being updated.
                db.SubmitChanges()
            Else
                ' return without doing anything.
                Exit Sub
            End If
        End With
    End Sub
    ''' <summary>
    ''' Follows the same steps as Save for each changed project, with one SubmitChanges per changed
    ''' project; the first submit already writes any other pending edits in the context.
    ''' </summary>
    Public Sub SaveAll()
        For Each p In Me
            With p
                If .HasChanged Then
                    .ModifiedDate = Date.Now
                    .ModifiedBy = Utility.GetEmployeeID
                    If .ProjectID = 0 Then
                        .CreatedBy = Utility.GetEmployeeID
                        .CreatedDate = Date.Now
                        db.tblProjects.InsertOnSubmit(.ProjectTable)
                    End If
                    db.SubmitChanges()
                End If
            End With
        Next
    End Sub
    ''' <summary>
    ''' Linear search by ID; when nothing matches, a fresh Project is returned, never Nothing, and
    ''' that Project is not added to the list.
    ''' </summary>
    Public Function GetProject(ByVal ProjectID As Integer) As Project
        For Each p In Me
            If p.ProjectID = ProjectID Then
                Return p
            End If
        Next
        Return New Project()
    End Function
    ''' <summary>
    ''' Fills the seven due and estimate dates of thisProject from its ProjectDescription; nothing
    ''' is written to the database here.
    ''' </summary>
    Public Sub GetProjectDates(ByVal thisProject As Project)
        Dim projectDescriptionManager As New ProjectDescriptionManager(thisProject.DescriptionID)
        ' When no description matches, a default ProjectDescription is used, and its settings then
        ' drive every branch below.
        Dim projectDescription As ProjectDescription = If(projectDescriptionManager.Count > 0, projectDescriptionManager(0), New ProjectDescription())
        Dim holidayManager As New HolidayManager()
        ' Outside fiscal-year mode, the FYEnding stored on the project itself is overwritten with
        ' December 31 of the current calendar year.
        If projectDescription.UseFYE = False Then
            thisProject.FYEnding = Date.Parse("12/31/" & Year(Date.Now))
        End If
        Dim dProjectBasis As Date = GetProjectBasisDate(thisProject.Year, thisProject.FYEnding, projectDescription.TaxYearFlag)
        ' When the first due offset is 0 months and 0 days, the project's dates are left exactly
        ' as they were; otherwise all seven are reset to NullDate, so only the counts below decide
        ' which ones get values.
        If projectDescription.FirstDueDateMonths + projectDescription.FirstDueDateDays <> 0 Then
            With thisProject
                .DueDate = Utility.NullDate
                .FirstExtentionDueDate = Utility.NullDate
                .SecondExtentionDueDate = Utility.NullDate
                .Estimate1stQuarterDueDate = Utility.NullDate
                .Estimate2ndQuarterDueDueDate = Utility.NullDate
                .Estimate3rdQuarterDueDate = Utility.NullDate
                .Estimate4thQuarterDueDate = Utility.NullDate
            End With
            With projectDescription
                ' Offset mode adds the months, then the days minus one, to the basis date.
                ' Example: basis 1/1/2024 with 3 months and 15 days gives 4/1/2024, then
                ' 4/15/2024.
                If .UseOffsets Then
                    If .DueDateCount >= 1 Then
                        thisProject.DueDate = dProjectBasis.AddMonths(.FirstDueDateMonths)
                        thisProject.DueDate = thisProject.DueDate.AddDays(.FirstDueDateDays - 1)
                    End If
                    If projectDescription.DueDateCount >= 2 Then
                        thisProject.FirstExtentionDueDate = dProjectBasis.AddMonths(.SecondDueDateMonths)
                        thisProject.FirstExtentionDueDate = thisProject.FirstExtentionDueDate.AddDays(.SecondDueDateDays - 1)
                    End If
                    If projectDescription.DueDateCount >= 3 Then
                        thisProject.SecondExtentionDueDate = dProjectBasis.AddMonths(.ThirdDueDateMonths)
                        thisProject.SecondExtentionDueDate = thisProject.SecondExtentionDueDate.AddDays(.ThirdDueDateDays - 1)
                    End If
                    If .EstimateCount >= 1 Then
                        thisProject.Estimate1stQuarterDueDate = dProjectBasis.AddMonths(.FirstEstimateMonths)
                        thisProject.Estimate1stQuarterDueDate = thisProject.Estimate1stQuarterDueDate.AddDays(.FirstEstimateDays - 1)
                    End If
                    If projectDescription.EstimateCount >= 2 Then
                        thisProject.Estimate2ndQuarterDueDueDate = dProjectBasis.AddMonths(.SecondEstimateMonths)
                        thisProject.Estimate2ndQuarterDueDueDate = thisProject.Estimate2ndQuarterDueDueDate.AddDays(.SecondEstimateDays - 1)
                    End If
                    If projectDescription.EstimateCount >= 3 Then
                        thisProject.Estimate3rdQuarterDueDate = dProjectBasis.AddMonths(.ThirdEstimateMonths)
                        thisProject.Estimate3rdQuarterDueDate = thisProject.Estimate3rdQuarterDueDate.AddDays(.ThirdEstimateDays - 1)
                    End If
                    If projectDescription.EstimateCount >= 4 Then
                        thisProject.Estimate4thQuarterDueDate = dProjectBasis.AddMonths(.FourthEstimateMonths)
                        thisProject.Estimate4thQuarterDueDate = thisProject.Estimate4thQuarterDueDate.AddDays(.FourthEstimateDays - 1)
                    End If
                Else
                    'absolute
                    If .DueDateCount >= 1 And .FirstDueDateMonths > 0 And .FirstDueDateDays > 0 Then
                        ' Absolute mode treats each month and day pair as a calendar date in the
                        ' basis date's year; Date.Parse reads the M/D/YYYY string under the
                        ' current culture, and a pair with either part 0 leaves that date at
                        ' NullDate.
                        thisProject.DueDate = Date.Parse(.FirstDueDateMonths & "/" & .FirstDueDateDays & "/" & Year(dProjectBasis))
                    End If
                    If projectDescription.DueDateCount >= 2 And .SecondDueDateMonths > 0 And .SecondDueDateDays > 0 Then
                        thisProject.FirstExtentionDueDate = Date.Parse(.SecondDueDateMonths & "/" & .SecondDueDateDays & "/" & Year(dProjectBasis))
                    End If
                    If projectDescription.DueDateCount >= 3 And .ThirdDueDateMonths > 0 And .ThirdDueDateDays > 0 Then
                        thisProject.SecondExtentionDueDate = Date.Parse(.ThirdDueDateMonths & "/" & .ThirdDueDateDays & "/" & Year(dProjectBasis))
                    End If
                    If projectDescription.EstimateCount >= 1 And .FirstEstimateMonths > 0 And .FirstEstimateDays > 0 Then
                        thisProject.Estimate1stQuarterDueDate = Date.Parse(.FirstEstimateMonths & "/" & .FirstEstimateDays & "/" & Year(dProjectBasis))
                    End If
                    If projectDescription.EstimateCount >= 2 And .SecondEstimateMonths > 0 And .SecondEstimateDays > 0 Then
                        thisProject.Estimate2ndQuarterDueDueDate = Date.Parse(.SecondEstimateMonths & "/" & .SecondEstimateDays & "/" & Year(dProjectBasis))
                    End If
                    If projectDescription.EstimateCount >= 3 And .ThirdEstimateMonths > 0 And .ThirdEstimateDays > 0 Then
                        thisProject.Estimate3rdQuarterDueDate = Date.Parse(.ThirdEstimateMonths & "/" & .ThirdEstimateDays & "/" & Year(dProjectBasis))
                    End If
                    If projectDescription.EstimateCount >= 4 And .FourthEstimateMonths > 0 And .FourthEstimateDays > 0 Then
                        thisProject.Estimate4thQuarterDueDate = Date.Parse(.FourthEstimateMonths & "/" & .FourthEstimateDays & "/" & Year(dProjectBasis))
                    End If
                End If
            End With
            With thisProject
                ' Each of the seven dates, including any still at NullDate, passes through
                ' SkipDaysOff with the description's SkipDaysOff setting, and this happens only
                ' after all seven have been computed.
                .DueDate = holidayManager.SkipDaysOff(.DueDate, projectDescription.SkipDaysOff)
                .FirstExtentionDueDate = holidayManager.SkipDaysOff(.FirstExtentionDueDate, projectDescription.SkipDaysOff)
                .SecondExtentionDueDate = holidayManager.SkipDaysOff(.SecondExtentionDueDate, projectDescription.SkipDaysOff)
                .Estimate1stQuarterDueDate = holidayManager.SkipDaysOff(.Estimate1stQuarterDueDate, projectDescription.SkipDaysOff)
                .Estimate2ndQuarterDueDueDate = holidayManager.SkipDaysOff(.Estimate2ndQuarterDueDueDate, projectDescription.SkipDaysOff)
                .Estimate3rdQuarterDueDate = holidayManager.SkipDaysOff(.Estimate3rdQuarterDueDate, projectDescription.SkipDaysOff)
                .Estimate4thQuarterDueDate = holidayManager.SkipDaysOff(.Estimate4thQuarterDueDate, projectDescription.SkipDaysOff)
            End With
        End If
    End Sub
    ''' <summary>
    ''' Returns the day after the fiscal year end that the project's year refers to, shifted by one
    ''' year depending on TaxProject.
    ''' </summary>
    Public Function GetProjectBasisDate(ByVal iYear As Integer, ByVal FYEnding As Date, ByVal TaxProject As Boolean) As Date
        Dim dProjectBasishDate As Date
        ' sDate is taken from FYEnding before the NullDate check, so the year shifts below compare
        ' the given FYEnding's month and day even when the basis was replaced by December 31 of
        ' the current year.
        Dim sDate As String = Month(FYEnding) & "/" & Day(FYEnding)
        If FYEnding = Utility.NullDate Then
            dProjectBasishDate = Date.Parse("12/31/" & Year(Date.Now))
        Else
            ' Date.Parse throws when the month and day don't exist in iYear, for example 2/29 with
            ' 2023.
            dProjectBasishDate = Date.Parse(sDate & "/" & iYear)
        End If
        ' Tax projects with a year end other than December 31 move one year forward, and non-tax
        ' projects ending 12/31 move one year back. Example: iYear 2023 with FYE 6/30 as a tax
        ' project gives 6/30/2024, then 7/1/2024; FYE 12/31 as a non-tax project gives 12/31/2022,
        ' then 1/1/2023.
        If TaxProject = True And sDate <> "12/31" Then
            dProjectBasishDate = dProjectBasishDate.AddYears(1)
        End If
        If TaxProject = False And sDate = "12/31" Then
            dProjectBasishDate = dProjectBasishDate.AddYears(-1)
        End If
        dProjectBasishDate = dProjectBasishDate.AddDays(1)
        Return dProjectBasishDate
    End Function
    ''' <summary>
    ''' Overloads List.Contains to match by ProjectID instead of by the Project object itself; Count
    ''' enumerates every match, though any one is enough.
    ''' </summary>
    Public Overloads Function Contains(ByVal ProjectID As Integer) As Boolean
        Dim id = ProjectID
        Dim project = From x As Project In Me Where x.ProjectID = id
        If project.Count > 0 Then
            Return True
        End If
        Return False
    End Function

#End Region
#Region " IDisposable Support "
    ''' <summary>
    ''' The disposing flag is not consulted, and the disposedValue guard turns later calls into
    ''' no-ops. Each held Project is disposed before the list is cleared and the shared context is
    ''' closed, after which Save and SaveAll can no longer reach the database.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            For Each p In Me
                p.Dispose()
                ' dispose managed resources
            Next
            Me.Clear()
            db.Dispose()
            ' free other resources
        End If
        Me.disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' do not change this code. Put cleanup code in Dispose(ByVal disposing as Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
End Class
