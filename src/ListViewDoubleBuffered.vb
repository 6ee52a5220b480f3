''' <summary>
''' ListView exposing its protected DoubleBuffered flag as the public DBuffered property.
''' </summary>
Public Class ListViewDoubleBuffered
    Inherits ListView

    Public Property DBuffered As Boolean
        Get
            Return Me.DoubleBuffered
        End Get
        Set(ByVal value As Boolean)
            Me.DoubleBuffered = value
        End Set
    End Property

End Class
