''' <summary>
''' The greeting window shown while Excel starts. StartExcel places, shows and hides it.
''' </summary>
Public Class WaitWhileLoadingExcel

End Class
