''' <summary>
''' Reads and writes per-user settings for four screen savers as named values under their own keys
''' in the current user's registry hive, with one setter and one getter per value. Each setter calls
''' Registry.SetValue directly, which creates the key if it is absent, and on/off settings are
''' stored as the numbers 0 or 1 unless noted below. Each getter calls Registry.GetValue with a
''' fallback that is returned when the value name is missing. It then relies on late-bound
''' conversion of the returned Object, either comparing it with a number or returning it as Integer.
''' No state is held between calls, so setters and getters can be called in any order.
''' </summary>
Module ScreenSaveSettings
    ''' <summary>
    ''' Each constant is a full path beginning with the hive name, which is the form the
    ''' My.Computer.Registry string overloads parse to pick the root key.
    ''' </summary>
    Public Const AuroraKey As String = "HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Screensavers\Aurora" 'aurora values go here.
    Public Const MystKey As String = "HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Screensavers\Mystify" 'Mystify values go here.
    Public Const RibbonKey As String = "HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Screensavers\Ribbons" 'ribbon values go here.
    Public Const BubbleKey As String = "HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Screensavers\Bubbles" 'bubble values go here.

#Region "Beta_Bubble_Settings"
    ''' <summary>
    ''' Passing the literal 1 or 0 as an Integer makes SetValue store a DWORD, which the getter
    ''' below compares with 1.
    ''' </summary>
    Public Sub BubbleShadow(ByVal enableshadows As Boolean)
        If enableshadows Then
            My.Computer.Registry.SetValue(BubbleKey, "ShowShadows", 1)
        Else
            My.Computer.Registry.SetValue(BubbleKey, "ShowShadows", 0)
        End If
    End Sub

    ''' <summary>
    ''' The fallback 1 means a missing ShowShadows value reads as enabled, and any stored number
    ''' other than 1 reads as disabled. If the Bubbles key itself does not exist, GetValue returns
    ''' Nothing instead of the fallback; Nothing compares as 0, so the result is False.
    ''' </summary>
    Public Function IsBubbleShadowEnabled() As Boolean
        If My.Computer.Registry.GetValue(BubbleKey, "ShowShadows", 1) = 1 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' The stored value is inverted: enabling metal writes MaterialGlass as 0, and disabling it
    ''' writes 1.
    ''' </summary>
    Public Sub BubbleMetal(ByVal EnableMetal As Boolean)
        If EnableMetal Then
            My.Computer.Registry.SetValue(BubbleKey, "MaterialGlass", 0)
        Else
            My.Computer.Registry.SetValue(BubbleKey, "MaterialGlass", 1)
        End If
    End Sub

    ''' <summary>
    ''' Follows the inversion in BubbleMetal, and the fallback 0 means a missing MaterialGlass value
    ''' reads as metal enabled.
    ''' </summary>
    Public Function IsBubbleMetalEnabled() As Boolean
        If My.Computer.Registry.GetValue(BubbleKey, "MaterialGlass", 0) = 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Sub BubbleTransparentBackround(ByVal enabletback As Boolean)
        If enabletback Then
            My.Computer.Registry.SetValue(BubbleKey, "ShowBubbles", 1)
        Else
            My.Computer.Registry.SetValue(BubbleKey, "ShowBubbles", 0)
        End If
    End Sub
    ''' <summary>
    ''' Follows the same pattern as the shadow getter: a missing ShowBubbles reads as True, and only
    ''' a stored 1 counts as set.
    ''' </summary>
    Public Function IsBubbleTransBack() As Boolean
        If My.Computer.Registry.GetValue(BubbleKey, "ShowBubbles", 1) = 1 Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Sub BubbleSetColorSpeed(ByVal speed As Integer)
        My.Computer.Registry.SetValue(BubbleKey, "TurbulenceNumOctaves", speed)
    End Sub
    Public Function GetBubbleColorSpeed() As Integer
        ' The Object from GetValue is converted to Integer on return, so a stored value that
        ' cannot convert throws InvalidCastException; 50 is returned when TurbulenceNumOctaves is
        ' missing.
        Return My.Computer.Registry.GetValue(BubbleKey, "TurbulenceNumOctaves", 50)
    End Function
    Public Sub BubbleMaxBubbles(ByVal Max As Integer)
        My.Computer.Registry.SetValue(BubbleKey, "SphereDensity", Max)
    End Sub
    Public Function GetMaxBubbles() As Integer
        ' The fallback 1500000000 is returned unchanged when SphereDensity is missing, and neither
        ' this getter nor its setter checks the range.
        Return My.Computer.Registry.GetValue(BubbleKey, "SphereDensity", 1500000000)
    End Function
    Public Sub BubbleSize(ByVal size As Integer)
        My.Computer.Registry.SetValue(BubbleKey, "Radius", size)
    End Sub
    Public Function GetBubbleSize() As Integer
        Return My.Computer.Registry.GetValue(BubbleKey, "Radius", 1120004800)
    End Function
    Public Sub BubblesMultiMon(ByVal enabled As Boolean)
        If enabled Then
            My.Computer.Registry.SetValue(BubbleKey, "SpanMultiMon", 1)
        Else
            My.Computer.Registry.SetValue(BubbleKey, "SpanMultiMon", 0)
        End If
    End Sub
    Public Function IsBubblesMultiMon() As Boolean
        If My.Computer.Registry.GetValue(BubbleKey, "SpanMultiMon", 1) = 1 Then
            Return True
        Else
            Return False
        End If
    End Function
