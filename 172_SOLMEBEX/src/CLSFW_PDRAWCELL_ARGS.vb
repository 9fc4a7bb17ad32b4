' Carries one pivot grid custom-draw cell event to a caller that works through
' IPDRAWCELLInterface, letting it read the cell's data and change how the cell is painted.
' ObjectRef holds the DevExpress event args; the color, font and alignment setters write straight
' into that event's Appearance, while the other properties only store values. Font changes go
' through GetCachedFont, which returns a shared Font from a process-wide dictionary instead of
' creating one per draw.
Imports DevExpress.XtraPivotGrid
Imports System.Collections.Generic
<System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)> _
Public Class CLSFW_PDRAWCELL_ARGS
    Implements IPDRAWCELLInterface

    Private _ObjectRef As PivotCustomDrawCellEventArgs

    ''' <summary>
    ''' DataField, Focused, RowValueType, CellValue and CellDisplayText are plain stored values;
    ''' setting them does not change the event args or what the grid draws.
    ''' </summary>
    Private _DataField As String
    Private _Focused As Boolean
    Private _RowValueType As enm_PVALUETYPE
    Private _BackColor As Int32
    Private _ForeColor As Int32
    Private _CellValue As Object
    Private _CellDisplayText As String
    Private _FontName As String
    Private _FontStyle As enm_PFONTSTYLES
    Private _FontSize As Int32
    Private _TextHAlign As enm_PHORIZALIGN

    ''' <summary>
    ''' Fonts built by the font setters, shared and reused so repeated draws do not create new handles.
    ''' </summary>
    Private Shared ReadOnly _FontCache As New Dictionary(Of String, Font)

    Public Property ObjectRef() As Object Implements IPDRAWCELLInterface.ObjectRef
        Get
            ObjectRef = _ObjectRef
        End Get
        Set(value As Object)
            ' Assigning an Object to the typed field converts at run time, so a value that is not
            ' a PivotCustomDrawCellEventArgs fails here; every appearance setter below
            ' dereferences this field, so it must be set first.
            _ObjectRef = value
        End Set
    End Property

    Public Property CellValue As Object Implements IPDRAWCELLInterface.CellValue
        Get
            CellValue = _CellValue
        End Get
        Set(value As Object)
            _CellValue = value
        End Set
    End Property

    Public Property DataField As String Implements IPDRAWCELLInterface.DataField
        Get
            DataField = _DataField
        End Get
        Set(value As String)
            _DataField = value
        End Set
    End Property

    Public Property CellDisplayText As String Implements IPDRAWCELLInterface.CellDisplayText
        Get
            CellDisplayText = _CellDisplayText
        End Get
        Set(value As String)
            _CellDisplayText = value
        End Set
    End Property

    Public Property RowValueType As enm_PVALUETYPE Implements IPDRAWCELLInterface.RowValueType
        Get
            RowValueType = _RowValueType
        End Get
        Set(value As enm_PVALUETYPE)
            _RowValueType = value
        End Set
    End Property

    Public Property BackColor As Integer Implements IPDRAWCELLInterface.BackColor
        Get
            BackColor = _BackColor
        End Get
        Set(value As Integer)
            _BackColor = value
            ' BackColor2 gets the same color so that any gradient between the two back colors
            ' paints as one solid color.
            _ObjectRef.Appearance.BackColor = ActiveXControlHelpers.GetColorFromOleColor(value)
            _ObjectRef.Appearance.BackColor2 = ActiveXControlHelpers.GetColorFromOleColor(value)
        End Set
    End Property

    Public Property ForeColor As Integer Implements IPDRAWCELLInterface.ForeColor
        Get
            ForeColor = _ForeColor
        End Get
        Set(value As Integer)
            _ForeColor = value
            _ObjectRef.Appearance.ForeColor = ActiveXControlHelpers.GetColorFromOleColor(value)
        End Set
    End Property

    Public Property Focused As Boolean Implements IPDRAWCELLInterface.Focused
        Get
            Focused = _Focused
        End Get
        Set(value As Boolean)
            _Focused = value
        End Set
    End Property

    Public Property FontName As String Implements IPDRAWCELLInterface.FontName
        Get
            FontName = _FontName
        End Get
        Set(value As String)
            _FontName = value
            ' Keeps the current size but resets style to Regular, unit to points and character set
            ' to 1, so set FontName and FontSize before FontStyle or the style is lost.
            Dim newFont As Font = GetCachedFont(value, _ObjectRef.Appearance.Font.Size, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 1)
            _ObjectRef.Appearance.Font = newFont
        End Set
    End Property

    Public Property FontSize As Integer Implements IPDRAWCELLInterface.FontSize
        Get
            FontSize = _FontSize
        End Get
        Set(value As Integer)
            _FontSize = value
            ' The integer size widens to Single; the family is kept but the style again falls back
            ' to Regular.
            Dim newFont As Font = GetCachedFont(_ObjectRef.Appearance.Font.FontFamily.Name, value, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 1)
            _ObjectRef.Appearance.Font = newFont
        End Set
    End Property

    Public Property FontStyle As enm_PFONTSTYLES Implements IPDRAWCELLInterface.FontStyle
        Get
            FontStyle = _FontStyle
        End Get
        Set(value As enm_PFONTSTYLES)
            _FontStyle = value
            Dim curFont As Font = _ObjectRef.Appearance.Font
            ' Family, size, unit and character set come from the current font; the style enum is
            ' cast by its numeric value, so its members must carry the same bit values as
            ' System.Drawing.FontStyle.
            Dim newFont As Font = GetCachedFont(curFont.FontFamily.Name, curFont.Size, CType(value, System.Drawing.FontStyle), curFont.Unit, curFont.GdiCharSet)
            _ObjectRef.Appearance.Font = newFont
        End Set
    End Property

    Public Property TextHAlign As enm_PHORIZALIGN Implements IPDRAWCELLInterface.TextHAlign
        Get
            TextHAlign = _TextHAlign
        End Get
        Set(value As enm_PHORIZALIGN)
            _TextHAlign = value
            ' The enum converts to the DevExpress horizontal alignment by numeric value.
            _ObjectRef.Appearance.TextOptions.HAlignment = _TextHAlign
        End Set
    End Property

    ''' <summary>
    ''' A public parameterless constructor lets COM clients create the object; ObjectRef has to be
    ''' assigned afterwards.
    ''' </summary>
    Public Sub New()
    End Sub

    Private Shared Function GetCachedFont(family As String, size As Single, style As System.Drawing.FontStyle, unit As System.Drawing.GraphicsUnit, charSet As Byte) As Font
        ' The key joins all five arguments, with size in round-trip format under the invariant
        ' culture so a comma-decimal locale cannot change it; for example Arial, 10, Bold, Point,
        ' charset 1 gives "Arial|10|1|3|1".
        Dim key As String = family & "|" & size.ToString("R", System.Globalization.CultureInfo.InvariantCulture) & "|" & CInt(style).ToString() & "|" & CInt(unit).ToString() & "|" & charSet.ToString()
        ' Lookup and insert run under one lock so two threads cannot both miss and then both Add
        ' the same key, which would throw; cached fonts are never removed or disposed here.
        SyncLock _FontCache
            Dim f As Font = Nothing
            If Not _FontCache.TryGetValue(key, f) Then
                f = New Font(family, size, style, unit, charSet)
                _FontCache.Add(key, f)
            End If
            Return f
        End SyncLock
    End Function

End Class
