''' <summary>
''' Each test stores values with the module's setters, opens the main window as the program's start
''' does, checks that its controls show them, changes the controls, clicks Save and reads the new
''' values back.
''' </summary>
Public Class MainFormTests
    ''' <summary>
    ''' Inheriting the generated application class makes its protected OnCreateMainForm callable. A
    ''' test can then build the main window as the program's start does, without running the
    ''' application's message loop.
    ''' </summary>
    Private Class Start
        Inherits Global.IdleTimeEdit.My.MyApplication

        Public Shared Function OpenMainForm() As MainForm
            Dim application As New Start
            application.OnCreateMainForm()
            ' Show raises Load, which fills the controls from the stored settings. It also makes
            ' SaveButton visible, which PerformClick needs before it will raise Click.
            application.MainForm.Show()
            Return application.MainForm
        End Function
    End Class

    <Fact>
    Public Sub BubblesPageShowsAndSavesItsSettings()
        ' Each setting gets a value different from the others and from the one saved later, so a
        ' box wired to the wrong getter or setter fails an assertion.
        BubbleShadow(True) : BubbleMetal(False) : BubbleTransparentBackround(True) : BubblesMultiMon(False)
        BubbleSetColorSpeed(7) : BubbleMaxBubbles(8) : BubbleSize(9)
        Using form = Start.OpenMainForm()
            Assert.True(form.BubbleShadowBox.Checked)
            Assert.False(form.BubbleMetalBox.Checked)
            Assert.True(form.BubbleTransBackBox.Checked)
            Assert.False(form.BubbleMultiMonBox.Checked)
            ' NumericUpDown.Value is a Decimal, so the expected numbers are Decimal literals and
            ' Assert.Equal compares like types.
            Assert.Equal(7D, form.BubbleColorSpeedBox.Value)
            Assert.Equal(8D, form.MaxBubblesBox.Value)
            Assert.Equal(9D, form.BubbleSizeBox.Value)
            form.BubbleShadowBox.Checked = False
            form.BubbleMetalBox.Checked = True
            form.BubbleTransBackBox.Checked = False
            form.BubbleMultiMonBox.Checked = True
            form.BubbleColorSpeedBox.Value = 17
            form.MaxBubblesBox.Value = 18
            form.BubbleSizeBox.Value = 19
            ' Save must run inside the Using block, before the form is disposed. The assertions
            ' after End Using read back what the setters stored.
            form.SaveButton.PerformClick()
        End Using
        Assert.False(IsBubbleShadowEnabled())
        Assert.True(IsBubbleMetalEnabled())
        Assert.False(IsBubbleTransBack())
        Assert.True(IsBubblesMultiMon())
        Assert.Equal(17, GetBubbleColorSpeed())
        Assert.Equal(18, GetMaxBubbles())
        Assert.Equal(19, GetBubbleSize())
    End Sub

    <Fact>
    Public Sub AuroraPageShowsAndSavesItsSettings()
        AuroraAmplitude(11) : AuroraMultiMon(False) : AuroraSpeed(12) : AuroraDoubleLayered(True)
        ' Dim_v here and Bright later are different members, so the Load check and the Save check
        ' each prove that the selection changed.
        AuroraSetBrightness(AuroraBrightnesslist.Dim_v)
        Using form = Start.OpenMainForm()
            Assert.Equal(11D, form.AuroraAmplitudeBox.Value)
            Assert.False(form.AuroraMultiMonBox.Checked)
            Assert.Equal(12D, form.AuroraSpeedBox.Value)
            Assert.True(form.AuroraDoubleLayeredBox.Checked)
            Assert.Equal(AuroraBrightnesslist.Dim_v, form.AuroraBrightnessBox.SelectedItem)
            form.AuroraAmplitudeBox.Value = 21
            form.AuroraMultiMonBox.Checked = True
            form.AuroraSpeedBox.Value = 22
            form.AuroraDoubleLayeredBox.Checked = False
            form.AuroraBrightnessBox.SelectedItem = AuroraBrightnesslist.Bright
            form.SaveButton.PerformClick()
        End Using
        Assert.Equal(21, GetAuroraAmplitude())
        ' Registry.GetValue returns a boxed Integer only for a DWORD value. This checks that the
        ' box's Decimal was saved as a 32-bit number, not as a string or a QWORD.
        Assert.IsType(Of Integer)(Registry.GetValue(AuroraKey, "Amplitude", Nothing))
        Assert.True(IsAuroraMultiMon())
        Assert.Equal(22, GetAuroraSpeed())
        Assert.False(IsAuroraDoubleLayeredEnabled())
        Assert.Equal(AuroraBrightnesslist.Bright, AuroraGetBrightness())
    End Sub

    <Fact>
    Public Sub MystifyPageShowsAndSavesItsSettings()
        MystifyLineWidth(3) : MystifyNumLines(4)
        Using form = Start.OpenMainForm()
            Assert.Equal(3D, form.MystifyLineWidthBox.Value)
            Assert.Equal(4D, form.MystifyNumLinesBox.Value)
            form.MystifyLineWidthBox.Value = 13
            form.MystifyNumLinesBox.Value = 14
            form.SaveButton.PerformClick()
        End Using
        Assert.Equal(13, MystifyGetLineWidth())
        Assert.Equal(14, MystifyGetnumLines())
    End Sub

    <Fact>
    Public Sub RibbonsPageShowsAndSavesItsSettings()
        ' Blur starts ticked and spanning starts unticked, and both flip before Save, so each flag
        ' is checked in both directions.
        RibbonWidth(5) : RibbonNum(6) : RibbonBlur(True) : RibbonMultiMon(False)
        Using form = Start.OpenMainForm()
            Assert.Equal(5D, form.RibbonWidthBox.Value)
            Assert.Equal(6D, form.RibbonNumBox.Value)
            Assert.True(form.RibbonBlurBox.Checked)
            Assert.False(form.RibbonMultiMonBox.Checked)
            form.RibbonWidthBox.Value = 15
            form.RibbonNumBox.Value = 16
            form.RibbonBlurBox.Checked = False
            form.RibbonMultiMonBox.Checked = True
            form.SaveButton.PerformClick()
        End Using
        Assert.Equal(15, RibbonGetWidth())
        Assert.Equal(16, RibbonGetNum())
        Assert.False(IsRibbonBlurEnabled())
        Assert.True(IsRibbonMultiMon())
    End Sub
End Class
