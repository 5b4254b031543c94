Imports DotNetNuke.Common
Imports DotNetNuke.Common.Utilities
Imports DotNetNuke.Entities.Modules
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Xml

#Region " Thermometer Class "

''' <summary>
''' Draws a thermometer chart into a bitmap and saves it as a PNG. Layout is kept in instance
''' fields that DetermineShape fills and the other methods read, and they are not all reset
''' between calls, so one instance draws one chart at a time.
''' </summary>
Public Class Thermometer
    ''----------------------------------------------------------------------------
    ''--- Private Const Variables
    ''----------------------------------------------------------------------------
    Private Const OUTERBAR_WIDTH As Integer = 30             ''Maximum width of the thermometer bar.
    Private Const OUTERBAR_ARCHEIGHT As Integer = 30        ''Maximum height of the arch at the top of the thermometer bar.
    Private Const OUTERBULB_WIDTH As Integer = 55           ''Maximum width of the thermometer bulb.
    Private Const OUTERBULB_HEIGHT As Integer = 45          ''Maximum height of the thermometer bulb.
    Private Const INNERBAR_WIDTH As Integer = 18            ''Maximum width of the thermometer bar.
    Private Const INNERBAR_ARCHEIGHT As Integer = 20        ''Maximum height of the arch at the top of the thermometer bar.
    Private Const INNERBAR_TOPMARGIN As Integer = 10        ''Maximum margin at the top of the thermometer bar.
    Private Const INNERBAR_BULBMARGIN As Integer = 10       ''Maximum margin at the bottom of the thermometer bar.
    Private Const INNERBULB_WIDTH As Integer = 40           ''Maximum width of the thermometer bulb.
    Private Const INNERBULB_HEIGHT As Integer = 35          ''Maximum height of the thermometer bulb.

    ''--- Margins used to set the boundaries of your mercury chart
    Private miMarginTop As Integer = INNERBAR_ARCHEIGHT
    Private miMarginBottom As Integer = INNERBAR_ARCHEIGHT
    Private miMarginLeft As Integer = INNERBAR_ARCHEIGHT
    Private miMarginRight As Integer = INNERBAR_ARCHEIGHT

    ''--- Margins in pixels that ensure some visible spaces between page components.
    Private miTitleMargin As Integer = OUTERBULB_WIDTH
    Private miValueMargin As Integer = OUTERBULB_WIDTH

    Private miChartTopY As Integer = 0

    ''--- Default colors used when not specified in ThermoChartInfo.
    Private TitleColor As Color = Color.Gray
    Private ActualValueColor As Color = Color.Gray
    Private CurrentValueColor As Color = Color.Gray

    ''--- Global Variables
    Private miThermoCenter As Integer = 190
    Private miWidth As Integer = 240
    Private miHeight As Integer = 400
    Private miBarWidth As Integer = INNERBAR_WIDTH
    Private miBarHeight As Integer = 0
    Private miInnerBarArchHeight As Integer = INNERBAR_ARCHEIGHT
    Private miOuterBarArchHeight As Integer = OUTERBAR_ARCHEIGHT
    Private miOuterBarArchHeightHalf As Integer = 15
    ''' <summary>
    ''' The outer bar is this many pixels wider than the mercury bar.
    ''' </summary>
    Private miOuterBarDiff As Integer = 12
    Private miOuterBarWidth As Integer = OUTERBAR_WIDTH
    Private miOuterBulbWidth As Integer = OUTERBULB_WIDTH
    ''' <summary>
    ''' The inner bulb is this much narrower than the outer bulb, and the next pair is this much
    ''' shorter.
    ''' </summary>
    Private miOuterBulbWidthDiff As Integer = 15
    Private miOuterBulbHeight As Integer = OUTERBULB_HEIGHT
    Private miOuterBulbHeightDiff As Integer = 10
    Private miInnerBulbWidth As Integer = INNERBULB_WIDTH
    Private miInnerBulbHeight As Integer = INNERBULB_HEIGHT
    Private miMaxValueY As Integer = 0
    Private miMinValueY As Integer = 0
    Private miValueY As Integer = 0
    Private miMarkerMargin As Integer = 2
    Private miMajorMarkerWidth As Integer = 15
    Private miMinorMarkerWidth As Integer = 10
    Private miChartHeight As Integer = 0
    Private moPen As Pen

    Public Sub New()
        Initialize()
    End Sub

    Public Sub Initialize()
    End Sub

    ''----------------------------------------------------------------------------
    ''--- Sub Name: ShowThermometer
    ''--- Inputs:   poInfo:     ThermoChartInfo object
    ''--- Returns:  None
    ''--- Function: This routine handles the initialization of the thermometer chart.
    ''----------------------------------------------------------------------------
    Public Sub ShowThermometer(ByVal poInfo As ThermoChartInfo)
        Dim oGraphic As Graphics = Nothing

        ' DetermineShape must run first: it creates the Graphics through the ByRef argument
        ' and sets every layout field the later steps read. Outline, then mercury, then text,
        ' so each layer is drawn over the one before.
        Dim oImage As Bitmap = DetermineShape(poInfo, oGraphic)
        ' Finally releases the image, its Graphics and the outline pen also when a step throws.
        Try
            DrawThermometer(poInfo, oGraphic)
            DrawMercury(poInfo, oGraphic)

            ''--- Add specified text
            DisplayTitle(poInfo, oGraphic, poInfo.Title)

            ''--- Display the Scale
            If poInfo.ScaleLocation <> ThermoChartInfo.ScaleLocationType.None Then
                DisplayScale(poInfo, oGraphic)
            End If

            If poInfo.ShowValue Then
                DisplayCurrentValue(poInfo, oGraphic)
            End If

            ''--- Save File
            If System.IO.File.Exists(poInfo.Filename) Then System.IO.File.Delete(poInfo.Filename)

            ' Written through a managed stream, so Mono maps a path with backslashes as the rest of
            ' the module's file handling does.
            Using oFile As New System.IO.FileStream(poInfo.Filename, System.IO.FileMode.Create)
                oImage.Save(oFile, ImageFormat.Png)
            End Using

        Finally
            moPen.Dispose()
            oGraphic.Dispose()
            oImage.Dispose()
        End Try
    End Sub

    ''----------------------------------------------------------------------------
    ''--- Sub Name: DetermineShape
    ''--- Inputs:   poInfo:             ThermoChartInfo Chart object contains data for the chart.
    ''---           poG As Graphics:    Image
    ''--- Returns:  The bitmap the chart is drawn on.
    ''--- Function: This routine creates the chart according to the
    ''                   parameters passed through the parameters.
    ''----------------------------------------------------------------------------
    Private Function DetermineShape(ByVal poInfo As ThermoChartInfo, ByRef poG As Graphics) As Bitmap
        ' This writes to the caller's poInfo, so ShowRoundedTip stays False on that object
        ' after the call. A rounded tip needs a bulb and is not combined with a gradient over
        ' the range.
        If poInfo.ShowRoundedTip And Not poInfo.ShowBulb Then
            poInfo.ShowRoundedTip = False
        End If
        If poInfo.ShowRoundedTip And poInfo.ShowGradientOverRange Then
            poInfo.ShowRoundedTip = False
        End If

        ''--- Now that I've got all my properties handled, it's time to draw
        ''--- Set Image size - make it visible 
        miWidth = poInfo.Width
        miHeight = poInfo.Height

        ''--- Create Image and the Graphics object to draw into it.
        ''--- detailed canvass code see: http://www.codeproject.com/KB/aspnet/progbar.aspx
        Dim oImage As Bitmap = New Bitmap(miWidth, miHeight, PixelFormat.Format24bppRgb)
        poG = Graphics.FromImage(oImage)

        With poG
            ''--- Paint background
            Using oBackGroundBrush As New SolidBrush(poInfo.BackGroundSettings.Color)
                .FillRectangle(oBackGroundBrush, New Rectangle(0, 0, miWidth, miHeight))
            End Using

            moPen = New Pen(Color.Black)
            If poInfo.BackGroundSettings.ColourCount > 1 Then
                moPen.Dispose()
                moPen = New Pen(poInfo.BackGroundSettings.Color2)
            End If
            '-----------------------------------------------------------------------------
            If poInfo.BarWidth = 0 Then
                miBarWidth = INNERBAR_WIDTH
            ElseIf poInfo.BarWidth < 0 And poInfo.BarWidth >= -100 Then
                Dim dTempWidth As Single = Math.Abs(poInfo.BarWidth) / 100.0F
                miBarWidth = CInt(miWidth * dTempWidth)
            ElseIf poInfo.BarWidth > 10 Then
                miBarWidth = poInfo.BarWidth
            End If
            ' The outer bar is 12 px wider than the mercury, leaving 6 px on each side: 18
            ' gives 30.
            miOuterBarWidth = miBarWidth + miOuterBarDiff

            If poInfo.ShowBulb Then
                ' The inner arch height equals the bar width, so the rounded tip is a circle
                ' of the bar's width.
                miInnerBarArchHeight = miBarWidth
                miOuterBarArchHeight = miOuterBarWidth
                ' CInt rounds halves to even: an outer arch of 30 gives 15, 31 gives 16, and
                ' 33 gives 16.
                miOuterBarArchHeightHalf = CInt(miOuterBarArchHeight / 2)

                ' The bulb scales with the bar in the ratio of the default sizes. A bar of 18
                ' gives 55 x 45; a bar of 24 gives CInt(73.33) = 73 by CInt(60.0) = 60, and
                ' the inner bulb 58 x 50.
                miOuterBulbWidth = CInt(miBarWidth * OUTERBULB_WIDTH / INNERBAR_WIDTH)
                miOuterBulbHeight = CInt(miBarWidth * OUTERBULB_HEIGHT / INNERBAR_WIDTH)

                miInnerBulbWidth = miOuterBulbWidth - miOuterBulbWidthDiff
                miInnerBulbHeight = miOuterBulbHeight - miOuterBulbHeightDiff
            Else
                ' Without a bulb all arch and bulb sizes are zero, so the bar reaches down to
                ' 10 px above the image bottom and has a flat top.
                miInnerBarArchHeight = 0
                miOuterBarArchHeight = 0
                miOuterBarArchHeightHalf = 0

                miOuterBulbHeight = 0
                miOuterBulbWidth = 0
                miInnerBulbHeight = 0
                miInnerBulbWidth = 0
            End If

            miMarginLeft = poInfo.MarginLeft
            miMarginRight = poInfo.MarginRight
            miMarginTop = poInfo.MarginTop
            miMarginBottom = poInfo.MarginBottom
            miMajorMarkerWidth = poInfo.MajorMarkerWidth
            miMinorMarkerWidth = poInfo.MinorMarkerWidth
            miMarkerMargin = poInfo.MarkerMargin

            ' Worked example: width 240 and CenterLineAdjust 0 give a centre at 120.
            miThermoCenter = CInt((poInfo.Width / 2) + poInfo.CenterLineAdjust)

            ' If the title length is zero, no title will be shown, so we adjust the margin
            If poInfo.Title.Length = 0 Then
                miTitleMargin = 0
            End If

            ' No space is reserved below the bulb for the value, which is drawn beside the bar
            ' at miValueY.
            miValueMargin = 0

            ''----------------------------------------------------------------------------------
            miChartTopY = miMarginTop + miTitleMargin
            miChartHeight = miHeight - (miChartTopY + miOuterBarArchHeightHalf + miOuterBulbHeight + miValueMargin + 10)
            ''----------------------------------------------------------------------------------
            If poInfo.ShowRoundedTip Then
                miMaxValueY = miChartTopY
            Else
                miMaxValueY = miChartTopY + miOuterBarArchHeightHalf
            End If
            ' Worked example at height 400 with a bulb of height 45: miMinValueY = 400 - (45 +
            ' 0 + 10) = 345. With top margin 20 and title margin 55, miChartTopY = 75 and
            ' miMaxValueY = 75 + 15 = 90, so miBarHeight = 255.
            miMinValueY = miHeight - (miOuterBulbHeight + miValueMargin + 10)
            miBarHeight = miMinValueY - miMaxValueY
            ''----------------------------------------------------------------------------------
            miValueY = miMinValueY - CInt(miBarHeight * poInfo.CurrentPercent)
            ' Only the upper end is clamped: a fraction above 1 stops at the top of the scale.
            ' A negative fraction puts miValueY below miMinValueY.
            If miValueY < miMaxValueY Then miValueY = miMaxValueY

        End With

        Return oImage
    End Function

    ''----------------------------------------------------------------------------
    ''--- Sub Name: DrawThermometer
    ''--- Inputs:   poInfo:         ThermoChartInfo Chart object contains data for the chart.
    ''---           oGraphic As Graphics: The image thermometer is drawn on.
    ''--- Returns:  None
    ''--- Function: This routine creates the thermometer chart according to the
    ''                   parameters passed through the parameters.
    ''----------------------------------------------------------------------------
    Private Sub DrawThermometer(ByVal poInfo As ThermoChartInfo, _
                                ByRef oGraphic As Graphics)
        Dim iBaseCenterX As Integer = miThermoCenter
        Dim iOuterBarLeft As Integer
        Dim iOuterBarTop As Integer
        Dim iOuterBarBottom As Integer
        Dim iOuterBarRight As Integer
        Dim iInnerBarTop As Integer

        '--------------------------------------------------------------------
        ''--- Draw Outer Bar
        iInnerBarTop = miChartTopY
        ''--------------------------------------------
        iOuterBarLeft = CInt(iBaseCenterX - (miOuterBarWidth / 2))
        iOuterBarRight = CInt(iBaseCenterX + (miOuterBarWidth / 2))
        iOuterBarTop = iInnerBarTop
        iOuterBarBottom = iInnerBarTop + miOuterBarArchHeightHalf

        '--- Left Vertical Line.
        oGraphic.DrawLine(moPen, iOuterBarLeft, iOuterBarBottom, iOuterBarLeft, miMinValueY + 1)
        '--- Right Vertical Line.
        oGraphic.DrawLine(moPen, iOuterBarRight, iOuterBarBottom, iOuterBarRight, miMinValueY + 1)

        If poInfo.ShowBulb Then
            '--- Draw the Outer Arch
            oGraphic.DrawArc(moPen, iOuterBarLeft, iOuterBarTop, miOuterBarWidth, miOuterBarArchHeight, 180, 180)

            ''--- Draw the Outer Bulb
            Dim iOutBulbXTemp As Integer = CInt(iBaseCenterX - (miOuterBulbWidth / 2))
            Dim iOutBulbTopTemp As Integer = miMinValueY - 2
            ' Only bulbs taller than 100 px are raised, by one pixel per 70 px of height: 140
            ' raises it by 2.
            If miOuterBulbHeight > 100 Then
                iOutBulbTopTemp -= CInt(miOuterBulbHeight / 70)
            End If

            oGraphic.DrawArc(moPen, iOutBulbXTemp, iOutBulbTopTemp, miOuterBulbWidth, miOuterBulbHeight, 0, 360)

            '----------------------------------------------------------------------------------------------
            '--- If Shadow withing the thermometer is set to Transparent - otherwise, look like is 
            '--- colored and filled.
            '----------------------------------------------------------------------------------------------

            ''--- Also see if you need to blank out the background of any selected colors to be replaced.
            Dim currentBrush As Brush = New SolidBrush(poInfo.BackGroundSettings.Color)

            ' Fills the inside of the bar, between the two side lines, with the background
            ' colour. This erases the part of the bulb outline drawn across the bar, so it
            ' must come after the bulb arc. The offset uses the fixed 20 px constant, not the
            ' scaled arch height.
            oGraphic.FillRectangle(currentBrush, _
                                   iOuterBarLeft + 1, _
                                   iOuterBarBottom + INNERBAR_ARCHEIGHT, _
                                   (iOuterBarRight - iOuterBarLeft) - 1, _
                                   miBarHeight)
            currentBrush.Dispose()
        Else
            ' Without a bulb the bar is closed by a top line one pixel above miChartTopY and a
            ' base line just below the scale.
            oGraphic.DrawLine(moPen, iOuterBarLeft, iOuterBarBottom - 1, iOuterBarRight, iOuterBarBottom - 1)

            '--- Base Line.
            oGraphic.DrawLine(moPen, iOuterBarLeft, miMinValueY + 1, iOuterBarRight, miMinValueY + 1)
        End If
    End Sub

    ''----------------------------------------------------------------------------
    ''--- Function Name: DrawMercury 
    ''--- Inputs:   poInfo As ThermoChartInfo The ThermoChartInfo object contains 
    ''---                   all the parameters for the thermometer.
    ''---           poGraphic As Graphics: The image mercury is drawn on.
    ''--- Returns:  None
    ''--- Function: This routine handles the drawing of the mercury component.
    ''--- Calls:    DrawMercuryShadow() and DrawMercuryMain().
    ''----------------------------------------------------------------------------
    Private Sub DrawMercury(ByVal poInfo As ThermoChartInfo, _
                            ByRef poGraphic As Graphics)
        ''--- Drawing the 3D Shadow for the thermomometer - created two "alleys"
        ''--- being filled;

        ''--- Fill Shadow first as it will be the underlaying bottom layer
        If poInfo.ShowShadow Then
            ' The shadow is offset 2 px down and 4 px right and drawn before the main fill, so
            ' the main fill covers all but its edge.
            DrawMercuryShadow(poInfo, poGraphic, 2, 4)
        End If

        ''--- Fill Main next as it will be the top layer
        If poInfo.ShowMain Then
            DrawMercuryMain(poInfo, poGraphic)
        End If

        ''--- Draw some lines to display the current and actual positions
        If poInfo.ShowLines Then
            ' Diagnostic lines: red on the centre line, at the value and at the bottom of the
            ' scale, green at the top. They are drawn over the mercury but under the text.
            poGraphic.DrawLine(New Pen(Color.Red), miThermoCenter, 0, miThermoCenter, miHeight)

            Dim iCurrY As Integer = miValueY
            poGraphic.DrawLine(New Pen(Color.Red), 0, iCurrY, miWidth, iCurrY)

            iCurrY = miMinValueY
            poGraphic.DrawLine(New Pen(Color.Red), 0, iCurrY, miWidth, iCurrY)

            '------------------------------------------------------------------------------------
            iCurrY = miMaxValueY
            poGraphic.DrawLine(New Pen(Color.Green), 0, iCurrY, miWidth, iCurrY)
        End If
    End Sub

    ''----------------------------------------------------------------------------
    ''--- Sub Name: DrawMercuryShadow
    ''--- Inputs:   poInfo As ThermoChartInfo The object contains all the data
    ''---                   for the chart. 
    ''---           oGraphic As Graphics: this is the image that the shadow is drawn on.
    ''---           iVAdj As Integer: designates how much the mercury shadow is 
    ''---                   shifted down.
    ''---           iHAdj As Integer The horizontal spacing being used for mercury shift.
    ''--- Returns:  None
    ''--- Function: This creates the shadow that gives the mercury its highlighting
    ''-----           effect.
    ''----------------------------------------------------------------------------
    Private Sub DrawMercuryShadow(ByVal poInfo As ThermoChartInfo, _
                                  ByRef oGraphic As Graphics, _
                                  ByVal iVAdj As Integer, ByVal iHAdj As Integer)

        Dim iBarWidth As Integer
        Dim iBulbX As Integer
        Dim iBulbY As Integer
        Dim iBarArchHeight As Integer

        ''-----------------------------------
        Dim iY0 As Integer = miValueY

        ''----------
        Dim iBheight As Integer = miMinValueY - miValueY

        ''----------
        ''--- Adjust Y for Shadow
        Dim iBaseCenterX As Integer = miThermoCenter
        '--------------------------------------------------------------------

        Dim iFillBarX As Integer
        Dim iFillBarY As Integer
        Dim iFillBarWidth As Integer
        Dim iFillBarHeight As Integer

        ''--- Draw Bar
        Dim iBarX As Integer = CInt(iBaseCenterX - (miBarWidth / 2))

        ''--- Draw Bulb
        iBulbX = CInt(iBaseCenterX - (miInnerBulbWidth / 2))
        iBulbY = miMinValueY
        iBarWidth = miBarWidth
        iBarArchHeight = miInnerBarArchHeight

        ''--- Clear out interim values
        iFillBarX = 0
        iFillBarY = 0
        iFillBarWidth = 0
        iFillBarHeight = 0

        ' One pixel narrower so the fill does not reach the right outline.
        iBarWidth = iBarWidth - 1 ''prevent drawing a border. 

        iY0 += iVAdj
        iBarX += iHAdj

        Dim currentBrush As Brush = New SolidBrush(poInfo.MercuryShadowSettings.Color)

        If poInfo.ShowRoundedTip Then
            ''--- Fill Upper Bar Arch
            iFillBarX = iBarX
            iFillBarY = iY0
            iFillBarWidth = iBarWidth
            iFillBarHeight = iBarArchHeight

            oGraphic.FillEllipse(currentBrush, iFillBarX, iFillBarY, iFillBarWidth, iFillBarHeight)
        End If

        If poInfo.ShowBulb Then
            ''--- Fill Bulb
            iFillBarX = iBulbX + 3 + iHAdj
            ' The bulb shadow is shifted by iHAdj on both axes, not by iVAdj vertically.
            iFillBarY = iBulbY + 3 + iHAdj
            iFillBarWidth = miInnerBulbWidth - 5
            iFillBarHeight = miInnerBulbHeight - 5
            oGraphic.FillEllipse(currentBrush, iFillBarX, iFillBarY, iFillBarWidth, iFillBarHeight)

            ' The shadow runs half the inner bulb height into the bulb, further than the main
            ' fill's quarter, so it stays hidden under the main bar and bulb.
            iBheight += CInt(miInnerBulbHeight / 2)
        End If

        If poInfo.ShowRoundedTip Then
            ''--- Fill Bar Shadow.
            iFillBarX = iBarX
            iFillBarY = CInt(iY0 + (iBarArchHeight / 2))
            iFillBarWidth = iBarWidth
            iFillBarHeight = iBheight

            oGraphic.FillRectangle(currentBrush, iFillBarX, iFillBarY, iFillBarWidth, iFillBarHeight)
        Else
            iFillBarX = iBarX
            iFillBarY = iY0 - 1
            iFillBarWidth = iBarWidth
            iFillBarHeight = iBheight

            oGraphic.FillRectangle(currentBrush, iFillBarX, iFillBarY, iFillBarWidth, iFillBarHeight)
        End If
        currentBrush.Dispose()
    End Sub

    ''----------------------------------------------------------------------------
    ''--- Sub Name: DrawMercuryMain
    ''--- Inputs:   poInfo As ThermoChartInfo
    ''---           oGraphic As Graphics: the image that the mercury is drawn on.
    ''--- Returns:  None
    ''--- Function: This routine handles the drawing of the mercury bar.
    ''----------------------------------------------------------------------------
    Private Sub DrawMercuryMain(ByVal poInfo As ThermoChartInfo, _
                                ByRef oGraphic As Graphics)
        Dim iBarWidth As Integer
        Dim iBarHeight As Integer
        Dim iBulbX As Integer
        Dim iBulbY As Integer
        Dim iBarArchHeight As Integer

        ''-----------------------------------
        Dim iY0 As Integer = miValueY

        Dim iBheight As Integer = miMinValueY - miValueY

        ''----------
        ''And figure where Y0 iis
        Dim iBaseCenterX As Integer = miThermoCenter
        '------------------------------------------------------

        Dim iFillBarX As Integer
        Dim iFillBarY As Integer
        Dim iFillBarWidth As Integer
        Dim iFillBarHeight As Integer

        ''--- Draw Bar
        Dim iBarX As Integer = CInt(iBaseCenterX - (miBarWidth / 2))

        ''--- Draw Bulb
        iBulbX = CInt(iBaseCenterX - (miInnerBulbWidth / 2))
        iBulbY = miMinValueY

        iBarWidth = miBarWidth
        iBarHeight = miBarHeight
        iBarArchHeight = miInnerBarArchHeight

        ''--- Clear out interim values
        iFillBarX = 0
        iFillBarY = 0
        iFillBarWidth = 0
        iFillBarHeight = 0


        Dim currentBrush As Brush = New SolidBrush(poInfo.MercuryColourSettings.Color)
        Dim currentBrush2 As Brush
        ' With one colour, currentBrush2 is the same brush object as currentBrush.
        If poInfo.MercuryColourSettings.ColourCount > 1 Then
            currentBrush2 = New SolidBrush(poInfo.MercuryColourSettings.Color2)
        Else
            currentBrush2 = currentBrush
        End If

        If poInfo.ShowRoundedTip And Not poInfo.ShowGradientOverRange Then
            ''--- Fill Upper Bar Arch
            iFillBarX = iBarX
            iFillBarY = iY0
            iFillBarWidth = iBarWidth
            iFillBarHeight = iBarArchHeight

            oGraphic.FillEllipse(currentBrush, iFillBarX, iFillBarY, iFillBarWidth, iFillBarHeight)
        End If

        If poInfo.ShowBulb Then
            ''--- Fill Bulb
            iFillBarX = iBulbX + 3
            iFillBarY = iBulbY + 3
            iFillBarWidth = miInnerBulbWidth - 5
            iFillBarHeight = miInnerBulbHeight - 5
            ' The bulb uses the second colour, which is the bottom end of the vertical
            ' Color-to-Color2 gradient, so bulb and bar bottom match.
            oGraphic.FillEllipse(currentBrush2, iFillBarX, iFillBarY, iFillBarWidth, iFillBarHeight)

            ' The bar is extended a quarter of the inner bulb height into the bulb so no gap
            ' shows between bar and bulb fill.
            iBheight += CInt(miInnerBulbHeight / 4)
            iBarHeight += CInt(miInnerBulbHeight / 4)
        End If

        If poInfo.MercuryColourSettings.ColourCount > 1 Then
            ' With a gradient over the range, the whole bar from miMaxValueY down is filled
            ' first and the part above miValueY is then painted over in the background colour,
            ' so each gradient colour stays fixed to a scale position instead of stretching
            ' with the value. The two fills must stay in this order.
            If poInfo.ShowGradientOverRange Then
                iFillBarX = iBarX
                iFillBarY = miMaxValueY
                iFillBarWidth = iBarWidth
                iFillBarHeight = iBarHeight

                ' The brush rectangle starts one pixel above the filled area and is one pixel
                ' taller. A GDI+ gradient brush repeats outside its rectangle, so covering the
                ' edge avoids a stray band of the opposite colour.
                Dim oGradientBrush2 As New LinearGradientBrush( _
                    New Rectangle(iBarX, iFillBarY - 1, iBarWidth, iBarHeight + 1), _
                    poInfo.MercuryColourSettings.Color, poInfo.MercuryColourSettings.Color2, _
                    LinearGradientMode.Vertical)

                oGraphic.FillRectangle(oGradientBrush2, iFillBarX, iFillBarY, _
                                       iFillBarWidth, iFillBarHeight)
                oGradientBrush2.Dispose()

                ''--- Fill above value off in Background Color
                iFillBarHeight = miValueY - iFillBarY

                currentBrush2.Dispose()
                currentBrush2 = New SolidBrush(poInfo.BackGroundSettings.Color)

                oGraphic.FillRectangle(currentBrush2, iFillBarX, iFillBarY, _
                                       iFillBarWidth, iFillBarHeight)
            Else
                Dim oGradientBrush As New LinearGradientBrush( _
                    New Rectangle(iBarX, iY0 - 1, iBarWidth, iBheight + 1), _
                    poInfo.MercuryColourSettings.Color, poInfo.MercuryColourSettings.Color2, _
                    LinearGradientMode.Vertical)

                iFillBarX = iBarX
                iFillBarWidth = iBarWidth
                If poInfo.ShowRoundedTip Then
                    ' With a rounded tip the rectangle starts at the arch midline so the
                    ' ellipse above supplies the round top, and it is shortened by half the
                    ' arch plus one.
                    iFillBarY = CInt(iY0 + (iBarArchHeight / 2))
                    iFillBarHeight = iBheight - CInt(iBarArchHeight / 2) - 1
                Else
                    iFillBarY = iY0
                    iFillBarHeight = iBheight
                End If

                oGraphic.FillRectangle(oGradientBrush, iFillBarX, iFillBarY, _
                                       iFillBarWidth, iFillBarHeight)
                oGradientBrush.Dispose()
            End If
        Else
            iFillBarX = iBarX
            iFillBarWidth = iBarWidth
            If poInfo.ShowRoundedTip Then
                iFillBarY = CInt(iY0 + (iBarArchHeight / 2))
                iFillBarHeight = iBheight - CInt(iBarArchHeight / 2) - 1
            Else
                iFillBarY = iY0
                iFillBarHeight = iBheight
            End If

            oGraphic.FillRectangle(currentBrush2, iFillBarX, iFillBarY, _
                                   iFillBarWidth, iFillBarHeight)
        End If
        ' With one colour both names hold the same brush, and a second Dispose does nothing.
        currentBrush.Dispose()
        currentBrush2.Dispose()

    End Sub

    ''----------------------------------------------------------------------------
    ''--- Function Name: DrawMercuryHiLite
    ''--- Inputs:   poInfo As ThermoChartInfo Thermometer's system of parameters.
    ''---           oGraphic As Graphics: The image the thermometer is being drawn on.
    ''--- Returns:  None
    ''--- Function: This routine draws the mercury hilight of the thermometer.
    ''----------------------------------------------------------------------------
    Private Sub DrawMercuryHiLite(ByVal poInfo As ThermoChartInfo, _
                                   ByRef oGraphic As Graphics, _
                                   ByRef dFillPercent As Decimal)
    End Sub

    ''----------------------------------------------------------------------------
    ''--- Sub Name: DisplayTitle
    ''--- Inputs:   poInfo As ThermoChartInfo The ThermoChartInfo object contains
    ''---                   all the parameters for the chart.
    ''---           oGraphic As Graphics: the thermometer chart image
    ''---           sText As String
    ''--- Returns:  None
    ''--- Function: This routine displays the the mercury chart's title.
    ''----------------------------------------------------------------------------
    Private Sub DisplayTitle(ByVal poInfo As ThermoChartInfo, _
                              ByRef oGraphic As Graphics, _
                              ByVal sText As String)
        ' An empty title draws nothing; DetermineShape also drops the title margin in that
        ' case.
        If sText.Length = 0 Then Exit Sub

        Dim iTextX As Integer, iTextY As Integer

        ''--- Creates a solid brush style with the color specified in poInfo object.
        Dim currentBrush As SolidBrush = New SolidBrush(poInfo.TitleFontSettings.Color)

        ''--- Find the font and size...
        Dim currentFont As Font = poInfo.TitleFontSettings.AsFont

        Dim oSizeF As New SizeF   'Textarea, Size, and location information.
        oSizeF = oGraphic.MeasureString(sText, currentFont)

        ' Centred on the image width, not on miThermoCenter, so CenterLineAdjust moves the
        ' thermometer but not the title.
        iTextX = CInt((miWidth / 2) - (oSizeF.Width / 2))
        iTextY = miMarginTop

        oGraphic.DrawString(sText, currentFont, currentBrush, iTextX, iTextY, StringFormat.GenericTypographic)
        currentBrush.Dispose()
        currentFont.Dispose()
    End Sub

    ''----------------------------------------------------------------------------
    ''--- Sub Name: DisplayCurrentValue
    ''--- Inputs:   poInfo As ThermoChartInfo Chart object contains PIs desired 
    ''                                       For the chart.
    ''---           oGraphic As Graphics:   the image of the chart.
    ''--- Returns:  None
    ''--- Function: This routine handles the display of the currant value.
    ''----------------------------------------------------------------------------
    Private Sub DisplayCurrentValue(ByVal poInfo As ThermoChartInfo, _
                                    ByRef oGraphic As Graphics)
        Dim iTextX As Integer, iTextY As Integer
        Dim sText As String = poInfo.CurrentValueToText

        ' Percent display: 0.456 becomes 45.6, and "{0:0\%}" shows "46%". The escaped % is a
        ' literal and does not multiply the value by 100 again.
        If poInfo.ShowValueAsPercent Then
            If poInfo.ValueFormat = ThermoChartInfo.ValueFormatType.UserDefined Then
                sText = poInfo.ValueToText( _
                    CDec(poInfo.CurrentPercent * 100.0), poInfo.ValueFormatString)
            Else
                sText = poInfo.ValueToText(CDec(poInfo.CurrentPercent * 100.0), "{0:0\%}")
            End If
        End If

        Dim currentBrush As SolidBrush = New SolidBrush(poInfo.ValueFontSettings.Color)

        Dim currentFont As Font = poInfo.ValueFontSettings.AsFont

        Dim oPen As Pen = moPen
        ' Marker lines use the third background colour only when three are set; otherwise they
        ' use the outline pen.
        If poInfo.BackGroundSettings.ColourCount > 2 Then
            oPen = New Pen(poInfo.BackGroundSettings.Color3)
        End If

        Dim oSizeF As New SizeF   'Textarea, Size, an location information.
        oSizeF = oGraphic.MeasureString(sText, currentFont)

        iTextX = miMarginLeft
        iTextY = CInt(miHeight - miMarginBottom - oSizeF.Height)

        ' The value label goes on the side opposite the scale: to the right of the bar when
        ' the scale is on the left or hidden, and to the left when the scale is on the right.
        Select Case poInfo.ScaleLocation
            Case ThermoChartInfo.ScaleLocationType.None, _
                 ThermoChartInfo.ScaleLocationType.Left

                ''--- Place the Marker to the right of the bar.
                iTextX = CInt(miThermoCenter + miOuterBarWidth / 2 + miMarkerMargin)

                oGraphic.DrawLine(oPen, iTextX, miValueY, _
                                iTextX + miMinorMarkerWidth, miValueY)

                iTextX = iTextX + miMinorMarkerWidth + miMarkerMargin
                iTextY = CInt(miValueY - oSizeF.Height / 2)
                oGraphic.DrawString(sText, currentFont, currentBrush, _
                                        iTextX, iTextY, StringFormat.GenericTypographic)
            Case ThermoChartInfo.ScaleLocationType.Right

                ''--- Place the Marker to the left of the bar.
                iTextX = CInt(miThermoCenter - miOuterBarWidth / 2 - miMarkerMargin)

                oGraphic.DrawLine(oPen, iTextX - miMinorMarkerWidth, miValueY, _
                                iTextX, miValueY)

                ' On the left side the text is placed to end at the marker by subtracting its
                ' measured width.
                iTextX = iTextX - miMajorMarkerWidth - CInt(oSizeF.Width)
                iTextY = CInt(miValueY - oSizeF.Height / 2)
                oGraphic.DrawString(sText, currentFont, currentBrush, _
                                        iTextX, iTextY, StringFormat.GenericTypographic)
        End Select
        currentBrush.Dispose()
        currentFont.Dispose()
    End Sub

    ''----------------------------------------------------------------------------
    ''--- Sub Name: DisplayScale
    ''--- Inputs:   poInfo As ThermoChartInfo Chart object contains PIs desired 
    ''                                       For the chart.
    ''---           oGraphic As Graphics: the image of the chart.
    ''--- Returns:  None
    ''--- Function: This routine displays the scale marks
    ''--- Calls:    ShowAxisText()
    ''----------------------------------------------------------------------------
    Private Sub DisplayScale(ByVal poInfo As ThermoChartInfo, _
                             ByRef oGraphic As Graphics)
        ' Without major markers there is no scale either, as a negative count already draws none.
        If poInfo.ScaleLocation = ThermoChartInfo.ScaleLocationType.None Or poInfo.MajorMarkerCount < 1 Then
            ''->> No scale to show
            Exit Sub
        End If

        Dim dCurrValue As Decimal
        Dim dActualValue As Decimal
        Dim dMaxValue As Decimal
        Dim dMinValue As Decimal
        Dim dTickChange As Decimal
        Dim dMinorTickChange As Decimal
        Dim dValueChange As Decimal
        Dim iMajorTicks As Integer
        Dim iMinorTicks As Integer
        Dim iScaleStyle As ThermoChartInfo.ValueFormatType

        Dim iScaleTickLeft As Integer
        Dim iMinorScaleTickLeft As Integer
        Dim iScaleTextLeft As Integer
        Dim iScaleTickRight As Integer
        Dim iMinorScaleTickRight As Integer
        Dim iScaleTextRight As Integer

        ''--- Setup variables with the parameters specified for us to use
        dMinValue = poInfo.MinValue
        dMaxValue = poInfo.MaxValue
        iMajorTicks = poInfo.MajorMarkerCount
        iMinorTicks = poInfo.MinorMarkerCount
        iScaleStyle = poInfo.ValueFormat


        ''--- Figure out our tick and value distances
        iScaleTickLeft = CInt(miThermoCenter - (miOuterBarWidth / 2) - miMajorMarkerWidth)
        iMinorScaleTickLeft = CInt(miThermoCenter - (miOuterBarWidth / 2) - miMinorMarkerWidth)
        iScaleTextLeft = CInt(miThermoCenter - (miOuterBarWidth / 2) - miMarkerMargin)
        iScaleTickRight = CInt(miThermoCenter + (miOuterBarWidth / 2) + miMajorMarkerWidth)
        iMinorScaleTickRight = CInt(miThermoCenter + (miOuterBarWidth / 2) + miMinorMarkerWidth)
        iScaleTextRight = CInt(miThermoCenter + (miOuterBarWidth / 2) + miMarkerMargin)

        ' Pixels per major tick. A bar from 90 to 345 with 5 major ticks gives 51 px, and 4
        ' minor ticks give 51 / 5 = 10.2 px apart. MajorMarkerCount is at least 1 here, as zero
        ' would make this division throw.
        dTickChange = CDec((miMinValueY - miMaxValueY) / iMajorTicks)
        dMinorTickChange = dTickChange / (iMinorTicks + 1)

        ' Value per major tick: min 0, max 1000 and 5 ticks give 200, so labels read 1000,
        ' 800, down to 0.
        dValueChange = (dMaxValue - dMinValue) / iMajorTicks

        ''Figure out our starting place
        dCurrValue = CDec(miMaxValueY)

        Dim iCurrY As Integer
        Dim iMinorLoop As Integer
        Dim iLoop As Integer

        '----------------------------------------------------------------------------------------------------------
        Dim currentPen As Pen = moPen
        If poInfo.BackGroundSettings.ColourCount > 2 Then
            currentPen = New Pen(poInfo.BackGroundSettings.Color3)
        End If
        '----------------------------------------------------------------------------------------------------------
        '________________________________________________________________________________________________________
        For iLoop = 0 To iMajorTicks
            ' Convert.ToInt32 on a Decimal rounds halves to even, so 141.5 becomes 142 and
            ' 142.5 also becomes 142.
            iCurrY = System.Convert.ToInt32(dCurrValue)

            dActualValue = dMaxValue - (dValueChange * iLoop)
            Select Case poInfo.ScaleLocation
                Case ThermoChartInfo.ScaleLocationType.Left
                    ' At the top value with a rounded tip, the major tick is raised one pixel
                    ' and runs in to within miMarkerMargin of the centre line, across the tip.
                    ' At iLoop 0 the value equals MaxValue exactly.
                    If poInfo.ShowRoundedTip And dActualValue = poInfo.MaxValue Then
                        oGraphic.DrawLine(moPen, iScaleTickLeft, iCurrY - 1, _
                                                 (miThermoCenter - miMarkerMargin), iCurrY - 1)
                    Else
                        oGraphic.DrawLine(moPen, iScaleTickLeft, iCurrY, _
                                               iScaleTextLeft, iCurrY)
                    End If
                    ShowAxisText(poInfo, oGraphic, dActualValue, iScaleTickLeft, iCurrY)

                    '________________________________________________________________________________________________________
                    If iLoop < iMajorTicks Then
                        For iMinorLoop = 1 To iMinorTicks
                            oGraphic.DrawLine(currentPen, _
                                              iMinorScaleTickLeft, _
                                              System.Convert.ToSingle(iCurrY + (dMinorTickChange * iMinorLoop)), _
                                              iScaleTextLeft, _
                                              System.Convert.ToSingle(iCurrY + (dMinorTickChange * iMinorLoop)))
                        Next
                    End If

                Case ThermoChartInfo.ScaleLocationType.Right
                    If poInfo.ShowRoundedTip And dActualValue = poInfo.MaxValue Then
                        oGraphic.DrawLine(moPen, (miThermoCenter + miMarkerMargin), iCurrY - 1, _
                                                      iScaleTickRight, iCurrY - 1)
                    Else
                        oGraphic.DrawLine(moPen, iScaleTextRight, iCurrY, _
                                               iScaleTickRight, iCurrY)
                    End If

                    ShowAxisText(poInfo, oGraphic, dActualValue, iScaleTickRight, iCurrY)

                    If iLoop < iMajorTicks Then
                        For iMinorLoop = 1 To iMinorTicks
                            oGraphic.DrawLine(currentPen, _
                                              iScaleTextRight, _
                                              System.Convert.ToSingle(iCurrY + (dMinorTickChange * iMinorLoop)), _
                                              iMinorScaleTickRight, _
                                              System.Convert.ToSingle(iCurrY + (dMinorTickChange * iMinorLoop)))
                        Next
                    End If
            End Select

            dCurrValue = dCurrValue + dTickChange
        Next

    End Sub

    ''----------------------------------------------------------------------------
    ''--- Sub Name: ShowAxisText
    ''--- Inputs:   poInfo As ThermoChartInfo Chart object contains PIs desired 
    ''                                       For the chart.
    ''---           oGraphic As Graphics: the image of the chart.
    ''---           dValue As Decimal: the value to be displayed.
    ''---           iXRightPos As Integer: x coordinate for text placment. 
    ''---           iYCenter As Integer: y coordinate for text placment. 
    ''--- Returns:  None
    ''--- Function: This routine handles the display of the text for the scale. iXRightPos
    ''                   and iYCenter specify where the text will be displayed within the
    ''                   chart.
    ''----------------------------------------------------------------------------
    Private Sub ShowAxisText(ByVal poInfo As ThermoChartInfo, _
                              ByRef oGraphic As Graphics, _
                              ByRef dValue As Decimal, _
                              ByRef iXRightPos As Integer, ByRef iYCenter As Integer)
        Dim iTextX As Integer, iTextY As Integer
        ' The scale uses ScaleFormatString, separate from the value label's format.
        Dim sText As String = poInfo.ValueToText(dValue, poInfo.ScaleFormatString)

        Dim currentBrush As SolidBrush = New SolidBrush(poInfo.ScaleFontSettings.Color)
        Dim currentFont As Font = poInfo.ScaleFontSettings.AsFont

        Dim oSizeF As New SizeF   'Textarea, Size, an location information.
        ' The size is measured on the trimmed text, but the untrimmed text is drawn. On the
        ' right a leading space is added after measuring to push the label off the tick.
        oSizeF = oGraphic.MeasureString(sText.Trim, currentFont)

        ' On the left the label's right edge sits at the outer end of the major tick.
        iTextX = CInt(iXRightPos - oSizeF.Width)

        If poInfo.ScaleLocation = ThermoChartInfo.ScaleLocationType.Right Then
            iTextX = iXRightPos

            ''--- Add a blank space to seperate the text from the scale line.
            sText = " " & sText
        End If
        iTextY = CInt(iYCenter - oSizeF.Height / 2)

        oGraphic.DrawString(sText, currentFont, currentBrush, iTextX, iTextY, StringFormat.GenericTypographic)
        currentBrush.Dispose()
        currentFont.Dispose()

    End Sub

