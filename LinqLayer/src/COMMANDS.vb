' Holds shared RoutedCommand instances, one per document viewer action. Each is created once with
' the class, so command bindings and sources match on that same reference.
Imports System.Windows.Input

Public Class Commands
    Public Shared ReadOnly DocumentViewerShowDetails As New RoutedCommand
    Public Shared ReadOnly DocumentViewerShowReviews As New RoutedCommand
    Public Shared ReadOnly DocumentViewerOpenFile As New RoutedCommand
    Public Shared ReadOnly DocumentViewerEmailFile As New RoutedCommand
    Public Shared ReadOnly DocumentViewerCopyTo As New RoutedCommand
    Public Shared ReadOnly DocumentViewerTimeCard As New RoutedCommand

End Class
