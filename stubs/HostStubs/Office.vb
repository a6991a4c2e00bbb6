' Stand-in for the Office command bars of Excel 2003 (Microsoft.Office.Core), which this machine lacks.
' Plain bars that keep their flags; nothing is drawn.
Namespace Microsoft.Office.Core

    Public Enum MsoBarProtection
        msoBarNoProtection = 0
    End Enum

    Public Class CommandBars
        Private ReadOnly _bars As New System.Collections.Generic.List(Of CommandBar)

        Public Sub New(ParamArray names As String())
            For Each name As String In names
                _bars.Add(New CommandBar With {.NameLocal = name})
            Next
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _bars.Count
            End Get
        End Property

        ''' <summary>Bars are counted from 1, as in Office.</summary>
        Default Public ReadOnly Property Item(index As Integer) As CommandBar
            Get
                Return _bars(index - 1)
            End Get
        End Property
    End Class

    Public Class CommandBar
        Public Property NameLocal As String
        Public Property Enabled As Boolean = True
        Public Property Visible As Boolean = True
        Public Property Protection As MsoBarProtection = MsoBarProtection.msoBarNoProtection
    End Class

End Namespace
