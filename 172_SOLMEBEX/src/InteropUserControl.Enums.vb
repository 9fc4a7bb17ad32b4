Imports VBRInterfaces

Partial Public Class InteropUserControl
    Inherits UserControl
    Implements Widget

#Region "Enums"
    ''' <summary>
    ''' NONE is 0, the default of an unassigned value.
    ''' </summary>
    Public Enum enm_COLORTEMPLATE
        NONE = 0
        BLUE = 1
        BLACK = 2
        ORANGE = 3
        GREEN = 4
        PURPLE = 5
        DARKBLUE = 6
        AUTO = 7
    End Enum
    ''' <summary>
    ''' No member is 0, so an unassigned value of this type matches no named mode.
    ''' </summary>
    Public Enum enm_HSCROLLTYPE
        DATAAREA = 1      'scroll relative to the pivot grid data area
        COLUMNAREA = 2    'scroll relative to the pivot grid column headers area
    End Enum
    Public Enum enm_TOTALSLOCATION
        NEAR = 0        ' The column totals are shown before the column values. 
        FAR = 1         'The column totals are shown after the column values. 
    End Enum
#End Region

End Class
