''' <summary>
''' Stores today's date at midnight in oldTime when an instance is created.
''' </summary>
Public Class ClsTime
    Public oldTime As DateTime = Date.Now.Date

    Public Sub New()
        MyBase.New()

    End Sub
    Public Function GetCurrentTime() As String

    End Function
End Class
