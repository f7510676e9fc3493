Public NotInheritable Class StaticHelpers
    Private Sub New()
    End Sub
End Class

Public NotInheritable Class ResourceHelpers
    Private Sub New()
    End Sub
End Class

Public NotInheritable Class DefaultSettings
    Private Sub New()
    End Sub
End Class
