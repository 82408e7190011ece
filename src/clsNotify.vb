''' <summary>
''' Defines three named notification kinds as shared read-only values of a structure, each built
''' through a private constructor with its own integer.
''' </summary>
Public Class clsNotify

    Public Structure NotificationType
        Private mValue As Integer
        Private Sub New(ByVal Value As Integer)
            mValue = Value
        End Sub
        Public Shared ReadOnly FileReload As New NotificationType(0)
        Public Shared ReadOnly PositionChange As New NotificationType(1)
        Public Shared ReadOnly PlaylistChangeQueued As New NotificationType(2)
    End Structure

End Class
