' Stand-in for the Flash player ActiveX control (AxShockwaveFlashObjects.AxShockwaveFlash), which this
' machine lacks. A plain control that keeps the movie's address and whether it plays, and paints the
' address as text. It plays nothing.

Namespace AxShockwaveFlashObjects

    Public Class AxShockwaveFlash
        Inherits Control
        Implements ISupportInitialize

        Public Property OcxState As AxHost.State
        Public Property [Loop] As Boolean = True
        Public ReadOnly Property Movie As String = ""
        Public ReadOnly Property Playing As Boolean

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Public Sub LoadMovie(layer As Integer, url As String)
            _Movie = url
            _Playing = False
            Invalidate()
        End Sub

        Public Sub SetVariable(name As String, value As String)
        End Sub

        Public Sub Play()
            _Playing = True
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            e.Graphics.DrawString(Movie, Font, Brushes.Black, 0, 0)
        End Sub
    End Class

End Namespace
