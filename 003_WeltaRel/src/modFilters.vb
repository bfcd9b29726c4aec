Module modFilters

    ' Contains a listing of all the filters currently applied to the result set
    Public FilterRules As New FilterList

    Public bFilterNone As Boolean = True
    Public bFilterDirty As Boolean = True
    ''' <summary>
    ''' The filter dialog keeps this equal to FilterRules.Count after each change.
    ''' </summary>
    Public iFilterCount As Integer = 0

    Public sFilterText As String = ""

End Module
