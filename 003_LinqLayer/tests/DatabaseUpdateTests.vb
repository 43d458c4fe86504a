Public Class DatabaseUpdateTests
    <Fact>
    Public Sub TheSchemaIsAtTheVersionOfTheUpdateDefinitions()
        Dim update As New DatabaseUpdate()
        Assert.False(update.NeedsUpdates())
        Assert.Equal(update.GetUpdateVersion(update.GetTableUpdates()), update.CheckDBVersion())
    End Sub
End Class
