Imports System.ComponentModel

''' <summary>
''' Barra de progresso desenhada pelo próprio controle, com borda configurável.
''' </summary>
Public Class ProgressBarEx
    Inherits UserControl
    Implements ISupportInitialize

    ''' <summary>
    ''' The setters keep _minimum &lt;= _value &lt;= _maximum at all times.
    ''' </summary>
    Private _minimum As Integer = 0
    Private _maximum As Integer = 100
    Private _value As Integer = 0

    Public Property [Step] As Integer = 1

    Public Sub New()
        Me.DoubleBuffered = True
        Me.ForeColor = Color.FromArgb(6, 176, 37)
    End Sub

    Public Property Minimum As Integer
        Get
            Return _minimum
        End Get
        Set(ByVal value As Integer)
            _minimum = value
            ' Raising Minimum above Maximum pulls Maximum up with it.
            If _maximum < value Then _maximum = value
            ' Reassigning Value clamps it again into the new range and repaints.
            Me.Value = _value
        End Set
    End Property

    Public Property Maximum As Integer
        Get
            Return _maximum
        End Get
        Set(ByVal value As Integer)
            _maximum = value
            If _minimum > value Then _minimum = value
            Me.Value = _value
        End Set
    End Property

    Public Property Value As Integer
        Get
            Return _value
        End Get
        Set(ByVal value As Integer)
            ' Out-of-range values are clamped, e.g. with range 0..10, setting 15 stores 10 and
            ' setting -3 stores 0.
            _value = Math.Max(_minimum, Math.Min(_maximum, value))
            Me.Invalidate()
        End Set
    End Property

    Public Sub PerformStep()
        ' Steps past Maximum stop at Maximum.
        Me.Value = _value + [Step]
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        ' An empty range (Maximum = Minimum) draws nothing, which also avoids dividing by zero.
        If _maximum > _minimum Then
            ' The filled width is proportional: width 200, range 0..4, value 1 gives 200 * 1 \ 4 =
            ' 50 pixels. CLng keeps the product from overflowing Integer.
            Dim largura As Integer = CInt((Me.ClientSize.Width * CLng(_value - _minimum)) \ (_maximum - _minimum))
            Using pincel As New SolidBrush(Me.ForeColor)
                e.Graphics.FillRectangle(pincel, 0, 0, largura, Me.ClientSize.Height)
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Both init methods are empty, so initialization calls have no effect.
    ''' </summary>
    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub

End Class
