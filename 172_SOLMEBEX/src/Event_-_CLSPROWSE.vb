' Declares the enumerations that describe pivot fields, their editors, formatting, totals, sorting
' and value kinds, which the field and event interfaces use. Each member has an explicit value, so
' declaration order does not set the numbers.
Imports DevExpress.XtraPivotGrid
Imports DevExpress.Utils



Public Enum enm_PSORTORDER
    ASCENDING = 0
    DESCENDING = 1
End Enum

''' <summary>
''' TRUE is 0 and FALSE is 1, so these values do not convert straight to Boolean. DEFAULT adds a
''' third state that leaves the option unset.
''' </summary>
Public Enum enm_DEFBOOLEAN
    [TRUE] = 0
    [FALSE] = 1
    [DEFAULT] = 2
End Enum

Public Enum enm_PAREA
    ROWAREA = 0
    COLUMNAREA = 1
    FILTERAREA = 2
    DATAAREA = 3
End Enum


''' <summary>
''' COUNT is 0, so a summary type that is never assigned defaults to COUNT, not SUM.
''' </summary>
Public Enum enm_PSUMMARYTYPE
    AVERAGE = 4
    COUNT = 0
    CUSTOM = 9
    MAX = 3
    MIN = 2
    STDEV = 5
    STDDEVP = 6
    SUM = 1
    VAR = 7
    VARP = 8
End Enum


Public Enum enm_PEDITORS
    COMBOBOX_EDIT = 40
    DATE_EDIT = 20
    SPIN_EDIT = 30
    TEXT_EDIT = 10
End Enum

''' <summary>
''' Each value is a separate bit, so styles can be combined with Or: BOLD Or UNDERLINE gives 5.
''' </summary>
Public Enum enm_PFONTSTYLES
    BOLD = 1
    ITALIC = 2
    NORMAL = 0
    STRIKEOUT = 8
    UNDERLINE = 4
End Enum


Public Enum enm_PHORIZALIGN
    [CENTER] = 2
    [FAR] = 3
    [NEAR] = 1
    [PREDEF] = 0
End Enum


Public Enum enm_PTOTALSVISIBILITY
    AUTOMATICTOTALS = 0
    CUSTOMTOTALS = 1
    NONE = 2
End Enum

Public Enum enm_PFORMATTYPE
    CUSTOM = 3
    DATETIME = 2
    NONE = 0
    NUMERIC = 1
End Enum

Public Enum enm_PMASKTYPE
    NONE = 0
    DATETIME = 1
    NUMERIC = 3
    REGEX = 4
    REGULAR = 5
    SIMPLE = 6
    CUSTOM = 7
End Enum

Public Enum enm_PEDITTEXTSTYLE
    STANDARD = 0
    DISABLETEXTEDITOR = 2
    HIDETEXTEDITOR = 1
End Enum

Public Enum enm_PVALUETYPE
    GRANDTOTAL = 2
    CUSTOMTOTAL = 3
    VALUE = 0
    TOTAL = 1
End Enum

Public Enum enm_PSORTMODE
    VALUE = 1
    [DEFAULT] = 0
    DISPLAYTEXT = 2
    CUSTOM = 3
    KEY = 4
    ID = 5
    NONE = 6

End Enum