End Class

#End Region

#Region " ThermoChartController Class "

''' <summary>
''' Exports the module's settings as XML and imports them back.
''' </summary>
Public Class ThermoChartController

    Implements DotNetNuke.Entities.Modules.IPortable

    ''------------------------------------------------------------------
    ''--- ExportModule for ThermoChart
    ''------------------------------------------------------------------
    Public Function ExportModule(ByVal ModuleID As Integer) As String Implements DotNetNuke.Entities.Modules.IPortable.ExportModule
        Dim sReturnString As String
        Dim objModule As ModuleController = New ModuleController
        Dim objCollection As IDictionaryEnumerator = objModule.GetModuleSettings(ModuleID).GetEnumerator

        ' Settings are copied into a SortedList so the export lists keys in a fixed, sorted
        ' order.
        Dim objSortedList As New SortedList
        Do While (objCollection.MoveNext())
            objSortedList.Add(objCollection.Key, objCollection.Value)
        Loop

        sReturnString = "<ThermoChart>"

        objCollection = objSortedList.GetEnumerator()

        Do While (objCollection.MoveNext())
            ' Keys become element names as they are and only values are encoded, so each key
            ' must be a valid XML element name for the output to parse.
            sReturnString &= "<" & objCollection.Key & ">"
            sReturnString += XmlUtils.XMLEncode(CStr(objCollection.Value))
            sReturnString &= "</" & objCollection.Key & ">"
        Loop

        sReturnString += "</ThermoChart>"

        Return sReturnString
    End Function

    ''------------------------------------------------------------------
    ''--- ImportModule for ThermoChart
    ''------------------------------------------------------------------
    Public Sub ImportModule(ByVal ModuleID As Integer, ByVal Content As String, ByVal Version As String, ByVal UserID As Integer) Implements DotNetNuke.Entities.Modules.IPortable.ImportModule
        Dim iSetting As Integer
        Dim objModule As ModuleController = New ModuleController
        Dim xmlThermoSetting As XmlNode
        Dim xmlThermoSettings As XmlNode = Globals.GetContent(Content, "ThermoChart")
        ' Each child element is stored as a setting named after the element with its inner
        ' text. Settings absent from the XML are left as they are.
        If xmlThermoSettings.HasChildNodes Then
            For iSetting = 0 To xmlThermoSettings.ChildNodes.Count - 1
                xmlThermoSetting = xmlThermoSettings.ChildNodes(iSetting)
                Dim sKey As String = xmlThermoSetting.Name
                Dim sValue As String = xmlThermoSetting.InnerText
                objModule.UpdateModuleSetting(ModuleID, sKey, sValue)
            Next
        End If
    End Sub

End Class

#End Region
