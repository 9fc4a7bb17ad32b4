Imports System.Drawing
Imports FWBO_RESOURCE
Imports Xunit

Public Class PaperSizeTests

    ''' <summary>A custom format is given in cm; the spooler's forms are in thousandths of a millimetre.</summary>
    <Fact>
    Public Sub CustomFormatInCentimetresGivesTheFormItsSize()
        Dim form As New Externals.FORM_INFO_1
        Call New Native.CustomPaperSizeManager().UpdateFormInfo(form, New Size(21, 30))
        Assert.Equal(210000, form.Size.Width)
        Assert.Equal(300000, form.Size.Height)
        Assert.Equal(300000, form.ImageableArea.Bottom)
    End Sub

End Class
