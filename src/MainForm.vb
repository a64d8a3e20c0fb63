''' <summary>
''' The main window: one tab page per screensaver, a control per setting of ScreenSaveSettings.
''' Load shows what each getter reads; Save hands each control's value to its setter.
''' </summary>
Public Class MainForm
    Inherits Form

    ''' <summary>
    ''' Each control is Friend so MainFormTests can set and read it directly; Load fills every one
    ''' from a getter and Save passes every one to a setter, changed or not.
    ''' </summary>
    Friend ReadOnly BubbleShadowBox As New CheckBox With {.Text = "Shadows", .AutoSize = True}
    ''' <summary>
    ''' Ticked means metal, but the settings store it inverted: MaterialGlass 0 for metal and 1 for
    ''' glass.
    ''' </summary>
    Friend ReadOnly BubbleMetalBox As New CheckBox With {.Text = "Metal (not glass)", .AutoSize = True}
    ''' <summary>
    ''' IsBubbleTransBack reads the ShowBubbles value and returns True only for a stored 1; any
    ''' other number leaves this unticked.
    ''' </summary>
    Friend ReadOnly BubbleTransBackBox As New CheckBox With {.Text = "Transparent background", .AutoSize = True}
    Friend ReadOnly BubbleMultiMonBox As New CheckBox With {.Text = "Span monitors", .AutoSize = True}
    Friend ReadOnly BubbleColorSpeedBox As NumericUpDown = NewNumberBox()
    Friend ReadOnly MaxBubblesBox As NumericUpDown = NewNumberBox()
    Friend ReadOnly BubbleSizeBox As NumericUpDown = NewNumberBox()

    Friend ReadOnly AuroraAmplitudeBox As NumericUpDown = NewNumberBox()
    Friend ReadOnly AuroraMultiMonBox As New CheckBox With {.Text = "Span monitors", .AutoSize = True}
    Friend ReadOnly AuroraSpeedBox As NumericUpDown = NewNumberBox()
    ''' <summary>
    ''' Saved as NumLayers 2 when ticked and 0 when not; on load only a stored 2 ticks it, so a
    ''' stored 1 shows unticked.
    ''' </summary>
    Friend ReadOnly AuroraDoubleLayeredBox As New CheckBox With {.Text = "Double layered", .AutoSize = True}
    ''' <summary>
    ''' DropDownList stops typing, so the only possible choices are the enum members added in New.
    ''' </summary>
    Friend ReadOnly AuroraBrightnessBox As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}

    Friend ReadOnly MystifyLineWidthBox As NumericUpDown = NewNumberBox()
    Friend ReadOnly MystifyNumLinesBox As NumericUpDown = NewNumberBox()

    Friend ReadOnly RibbonWidthBox As NumericUpDown = NewNumberBox()
    Friend ReadOnly RibbonNumBox As NumericUpDown = NewNumberBox()
    Friend ReadOnly RibbonBlurBox As New CheckBox With {.Text = "Blur", .AutoSize = True}
    Friend ReadOnly RibbonMultiMonBox As New CheckBox With {.Text = "Span monitors", .AutoSize = True}

    Friend WithEvents SaveButton As New Button With {.Text = "Save", .Dock = DockStyle.Bottom}
    Private ReadOnly Pages As New TabControl With {.Dock = DockStyle.Fill}

    Public Sub New()
        Text = "IdleTimeEdit"
        ' The items are boxed enum values rather than strings, so Load can select one by enum
        ' value and Save can pass SelectedItem straight to AuroraSetBrightness.
        AuroraBrightnessBox.Items.AddRange(New Object() {AuroraBrightnesslist.Bright, AuroraBrightnesslist.Dim_v, AuroraBrightnesslist.Cool})
        AddPage("Bubbles", BubbleShadowBox, BubbleMetalBox, BubbleTransBackBox, BubbleMultiMonBox,
                "Colour speed", BubbleColorSpeedBox, "Most bubbles", MaxBubblesBox, "Bubble size", BubbleSizeBox)
        AddPage("Aurora", "Amplitude", AuroraAmplitudeBox, AuroraMultiMonBox, "Speed", AuroraSpeedBox,
                AuroraDoubleLayeredBox, "Brightness", AuroraBrightnessBox)
        AddPage("Mystify", "Line width", MystifyLineWidthBox, "Number of lines", MystifyNumLinesBox)
        AddPage("Ribbons", "Ribbon width", RibbonWidthBox, "Number of ribbons", RibbonNumBox, RibbonBlurBox, RibbonMultiMonBox)
        ' Pages must be added before SaveButton. Docking is laid out from the last-added control
        ' back, so the bottom-docked button takes its strip first and the filled tab control gets
        ' the rest instead of covering it.
        Controls.Add(Pages)
        Controls.Add(SaveButton)
        ClientSize = New Drawing.Size(300, 320)
    End Sub

    Private Shared Function NewNumberBox() As NumericUpDown
        ' Minimum keeps its default of 0, so Load throws ArgumentOutOfRangeException if a getter
        ' returns a negative number. The Integer.MaxValue ceiling keeps the Decimal that Save
        ' hands over within Integer range, and the settings tests show AuroraAmplitude overflows
        ' just above it.
        Return New NumericUpDown With {.Maximum = Integer.MaxValue, .Width = 120}
    End Function

    ''' <summary>Adds a tab page that lists the items top-down; a String item becomes a label.</summary>
    Private Sub AddPage(ByVal title As String, ByVal ParamArray items() As Object)
        ' Top-down flow with no wrapping gives one column in item order, so a label string comes
        ' right before the control it names. AutoScroll adds a scroll bar when the column is
        ' taller than the page.
        Dim list As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .FlowDirection = FlowDirection.TopDown, .WrapContents = False, .AutoScroll = True}
        For Each item In items
            If TypeOf item Is String Then
                list.Controls.Add(New Label With {.Text = item, .AutoSize = True})
            Else
                ' Any non-String item is added as a Control, so it must be one, or the conversion
                ' fails at run time.
                list.Controls.Add(item)
            End If
        Next
        Dim page As New TabPage(title)
        page.Controls.Add(list)
        Pages.TabPages.Add(page)
    End Sub

    ''' <summary>
    ''' Raised when the form is first shown, so each control holds the stored value before the user
    ''' sees it.
    ''' </summary>
    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        BubbleShadowBox.Checked = IsBubbleShadowEnabled()
        BubbleMetalBox.Checked = IsBubbleMetalEnabled()
        BubbleTransBackBox.Checked = IsBubbleTransBack()
        BubbleMultiMonBox.Checked = IsBubblesMultiMon()
        BubbleColorSpeedBox.Value = GetBubbleColorSpeed()
        MaxBubblesBox.Value = GetMaxBubbles()
        BubbleSizeBox.Value = GetBubbleSize()

        AuroraAmplitudeBox.Value = GetAuroraAmplitude()
        AuroraMultiMonBox.Checked = IsAuroraMultiMon()
        AuroraSpeedBox.Value = GetAuroraSpeed()
        AuroraDoubleLayeredBox.Checked = IsAuroraDoubleLayeredEnabled()
        AuroraBrightnessBox.SelectedItem = CType(AuroraGetBrightness(), AuroraBrightnesslist)

        MystifyLineWidthBox.Value = MystifyGetLineWidth()
        MystifyNumLinesBox.Value = MystifyGetnumLines()

        RibbonWidthBox.Value = RibbonGetWidth()
        RibbonNumBox.Value = RibbonGetNum()
        RibbonBlurBox.Checked = IsRibbonBlurEnabled()
        RibbonMultiMonBox.Checked = IsRibbonMultiMon()
    End Sub

    Private Sub SaveButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SaveButton.Click
        BubbleShadow(BubbleShadowBox.Checked)
        BubbleMetal(BubbleMetalBox.Checked)
        BubbleTransparentBackround(BubbleTransBackBox.Checked)
        BubblesMultiMon(BubbleMultiMonBox.Checked)
        BubbleSetColorSpeed(BubbleColorSpeedBox.Value)
        BubbleMaxBubbles(MaxBubblesBox.Value)
        BubbleSize(BubbleSizeBox.Value)

        AuroraAmplitude(AuroraAmplitudeBox.Value)
        AuroraMultiMon(AuroraMultiMonBox.Checked)
        AuroraSpeed(AuroraSpeedBox.Value)
        AuroraDoubleLayered(AuroraDoubleLayeredBox.Checked)
        ' SelectedItem is an Object holding the chosen enum value. The settings tests show that a
        ' number outside the enum's members is stored as 0.
        AuroraSetBrightness(AuroraBrightnessBox.SelectedItem)

        MystifyLineWidth(MystifyLineWidthBox.Value)
        MystifyNumLines(MystifyNumLinesBox.Value)

        RibbonWidth(RibbonWidthBox.Value)
        RibbonNum(RibbonNumBox.Value)
        RibbonBlur(RibbonBlurBox.Checked)
        RibbonMultiMon(RibbonMultiMonBox.Checked)
    End Sub
End Class
