''' <summary>
''' Where a walk over the selected rows stands. First is passed as FillDetail's first flag, so it
''' converts to True.
''' </summary>
Public Enum modTraverse
    First = 1
End Enum
