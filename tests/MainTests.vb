''' <summary>
''' Drives the slicer's main window end to end. Each test gets a freshly shown Main, a Forms helper
''' that answers its dialogs, and its own temporary folder, which Dispose removes. Pts writes a
''' project and Open feeds its path to the file dialog. Trackbars, typed InputBox values and the
''' Generate button are then used, and the test checks the dialogs seen, the labels and the files
''' written. An answer must be queued before the click that opens its dialog, because a modal dialog
''' holds that click until it is answered.
''' </summary>
Public Class MainTests
    Implements IDisposable

    Private ReadOnly ui As New Forms
    Private ReadOnly main As New Main
    ''' <summary>
    ''' A GUID in N form gives every test instance its own folder, so files written by one test
    ''' never satisfy another test's checks.
    ''' </summary>
    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), "slicer-" + Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(folder)
        ' Shown at once, so its controls are visible when tests call PerformClick on them.
        main.Show()
    End Sub

    ''' <summary>A 10000 x 5000 px, 360 degree panorama of two images.</summary>
    Private Function Pts(ByVal dir As String, Optional ByVal projection As Integer = 1) As String
        ' Created here too, because the dotted-folder test passes a folder that does not exist
        ' yet.
        Directory.CreateDirectory(dir)
        Dim file = Path.Combine(dir, "pano.pts")
        ' The p line makes 10000 x 5000 px over 360 degrees, so each pixel is 0.036 degrees. The o
        ' lines are images at yaw 0 and -90, and the outputfile line is rewritten per slice.
        System.IO.File.WriteAllLines(file, {
            "# ptGui project file",
            "p w10000 h5000 f" & projection & " v360 u0 n""TIFF c:NONE""",
            "m g1 i0",
            "o f0 y0 r0 p0 v50",
            "o f0 y-90 r0 p0 v50",
            "#-imgfile 4000 3000 ""a.jpg""",
            "#-outputfile " + Path.Combine(dir, "pano.tif")})
        Return file
    End Function

    Private Sub Open(ByVal file As String, Optional ByVal fromMenu As Boolean = False)
        ' Mono's dialog starts in the last folder it showed, and refuses any name while that is gone.
        main.OpenFileDialog.InitialDirectory = Path.GetDirectoryName(file)
        ' Queued first: the dialog opens modally inside PerformClick, and the Forms timer types
        ' this path into it.
        ui.Answers.Enqueue(file)
        If fromMenu Then main.MenuFileOpen.PerformClick() Else main.ChooseFile.PerformClick()
    End Sub

    Private Sub Generate()
        CType(main.SliderPanel.Controls("Generate_Button"), Button).PerformClick()
    End Sub

    <Fact>
    Public Sub Start_ShowsTheWindowWithItsMenusAndTheSliderPanelDisabled()
        Assert.Equal("Panotools Slicer", main.Text)
        Assert.Equal({"File", "About"}, main.Menu.MenuItems.Cast(Of MenuItem).Select(Function(m) m.Text))
        Assert.False(main.SliderPanel.Enabled)
    End Sub

    <Fact>
    Public Sub Open_ReadsThePanoramaLineWritesTheSummaryAndOpensThePanel()
        Dim file = Pts(folder, projection:=0)
        Open(file)
        ' The file dialog has an empty default text; projection 0 brings up the
        ' unsupported-projection warning.
        Assert.Equal({"Open Panotools Project File|", "Wrong projection type!|Only Cylindrical and Equirectangular projection types are supported!" + Chr(13) + "Strange results may occur!"}, ui.Seen)
        Assert.Equal("PTGui Project Files|*.pts|Hugin Project Files|*.pto", main.OpenFileDialog.Filter)
        ' The summary is written beside the project as pano.slicer; 360 / 10000 gives the .036
        ' degrees per pixel.
        Assert.StartsWith("slicer0.0.1.1 pano_hvof360 degree_per_pixel.036 x-pixels10000 y-pixels5000 projection0 overscan",
                          System.IO.File.ReadAllText(Path.Combine(folder, "pano.slicer")))
        Assert.True(main.SliderPanel.Enabled)

        ' Moving both trackbars and reopening from the menu checks the labels against the file.
        ' 10000 px over 4 slices is 2500 px, and 2500 x 5000 = 12.5 million, which is shown as
        ' ~11.
        Forms.Scroll(main.TrackBar1, 4)
        Forms.Scroll(main.Track_Overscan, 0)
        Open(file, fromMenu:=True)
        Assert.Equal(file, main.FileName.Text)
        Assert.Equal({"2500 px", "~11 MPix"}, {main.ppsx.Text, main.pps.Text})
    End Sub

    <Fact>
    Public Sub Open_AFileWithoutPanoramaLineAfterAGoodOne_IsReportedAndItsSummaryDeleted()
        Open(Pts(folder))
        Dim bad = Path.Combine(folder, "bad.pts")
        System.IO.File.WriteAllLines(bad, {"# no panorama here", "o f0 y0 r0 p0 v50"})
        Open(bad)
        Assert.Contains("|Slicer was unable to find panorama declarations!", ui.Seen)
        ' The bad file leaves no summary, and the good file's summary stays.
        Assert.False(System.IO.File.Exists(Path.Combine(folder, "bad.slicer")))
        Assert.True(System.IO.File.Exists(Path.Combine(folder, "pano.slicer")))
    End Sub

    <Fact>
    Public Sub Slices_AreSetByTheTrackbarOrATypedNumber_AndANonNumericAnswerOrCancelChangesNothing()
        Open(Pts(folder))
        Forms.Scroll(main.TrackBar1, 4)
        Assert.Equal({"4", "2500 px"}, {main.SliceNoDisplay.Text, main.ppsx.Text})

        ui.DoubleClick(main.SliceNoDisplay, "5")
        ' The prompt's default text is the current count, 4; the typed 5 applies after it closes.
        Assert.Equal("Slices|4", ui.Seen.Last())
        ui.DoubleClick(main.Label1, "five")
        ui.DoubleClick(main.SliceNoDisplay, Nothing)
        ' A default of 5 shows that "five", typed through Label1, changed nothing.
        Assert.Equal("Slices|5", ui.Seen.Last())
        Assert.Equal({"5", "2000 px"}, {main.SliceNoDisplay.Text, main.ppsx.Text})
    End Sub

    <Fact>
    Public Sub Overscan_IsSetByTheTrackbarOrATypedNumber_AndANonNumericAnswerChangesNothing()
        Open(Pts(folder))
        Forms.Scroll(main.TrackBar1, 1)
        Forms.Scroll(main.Track_Overscan, 3)
        ' One overscan step is 100 px. 10300 x 5000 = 51.5 million, shown as ~49.
        Assert.Equal({" 300 px", "~49 MPix"}, {main.over_val.Text, main.pps.Text})

        ui.DoubleClick(main.over_val, "2000")
        ui.DoubleClick(main.Label8, "lots")
        ' 12000 x 5000 = 60 million gives ~57, and "lots" typed through Label8 is ignored.
        Assert.Equal({" 2000 px", "~57 MPix"}, {main.over_val.Text, main.pps.Text})
    End Sub

    <Fact>
    Public Sub Generate_WritesOneProjectPerSliceWithItsWidthFieldOfViewYawAndOutputFile()
        Open(Pts(folder))
        Forms.Scroll(main.TrackBar1, 12)
        ui.DoubleClick(main.over_val, "200")
        Generate()

        Assert.Equal("Finished!| 12 Slice(s) generated", ui.Seen.Last())
        ' With 12 slices the numbers are padded to two digits.
        Assert.Equal(Enumerable.Range(1, 12).Select(Function(n) "pano_slice" + n.ToString("00") + ".pts"),
                     Directory.GetFiles(folder, "*_slice*").Select(AddressOf Path.GetFileName).OrderBy(Function(n) n))
        ' For slice 3, 10000 / 12 ≈ 833 plus 200 gives w1033, and 30 degrees plus 200 x 0.036
        ' gives v37.2. The slice spans -120 to -90, so both yaws move by 105: 0 becomes 105 and
        ' -90 becomes 15.
        Assert.Equal({
            "# ptGui project file",
            "# Modified by Slicer Ver.0.0.1.1",
            "p w1033 h5000 f1 v37.2 u0 n""TIFF c:NONE"" ",
            "m g1 i0",
            "o f0 y105 r0 p0 v50 ",
            "o f0 y15 r0 p0 v50 ",
            "#-imgfile 4000 3000 ""a.jpg""",
            "#-outputfile " + Path.Combine(folder, "pano_slice03.tif")}, System.IO.File.ReadAllLines(Path.Combine(folder, "pano_slice03.pts")))
        ' The window must accept input again after generating.
        Assert.True(main.SliderPanel.Enabled And main.ChooseFile.Enabled And main.FileName.Enabled)
    End Sub

    <Fact>
    Public Sub Generate_FromAPathThatCannotBeRead_ReportsTheErrorAndUnlocksTheInput()
        Open(Pts(folder))
        ' Pointing the name box at a missing file makes Generate fail; its error box has an empty
        ' caption.
        main.FileName.Text = Path.Combine(folder, "gone.pts")
        Generate()
        Assert.Equal("| Error in Slicer", ui.Seen.Last())
        Assert.True(main.SliderPanel.Enabled And main.ChooseFile.Enabled And main.FileName.Enabled)
    End Sub

    <Fact>
    Public Sub DottedFolder_APtsAndAPtoAreReadAndSlicedBesideThemselves()
        ' The dot in the folder name checks that output names come from the file name, and the
        ' parent folder must stay empty.
        Dim dotted = Path.Combine(folder, "shoot.v2")
        Dim ptsFile = Pts(dotted)
        Dim ptoFile = Path.Combine(dotted, "pano.pto")
        System.IO.File.WriteAllLines(ptoFile, {"p f2 w8000 h4000 v360 n""TIFF_m c:LZW""", "i w4000 h3000 f0 v50 r0 p0 y0 n""a.jpg"""})
        For Each file In {ptsFile, ptoFile}
            Open(file)
            Forms.Scroll(main.TrackBar1, 2)
            Generate()
        Next

        Assert.Empty(Directory.GetFiles(folder))
        ' Both projects share a base name, so one pano.slicer remains, and two slices are not
        ' padded. The batch file holds only nona lines for the pto slices. An ordinal sort keeps
        ' the expected order independent of culture.
        Assert.Equal({"pano.pto", "pano.pts", "pano.slicer", "pano_slice1.pto", "pano_slice1.pts", "pano_slice2.pto", "pano_slice2.pts", "pano_slices.bat"},
                     Directory.GetFiles(dotted).Select(AddressOf Path.GetFileName).OrderBy(Function(n) n, StringComparer.Ordinal))
        Assert.Equal("#-outputfile " + Path.Combine(dotted, "pano_slice2.tif"), System.IO.File.ReadAllLines(Path.Combine(dotted, "pano_slice2.pts")).Last())
        Dim base = Path.Combine(dotted, "pano_slice")
        Assert.Equal({"nona -t 2 -o """ + base + "1"" """ + base + "1.pto""", "nona -t 2 -o """ + base + "2"" """ + base + "2.pto"""},
                     System.IO.File.ReadAllLines(Path.Combine(dotted, "pano_slices.bat")))
    End Sub

    <Fact>
    Public Sub TypedValues_AreShownAfterATrackbarMovesOrAFileIsOpened_AndGenerateUsesThem()
        Dim file = Pts(folder)
        Open(file)
        ui.DoubleClick(main.over_val, "300")
        Forms.Scroll(main.TrackBar1, 2)
        ' The typed 300 survives a trackbar move: (5000 + 300) x 5000 = 26.5 million, shown as
        ' ~25.
        Assert.Equal("~25 MPix", main.pps.Text)
        ui.DoubleClick(main.Label8, Nothing)
        Assert.Equal("Overscan|300", ui.Seen.Last())

        ui.DoubleClick(main.SliceNoDisplay, "4")
        Open(file)
        ' Reopening keeps both typed values: (2500 + 300) x 5000 = 14 million, shown as ~13.
        Assert.Equal({"4", "2500 px", "~13 MPix", " 300 px"}, {main.SliceNoDisplay.Text, main.ppsx.Text, main.pps.Text, main.over_val.Text})
        Generate()
        Assert.Equal("Finished!| 4 Slice(s) generated", ui.Seen.Last())
        ' The generated width is 2500 + 300, which uses the typed overscan.
        Assert.StartsWith("p w2800 ", System.IO.File.ReadAllLines(Path.Combine(folder, "pano_slice4.pts"))(2))
    End Sub

    <Fact>
    Public Sub About_OpensTheAboutBoxWithNameAndVersion_AgainAfterItWasClosed()
        ' Run twice, so a new box must appear after the first one was closed.
        For Each time In {1, 2}
            main.MenuAbout.PerformClick()
            Dim about = Application.OpenForms.OfType(Of AboutBox)().Single()
            Assert.Equal({"Panotools Slicer", "Version 0.0.1.1"}, {about.LabelProductName.Text, about.LabelVersion.Text})
            about.OKButton.PerformClick()
            Assert.True(about.IsDisposed)
        Next
    End Sub

    <Fact>
    Public Sub Exit_ClosesTheProgram()
        main.MenuExit.PerformClick()
        Assert.True(main.IsDisposed)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        main.Dispose()
        ui.Dispose()
        ' The recursive delete removes every project, summary, batch and slice file the test
        ' wrote.
        Directory.Delete(folder, True)
    End Sub
End Class
