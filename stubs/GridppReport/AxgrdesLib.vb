' Stand-in for Grid++Report's designer control (AxgrdesLib), only hosted on the report form.
Namespace Global.AxgrdesLib

    Public Class AxGRDesigner
        Inherits Control
        Implements System.ComponentModel.ISupportInitialize

        Public Property OcxState As AxHost.State

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

    End Class

End Namespace
