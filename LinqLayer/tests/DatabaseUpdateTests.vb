''' <summary>
''' Sets the catalog version half a version below the update definitions' target, checks that
''' updates are needed, runs them and expects the target version.
''' </summary>
Public Class DatabaseUpdateTests
    <Fact>
    Public Sub AnOlderCatalogIsBroughtToTheVersionOfTheUpdateDefinitions()
        Dim update As New DatabaseUpdate()
        Dim target As Double = update.GetUpdateVersion(update.GetTableUpdates())
        Dim last As Integer = CInt(Db.Run("SELECT MAX(fldDBVersionID) FROM tblDBVersion"))
        Db.Run("UPDATE tblDBVersion SET fldVersion = @v", "@v", target - 0.5)
        Try
            Assert.True(update.NeedsUpdates())
            Dialogs.Answer("OK")
            update.RunUpdates()
            Assert.Equal(target, CDbl(Db.Run("SELECT MAX(fldVersion) FROM tblDBVersion")))
            Assert.False(update.NeedsUpdates())
        Finally
            ' Removes version rows the run added and restores the target version.
            Db.Run("DELETE FROM tblDBVersion WHERE fldDBVersionID > @l; UPDATE tblDBVersion SET fldVersion = @v", "@l", last, "@v", target)
        End Try
    End Sub
End Class
