' Stand-in for Excel 2003's object model (Microsoft.Office.Interop.Excel), which this machine lacks.
' A plain object model that holds cells: no window, no calculation; a formula is kept as text.

Namespace Microsoft.Office.Interop.Excel

    Public Enum XlWindowState
        xlNormal = -4143
    End Enum

    <ProgId("Excel.Application")>
    Public Class Application
        Public ReadOnly Property Version As String = "11.0"
        Public Property WindowState As XlWindowState = XlWindowState.xlNormal
        Public Property Top As Double
        Public Property Left As Double
        Public Property Width As Double
        Public Property Height As Double
        Public Property Visible As Boolean
        Public Property SheetsInNewWorkbook As Integer = 3
        Public Property DisplayAlerts As Boolean = True
        Public ReadOnly Property CommandBars As New Microsoft.Office.Core.CommandBars(
            "Worksheet Menu Bar", "標準", "書式設定", "図形描画", "グラフ", "Web")
        Public ReadOnly Property Workbooks As New Workbooks(Me)

        ''' <summary>
        ''' This only hides the application, while real Excel's Quit closes it.
        ''' </summary>
        Public Sub Quit()
            Visible = False
        End Sub
    End Class

    Public Class Workbooks
        Private ReadOnly _app As Application

        Friend Sub New(app As Application)
            _app = app
        End Sub

        Public Function Add() As Workbook
            Return New Workbook(_app.SheetsInNewWorkbook)
        End Function
    End Class

    Public Class Workbook
        Public ReadOnly Property Worksheets As New Sheets()

        Friend Sub New(sheetCount As Integer)
            For i As Integer = 1 To sheetCount
                Worksheets.Add(New Worksheet())
            Next
        End Sub
    End Class

    Public Class Sheets
        Inherits List(Of Worksheet)

        ''' <summary>Sheets are counted from 1, as in Excel.</summary>
        Default Public Shadows ReadOnly Property Item(index As Integer) As Worksheet
            Get
                Return MyBase.Item(index - 1)
            End Get
        End Property
    End Class

    Public Class Worksheet
        Private ReadOnly _cells As New Dictionary(Of String, Range)(StringComparer.OrdinalIgnoreCase)

        Public ReadOnly Property Range(address As String) As Range
            Get
                Dim cell As Range = Nothing
                ' Each address string is its own cell here, so "B1:B3" is not the three cells
                ' Excel would give.
                If Not _cells.TryGetValue(address, cell) Then
                    cell = New Range()
                    _cells.Add(address, cell)
                End If
                Return cell
            End Get
        End Property
    End Class

    ''' <summary>One cell. A value that starts with "=" is a formula: Formula keeps it, Value gives it back as set.</summary>
    Public Class Range
        ''' <summary>
        ''' The value is kept exactly as set: a formula stays text and "1200" stays a string. Excel,
        ''' unlike this, calculates formulas and stores such text as a number.
        ''' </summary>
        Public Property Value As Object
        Public Property NumberFormat As String = "General"

        Public Property Formula As Object
            Get
                If Value Is Nothing Then Return ""
                Return Value
            End Get
            Set(v As Object)
                Value = v
            End Set
        End Property
    End Class

End Namespace
