Public Class classGlobal
    'Has user added data points to the project not yet saved?
    Public Shared project_title As String = ""
    Public Shared project_date As String = ""
    Public Shared project_notes As String = ""
    Public Shared Has_Changed As Boolean = False

    ''' <summary>
    ''' Bounds are inclusive, giving 1001 points of two values each.
    ''' </summary>
    Public Shared data(1000, 1) As Double
    Public Shared numpoints As Integer = 0


End Class
