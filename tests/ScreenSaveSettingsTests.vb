<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' These tests write straight to the registry values the getters read. The assembly attribute runs
''' them one at a time because they all share those values.
''' </summary>
Public Class ScreenSaveSettingsTests
    <Fact>
    Public Sub FlagsReadTrueOnlyForAStoredOne()
        ' AddressOf has no type of its own, so the first tuple's CType fixes the array's element
        ' type, and the later AddressOf entries convert to Func(Of Boolean).
        Dim flags = {(BubbleKey, "ShowShadows", CType(AddressOf IsBubbleShadowEnabled, Func(Of Boolean))),
                     (BubbleKey, "ShowBubbles", AddressOf IsBubbleTransBack),
                     (BubbleKey, "SpanMultiMon", AddressOf IsBubblesMultiMon),
                     (AuroraKey, "SpanMultiMon", AddressOf IsAuroraMultiMon),
                     (RibbonKey, "Blur", AddressOf IsRibbonBlurEnabled),
                     (RibbonKey, "SpanMultiMon", AddressOf IsRibbonMultiMon)}
        For Each flag In flags
            ' An Integer is stored as a DWORD. A 1 reads True and a 2 reads False, which shows
            ' each flag checks for exactly 1 rather than any nonzero number. The value name is
            ' passed as the failure message.
            Registry.SetValue(flag.Item1, flag.Item2, 1)
            Assert.True(flag.Item3(), flag.Item2)
            Registry.SetValue(flag.Item1, flag.Item2, 2)
            Assert.False(flag.Item3(), flag.Item2)
        Next
    End Sub

    <Fact>
    Public Sub MetalIsStoredAsMaterialGlassInverted()
        BubbleMetal(True)
        Assert.Equal(0, Registry.GetValue(BubbleKey, "MaterialGlass", Nothing))
        Assert.True(IsBubbleMetalEnabled())
        BubbleMetal(False)
        Assert.Equal(1, Registry.GetValue(BubbleKey, "MaterialGlass", Nothing))
        Assert.False(IsBubbleMetalEnabled())
    End Sub

    <Fact>
    Public Sub DoubleLayeredWritesTwoOrZeroAndReadsOnlyTwo()
        AuroraDoubleLayered(True)
        Assert.Equal(2, Registry.GetValue(AuroraKey, "NumLayers", Nothing))
        AuroraDoubleLayered(False)
        Assert.Equal(0, Registry.GetValue(AuroraKey, "NumLayers", Nothing))
        Registry.SetValue(AuroraKey, "NumLayers", 1)
        Assert.False(IsAuroraDoubleLayeredEnabled())
    End Sub

    <Fact>
    Public Sub BrightnessWritesTheMemberValueOrZero()
        For Each level In {AuroraBrightnesslist.Bright, AuroraBrightnesslist.Dim_v, AuroraBrightnesslist.Cool}
            AuroraSetBrightness(level)
            Assert.Equal(CInt(level), AuroraGetBrightness())
        Next
        ' 5 is not a member of the enum, so the setter stores 0 and reading it back gives 0.
        AuroraSetBrightness(CType(5, AuroraBrightnesslist))
        Assert.Equal(0, AuroraGetBrightness())
    End Sub

    <Fact>
    Public Sub AmplitudeAboveIntegerMaxValueOverflows()
        Assert.Throws(Of OverflowException)(Sub() AuroraAmplitude(CLng(Integer.MaxValue) + 1))
        ' The QWord kind is given because SetValue would otherwise store a Long as a string. With
        ' it, the getter reads a 64-bit number, here 2147483648, one past Integer.MaxValue.
        Registry.SetValue(AuroraKey, "Amplitude", CLng(Integer.MaxValue) + 1, RegistryValueKind.QWord)
        Assert.Throws(Of OverflowException)(Function() GetAuroraAmplitude())
    End Sub
End Class
