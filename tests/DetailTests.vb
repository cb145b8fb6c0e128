Imports System.ComponentModel
Imports BorderContainer

''' <summary>
''' The rules of the detail classes and their converters, and the colour helpers.
''' </summary>
Public Class DetailTests

    <Fact>
    Sub BorderLines_AllFlagsFollowTheSides()
        Dim lines As New BorderLinesClass
        lines.ShowTopOutLine = False
        ' Turning off any one side must clear the all-outlines flag.
        Assert.False(lines.ShowAllOutlines)
        ' Clearing the all-outlines flag must leave the sides untouched: the left outline stays
        ' on.
        lines.ShowAllOutlines = False
        Assert.True(lines.ShowLeftOutLine)
        ' Turning the last side back on must set the all-outlines flag again.
        lines.ShowTopOutLine = True
        Assert.True(lines.ShowAllOutlines)

        lines.InnerPanelShowLeft = False
        Assert.False(lines.InnerPanelShowAll)
        ' Setting the all-inner-panels flag to True must switch each inner side back on.
        lines.InnerPanelShowAll = True
        Assert.True(lines.InnerPanelShowLeft)
    End Sub

    <Fact>
    Sub ColorSetters_RestoreTheDefaultOnEmpty()
        Dim border As New BorderDetailClass
        border.BorderColor = ""
        ' The expected defaults are written in two ways, with and without spaces after the commas.
        ' GetColor reads both.
        Assert.Equal("21, 66, 139", border.BorderColor)
        Dim header As New HeaderDetailClass
        header.ForegroundColor = ""
        Assert.Equal("21,66,139", header.ForegroundColor)
        Dim formBorder As New bfBorderDetClass
        formBorder.bgColorEnd = ""
        Assert.Equal("237, 240, 245", formBorder.bgColorEnd)
        Dim formHeader As New bfHeaderDetClass
        formHeader.bgColorBegin = ""
        Assert.Equal("227, 239, 255", formHeader.bgColorBegin)
    End Sub

    <Fact>
    Sub Percentages_ClampToZeroThroughHundred()
        Dim border As New BorderDetailClass
        border.bgGradientPercentage = 120
        ' 120 is clamped down to 100, and the negative values below are clamped up to 0.
        Assert.Equal(100.0F, border.bgGradientPercentage)
        Dim header As New HeaderDetailClass
        header.bgGradientPercentage = -5
        Assert.Equal(0.0F, header.bgGradientPercentage)
        Dim formBorder As New bfBorderDetClass
        formBorder.bgGradientPercentage = -3
        Assert.Equal(0.0F, formBorder.bgGradientPercentage)
    End Sub

    <Fact>
    Sub OutOfRangeInnerBorderWidth_ShowsAMessageAndStoresZero()
        Dim border As New BorderDetailClass
        ' CloseMessageBoxes presses OK on each modal box. An InnerBorderWidth of 12 must open
        ' exactly one box and store 0.
        Assert.Equal(1, CloseMessageBoxes(Sub() border.InnerBorderWidth = 12))
        Assert.Equal(0, border.InnerBorderWidth)
    End Sub

    <Fact>
    Sub RoundSize_AcceptsZeroThroughHeaderHeightAndSwitchesRoundedCorners()
        Dim header As New HeaderDetailClass
        ' A RoundSize equal to HeaderHeight is the top of the accepted range and turns the rounded
        ' corners on. A RoundSize of 0 turns them off.
        header.RoundSize = header.HeaderHeight
        Assert.True(header.RoundedCorners)
        header.RoundSize = 0
        Assert.False(header.RoundedCorners)
        header.RoundSize = 10
        ' One past HeaderHeight must open one message box and keep the previous value of 10, with
        ' rounded corners still on.
        Assert.Equal(1, CloseMessageBoxes(Sub() header.RoundSize = header.HeaderHeight + 1))
        Assert.Equal(10, header.RoundSize)
        Assert.True(header.RoundedCorners)
    End Sub

    <Fact>
    Sub BorderDetailConverters_ShowEllipsisAndCopyTheGivenInstance()
        Dim converter As TypeConverter = NewConverterFor(GetType(BorderDetailClass))
        Dim source As New BorderDetailClass With {.BorderColor = "1, 2, 3", .InnerBorderWidth = 5}
        Dim copy As BorderDetailClass = CType(converter.ConvertFrom(source), BorderDetailClass)
        ' ConvertFrom given an instance returns a new object that carries the source's values.
        Assert.NotSame(source, copy)
        Assert.Equal("1, 2, 3", copy.BorderColor)
        Assert.Equal(5, copy.InnerBorderWidth)
        ' Each detail converter shows "(...)" as its text, whatever the instance.
        Assert.Equal("(...)", converter.ConvertTo(New BorderDetailClass, GetType(String)))
        ' A ConvertTo on a different instance, run between two ConvertFrom calls, must not change
        ' what the second ConvertFrom copies from source.
        Assert.Equal("1, 2, 3", CType(converter.ConvertFrom(source), BorderDetailClass).BorderColor)

        converter = NewConverterFor(GetType(bfBorderDetClass))
        Dim formSource As New bfBorderDetClass With {.bgColorBegin = "4, 5, 6"}
        Assert.Equal("(...)", converter.ConvertTo(formSource, GetType(String)))
        Assert.Equal("4, 5, 6", CType(converter.ConvertFrom(formSource), bfBorderDetClass).bgColorBegin)

        converter = NewConverterFor(GetType(BorderLinesClass))
        Assert.Equal("(...)", converter.ConvertToString(New BorderLinesClass))
        Dim lines As New BorderLinesClass With {.ShowLeftOutLine = False}
        ' The copy keeps a side that was switched off, not the default of on.
        Assert.False(CType(converter.ConvertFrom(lines), BorderLinesClass).ShowLeftOutLine)
    End Sub

    <Fact>
    Sub HeaderConverters_CopyEverySettingOfTheGivenHeader()
        Dim converter As TypeConverter = NewConverterFor(GetType(HeaderDetailClass))
        Assert.Equal("(...)", converter.ConvertToString(New HeaderDetailClass))
        Dim source As New HeaderDetailClass With {.HeaderHeight = 40, .bgGradientMode = HeaderDetailClass.GradientModeType.None, .bgGradientPercentage = 30}
        source.RoundSize = 30
        ' Every setting is copied across, including the rounded corners and gradient settings that
        ' RoundSize switched on.
        Dim copy As HeaderDetailClass = CType(converter.ConvertFrom(source), HeaderDetailClass)
        Assert.Equal(30, copy.RoundSize)
        Assert.True(copy.RoundedCorners)
        Assert.Equal(HeaderDetailClass.GradientModeType.None, copy.bgGradientMode)
        Assert.Equal(30.0F, copy.bgGradientPercentage)
        ' ActivationMenu is passed on by reference, not duplicated.
        Assert.Same(source.ActivationMenu, copy.ActivationMenu)

        converter = NewConverterFor(GetType(bfHeaderDetClass))
        Dim formSource As New bfHeaderDetClass With {.Text = "Form header", .bgGradientMode = bfHeaderDetClass.GradientModeType.Horizontal, .bgGradientPercentage = 40}
        ' The result is discarded. The call only checks that an earlier ConvertTo on another
        ' header leaves ConvertFrom copying formSource.
        converter.ConvertTo(New bfHeaderDetClass, GetType(String))
        Dim formCopy As bfHeaderDetClass = CType(converter.ConvertFrom(formSource), bfHeaderDetClass)
        Assert.Equal("Form header", formCopy.Text)
        Assert.Equal(bfHeaderDetClass.GradientModeType.Horizontal, formCopy.bgGradientMode)
        Assert.Equal(40.0F, formCopy.bgGradientPercentage)
        Assert.Same(formSource.ActivationMenu, formCopy.ActivationMenu)
    End Sub

    <Fact>
    Sub FreshHeaders_HoldTheirDeclaredHeaderHeight()
        For Each header As Object In {New HeaderDetailClass, New bfHeaderDetClass}
            ' A fresh header must report nothing to serialize for HeaderHeight.
            Assert.False(TypeDescriptor.GetProperties(header)("HeaderHeight").ShouldSerializeValue(header))
        Next
    End Sub

    <Fact>
    Sub GetColor_ReadsBothSpellings()
        Assert.Equal(Color.FromArgb(21, 66, 139), ColorUtilities.GetColor("21, 66, 139"))
        Assert.Equal(Color.FromArgb(227, 239, 255), ColorUtilities.GetColor("227,239,255"))
    End Sub

    <Fact>
    Sub HslAndCmyk_ClampChannelsIntoZeroThroughOne()
        Dim hsl As New HSL With {.H = 1.2, .S = -0.1, .L = 0.5}
        ' Out-of-range channels are clamped: 1.2 becomes 1.0 and -0.1 becomes 0.0.
        Assert.Equal({1.0, 0.0, 0.5}, {hsl.H, hsl.S, hsl.L})
        Dim cmyk As New CMYK With {.C = 1.5, .M = -0.2, .Y = 0.3, .K = 2}
        ' C 1.5 becomes 1.0, M -0.2 becomes 0.0, and K 2 becomes 1.0. Y stays at 0.3.
        Assert.Equal({1.0, 0.0, 0.3, 1.0}, {cmyk.C, cmyk.M, cmyk.Y, cmyk.K})
    End Sub

    ''' <summary>
    ''' A converter of its own, so that no earlier ConvertTo has left an instance in it.
    ''' </summary>
    Private Function NewConverterFor(ByVal t As Type) As TypeConverter
        ' Activator needs a public parameterless constructor on the converter type and throws if
        ' there is none.
        Return CType(Activator.CreateInstance(TypeDescriptor.GetConverter(t).GetType()), TypeConverter)
    End Function

End Class