#End Region

#Region "Aurora_Settings"
    ''' <summary>
    ''' The Long argument is narrowed to Integer and stored as a DWORD like the other numbers, so a
    ''' value above 2,147,483,647 throws OverflowException.
    ''' </summary>
    Public Sub AuroraAmplitude(ByVal newamp As Long)
        My.Computer.Registry.SetValue(AuroraKey, "Amplitude", CInt(newamp))
    End Sub
    Public Function GetAuroraAmplitude() As Integer
        Return My.Computer.Registry.GetValue(AuroraKey, "Amplitude", 1000000000)
    End Function

    ''' <summary>
    ''' Uses the same SpanMultiMon name as the bubble and ribbon settings but under the Aurora key,
    ''' so each screen saver keeps its own flag.
    ''' </summary>
    Public Sub AuroraMultiMon(ByVal enabled As Boolean)
        If enabled Then
            My.Computer.Registry.SetValue(AuroraKey, "SpanMultiMon", 1)
        Else
            My.Computer.Registry.SetValue(AuroraKey, "SpanMultiMon", 0)
        End If
    End Sub
    Public Function IsAuroraMultiMon() As Boolean
        If My.Computer.Registry.GetValue(AuroraKey, "SpanMultiMon", 1) = 1 Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Sub AuroraSpeed(ByVal speed As Integer)
        My.Computer.Registry.SetValue(AuroraKey, "Speed", speed)
    End Sub
    Public Function GetAuroraSpeed() As Integer
        Return My.Computer.Registry.GetValue(AuroraKey, "Speed", 1200000000)
    End Function

    Public Sub AuroraDoubleLayered(ByVal enabled As Boolean)
        If enabled Then
            My.Computer.Registry.SetValue(AuroraKey, "NumLayers", 2)
        Else
            My.Computer.Registry.SetValue(AuroraKey, "NumLayers", 0)
        End If
    End Sub
    Public Function IsAuroraDoubleLayeredEnabled() As Boolean
        ' Only exactly 2 reads as double-layered, so both the fallback 1 and the 0 written by
        ' AuroraDoubleLayered(False) read as False.
        If My.Computer.Registry.GetValue(AuroraKey, "NumLayers", 1) = 2 Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Member values are the raw numbers written to Brightness, and Cool also serves as the
    ''' getter's fallback.
    ''' </summary>
    Enum AuroraBrightnesslist
        Bright = 1050000000
        Dim_v = 1000000000
        Cool = 1020000000
    End Enum
    '1020000000 is default.
    Public Sub AuroraSetBrightness(ByVal blevel As AuroraBrightnesslist)
        ' Starts at 0 and keeps that value if blevel matches none of the three members, for
        ' example CType(5, AuroraBrightnesslist), and then 0 is what gets written.
        Dim newbrightness As Integer
        ' Each branch assigns the member's own numeric value, so Bright writes 1050000000 and
        ' Dim_v writes 1000000000.
        If blevel = AuroraBrightnesslist.Bright Then
            newbrightness = AuroraBrightnesslist.Bright
        ElseIf blevel = AuroraBrightnesslist.Dim_v Then
            newbrightness = AuroraBrightnesslist.Dim_v
        ElseIf blevel = AuroraBrightnesslist.Cool Then
            newbrightness = AuroraBrightnesslist.Cool
        End If
        My.Computer.Registry.SetValue(AuroraKey, "Brightness", newbrightness)
    End Sub
    Public Function AuroraGetBrightness() As Integer
        ' When Brightness is missing, the enum fallback comes back boxed and is returned as the
        ' Integer 1020000000; the result is not mapped back to the enum.
        Return My.Computer.Registry.GetValue(AuroraKey, "Brightness", AuroraBrightnesslist.Cool)
    End Function

