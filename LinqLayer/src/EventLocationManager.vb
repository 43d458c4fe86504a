''' <summary>
''' Loads valTblLocation rows into a list of EventLocation wrappers and saves or deletes them
''' through one data context held in db. The constructors either take every location or filter by
''' type. AddNew puts an unsaved wrapper in the list, and the Save overloads insert rows with
''' LocationID 0 and then submit. Delete removes a wrapper from both the database and the list.
''' Dispose releases the context but not the wrappers.
''' </summary>
Public Class EventLocationManager
    Inherits System.Collections.Generic.List(Of LinqLayer.EventLocation)
    Implements IDisposable

    Dim db As OfficeToolsDataContext = New OfficeToolsDataContext(Utility.GetSQLConnectionString)
    Public Sub New()
        ' This loads all locations with no type filter or ordering.
        For Each c As LinqLayer.valTblLocation In db.valTblLocations
            Me.Add(New LinqLayer.EventLocation(c))
        Next
    End Sub
    Public Sub New(ByVal LocationType As LinqLayer.EventLocation.Location_Type)
        Dim Locations As IEnumerable(Of LinqLayer.valTblLocation)
        ' Any value outside the three named cases matches no branch, so Locations stays Nothing
        ' and the list is left empty.
        Select Case LocationType
            Case EventLocation.Location_Type.MyCompanyLocations
                Locations = From Loc In db.valTblLocations Where Loc.fldLocationType = 3
            Case EventLocation.Location_Type.ProjectLocations
                Locations = From Loc In db.valTblLocations Where Loc.fldLocationType = 1
            Case EventLocation.Location_Type.StorageLocation1
                Locations = From Loc In db.valTblLocations Where Loc.fldLocationType = 2
        End Select
        If Locations IsNot Nothing Then
            For Each L As LinqLayer.valTblLocation In Locations
                Me.Add(New LinqLayer.EventLocation(L))
            Next
        End If
    End Sub

#Region " Method "

    ''' <summary>
    ''' The new entry exists only in memory; its row is inserted only when Save(Loc) is called, or
    ''' when Save() runs after a property has been set.
    ''' </summary>
    Public Function AddNew() As LinqLayer.EventLocation
        Dim Loc As LinqLayer.EventLocation
        Loc = New LinqLayer.EventLocation
        Me.Add(Loc)
        Return Loc
    End Function

#End Region
#Region " Data Methods "
    ''' <summary>
    ''' Only changed entries are saved. For example, a location just returned by AddNew with no
    ''' property set has HasChanged = False, so it is skipped.
    ''' </summary>
    Public Overloads Sub Save()
        For Each l As LinqLayer.EventLocation In Me
            If l.HasChanged Then
                Me.Save(l)
            End If
        Next
    End Sub
    Public Overloads Sub Save(ByVal Loc As LinqLayer.EventLocation)
        ' An ID of 0 means the row is new; an existing row is already tracked by db, so submitting
        ' alone writes its edits.
        If Loc.LocationID = 0 Then
            Me.db.valTblLocations.InsertOnSubmit(Loc.LocationTable)
        End If

        Me.db.SubmitChanges()
    End Sub

    Public Overloads Sub Delete(ByVal Loc As LinqLayer.EventLocation)
        ' A never-saved location has no database row, so it is only taken out of the list.
        If Loc.LocationID <> 0 Then
            Me.db.valTblLocations.DeleteOnSubmit(Loc.LocationTable)
            Me.db.SubmitChanges()
        End If
        ' EventLocation does not override Equals, so Remove matches this exact instance.
        Me.Remove(Loc)
    End Sub
#End Region
#Region " IDisposable Support "
    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            ' The context is released only on an explicit Dispose call.
            If disposing AndAlso db IsNot Nothing Then
                db.Dispose()
            End If
        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
End Class
