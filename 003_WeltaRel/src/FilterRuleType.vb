''' <summary>
''' The test a FilterRule applies to its column. The values are the option indexes of frmEditRx
''' (LockPreview); 4 is not used.
''' </summary>
Public Enum FilterRuleType
    RegEx = 0
    Blank = 1
    NotBlank = 2
    Contains = 3
    Equals = 5
    CompareEqual = 6
    CompareNotEqual = 7
    CompareGreaterThan = 8
    CompareLessThan = 9
    RegExError = 10
End Enum