#End Region

#Region "Mystify_Settings"
    ''' <summary>
    ''' The width is written as given with no range check; the getter returns 1050000000 when
    ''' LineWidth is missing.
    ''' </summary>
    Public Sub MystifyLineWidth(ByVal width As Integer)
        My.Computer.Registry.SetValue(MystKey, "LineWidth", width)
    End Sub
    Public Function MystifyGetLineWidth() As Integer
        Return My.Computer.Registry.GetValue(MystKey, "LineWidth", 1050000000)
    End Function
    Public Sub MystifyNumLines(ByVal numberoflines As Integer)
        My.Computer.Registry.SetValue(MystKey, "NumLines", numberoflines)
    End Sub
    Public Function MystifyGetnumLines() As Integer
        ' Returns 10 when NumLines is missing.
        Return My.Computer.Registry.GetValue(MystKey, "NumLines", 10)
    End Function
#End Region

#Region "Ribbon_Settings"
    Public Sub RibbonWidth(ByVal rwidth As Integer)
        My.Computer.Registry.SetValue(RibbonKey, "RibbonWidth", rwidth)
    End Sub
    Public Function RibbonGetWidth() As Integer
        Return My.Computer.Registry.GetValue(RibbonKey, "RibbonWidth", 1000000000)
    End Function
    ''' <summary>
    ''' The ribbon count is stored as a DWORD under NumRibbons, and the getter falls back to 50.
    ''' </summary>
    Public Sub RibbonNum(ByVal num As Integer)
        My.Computer.Registry.SetValue(RibbonKey, "NumRibbons", num)
    End Sub
    Public Function RibbonGetNum() As Integer
        Return My.Computer.Registry.GetValue(RibbonKey, "NumRibbons", 50)
    End Function
    Public Sub RibbonBlur(ByVal enabled As Boolean)
        If enabled Then
            My.Computer.Registry.SetValue(RibbonKey, "Blur", 1)
        Else
            My.Computer.Registry.SetValue(RibbonKey, "Blur", 0)
        End If
    End Sub
    Public Function IsRibbonBlurEnabled() As Boolean
        ' A missing Blur value reads as enabled, and only a stored 1 reads as True.
        If My.Computer.Registry.GetValue(RibbonKey, "Blur", 1) = 1 Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Sub RibbonMultiMon(ByVal enabled As Boolean)
        If enabled Then
            My.Computer.Registry.SetValue(RibbonKey, "SpanMultiMon", 1)
        Else
            My.Computer.Registry.SetValue(RibbonKey, "SpanMultiMon", 0)
        End If
    End Sub
    ''' <summary>
    ''' Uses the same 1/0 convention and fallback 1 as the Bubbles and Aurora multi-monitor getters,
    ''' so each of the three reads True when its SpanMultiMon value is missing.
    ''' </summary>
    Public Function IsRibbonMultiMon() As Boolean
        If My.Computer.Registry.GetValue(RibbonKey, "SpanMultiMon", 1) = 1 Then
            Return True
        Else
            Return False
        End If
    End Function
#End Region

End Module
