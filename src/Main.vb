''' <summary>
''' Cuts a panorama stitching project into a chosen number of side-by-side slices, each written as
''' its own project file. ReadPT scans the file first and stores the panorama's width, height, field
''' of view, projection, output name and degrees per pixel in shared fields, and also writes a
''' one-line .slicer summary. Slice depends on those fields, so ReadPT must have run on the same
''' file before it. Opening a file runs ReadPT and enables the slider panel only when a panorama
''' line was found. The trackbars and double-click prompts set the shared slice count and overscan,
''' and display_slice_values shows the resulting slice size.
''' </summary>
Public Class Main

#Region "Global Variables"

    ''' <summary>
    ''' Written into the .slicer summary line and into the header line of each slice file.
    ''' </summary>
    Friend Shared slicerversion = "0.0.1.1"           'Version Number
    ''' <summary>
    ''' Set by ReadPT as hfov divided by width. For example, 360 / 10000 = 0.036 degrees per pixel.
    ''' Slice uses it to turn the pixel overscan into extra degrees.
    ''' </summary>
    Private Shared onePixel As Double       '# of degrees in 1 pixel
    ''' <summary>
    ''' Declared without a type, so it holds whatever the trackbar or the prompt assigns, including
    ''' the prompt's string. It is converted to Integer where Slice copies it and where it is passed
    ''' to display_slice_values.
    ''' </summary>
    Shared noofslices = 1                      'Number of Slices
    Shared overscan = 0                        '# pixels overlap
    ''' <summary>
    ''' True only after ReadPT has found at least one panorama line in the current file.
    ''' ChooseFile_Click checks it before enabling slicing.
    ''' </summary>
    Shared slicer_set = False
#End Region

#Region "Global Variables for Panorama"
    Private Shared pano_width As Integer
    Private Shared pano_height As Integer
    Private Shared pano_hfov As Double
    Private Shared pano_name As String
    Private Shared projection_type As Integer
#End Region

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub OpenFile(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' End stops the whole process at once, without the normal form-closing sequence.
    ''' </summary>
    Private Sub EndProgram()


        End
    End Sub
    Sub printToDebugWindow(ByVal anyString As String)

    End Sub

    Sub ReadPT(ByVal pathfile As String)
        Dim Fileout, Filein, pts As String
        Dim filehandle, filehandleout As Integer
        On Error GoTo err
        ' Dir returns an empty string for a missing file, so nothing is opened or created in that
        ' case.
        If Dir(pathfile) = "" Then Exit Sub
        StatusBar.Text = "Working..."
        ' Cleared up front, so a file without a panorama line leaves slicing disabled even if an
        ' earlier file succeeded.
        slicer_set = False
        filehandle = FreeFile()
        FileOpen(filehandle, pathfile, OpenMode.Input)
        filehandleout = FreeFile()
        ' The summary takes the input's name up to its last dot.
        Fileout = Strings.Left(pathfile, InStrRev(pathfile, ".") - 1) & ".slicer"
        FileOpen(filehandleout, Fileout, OpenMode.Output)

        'check the file

        Do While Not EOF(filehandle)

            Filein = LineInput(filehandle)
            pts = Strings.Left(Filein, 1) 'Get the first Char

            ' "p" is for panorama instead of "i" for image
            If pts = "p" Then
                'Read in PTO file
                Dim pt_line() As String
                ' Token 0 is the line letter itself, which is why the scan below starts at index
                ' 1.
                pt_line = Split(Filein, " ", Compare:=vbTextCompare)
                Dim i As Integer = 1
                Dim SliceString As String = "slicer" + LTrim(slicerversion) + " "
                Dim j As Integer = UBound(pt_line)
                Dim pts_letter As String

                'go to the end of line and find "w" and "h" with values

                While i <= j
                    pts_letter = Strings.Left(pt_line(i), 1) 'Get the first Char

                    If pts_letter = "w" Then
                        ' Val reads the number after the one-letter key, so "w10000" gives 10000.
                        ' Non-numeric text gives 0.
                        pano_width = Val(Strings.Right(pt_line(i), Len(pt_line(i)) - 1))
                    ElseIf pts_letter = "v" Then
                        pano_hfov = Val(Strings.Right(pt_line(i), Len(pt_line(i)) - 1))
                    ElseIf pts_letter = "h" Then
                        pano_height = Val(Strings.Right(pt_line(i), Len(pt_line(i)) - 1))
                    ElseIf pts_letter = "f" Then
                        projection_type = Val(Strings.Right(pt_line(i), Len(pt_line(i)) - 1))
                        ' The warning is raised for every f token whose value is neither 1 nor 2.
                        If projection_type <> 1 And projection_type <> 2 Then
                            MessageBox.Show("Only Cylindrical and Equirectangular projection types are supported!" + Chr(13) + "Strange results may occur!", "Wrong projection type!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                    End If
                    i = i + 1
                End While
                'change values
                onePixel = pano_hfov / pano_width
                ' Each key is written directly before its value with no separator, for example
                ' "x-pixels10000".
                SliceString = SliceString + "pano_hvof" + LTrim(Str(pano_hfov)) + " "
                SliceString = SliceString + "degree_per_pixel" + LTrim(Str(onePixel)) + " "
                SliceString = SliceString + "x-pixels" + LTrim(Str(pano_width)) + " "
                SliceString = SliceString + "y-pixels" + LTrim(Str(pano_height)) + " "
                SliceString = SliceString + "projection" + LTrim(Str(projection_type)) + " "
                SliceString = SliceString + "overscan" + LTrim(Str(overscan)) + " "

                PrintLine(filehandleout, SliceString) 'write to file
                ' A later panorama line in the same file appends a second summary line and
                ' overwrites the stored values.
                slicer_set = True
            End If
            ' The prefix "#-outputfile " is 13 characters including the space, so "#-outputfile
            ' pano.tif" stores "pano.tif".
            If Strings.Left(Filein, 12) = "#-outputfile" Then
                'Rename output files
                pano_name = Strings.Right(Filein, Len(Filein) - 13)

            End If


        Loop
        FileClose(filehandle, filehandleout)
        ' With no panorama line found, the empty summary file is deleted so no stale .slicer file
        ' remains.
        If slicer_set = False Then
            MessageBox.Show("Slicer was unable to find panorama declarations!")
            FileClose(filehandle, filehandleout)
            My.Computer.FileSystem.DeleteFile(Fileout)
            StatusBar.Text = "Idle"
            Exit Sub
        End If
        StatusBar.Text = "Idle"
        Exit Sub

' Any runtime error jumps here, closes both handles and resets the status text.
err:
        FileClose(filehandle, filehandleout)
        MessageBox.Show(" Error in Converter")
        StatusBar.Text = "Idle"

    End Sub

    Sub Slice(ByVal pathfile As String)

        Dim Fileout, Filein, pts_line, leading_zeros As String
        Dim filehandle, filehandleout, i, sl_var, pixel_slice As Integer
        Dim hfov_slice As Double
        Dim pts_letter As String
        On Error GoTo err
        Dim no As Integer = noofslices
        ' The controls stay disabled while slicing and are re-enabled both on success and in the
        ' error handler.
        SliderPanel.Enabled = False
        ChooseFile.Enabled = False
        FileName.Enabled = False

        StatusBar.Text = "Working..."

        ' The quotient is rounded into an Integer, so a width of 10000 cut into 3 slices gives
        ' 3333 pixels each.
        pixel_slice = pano_width / no
        hfov_slice = pano_hfov / no
        'lets start the slicing machinery!

        'For Slices can be more than 10
        Dim digit As String = Strings.Left("000000000000000000000", Len(LTrim(Str(no))))

        For sl_var = 1 To no
            ' The pad is shortened by the digit count of the slice number. With 12 slices, slice 3
            ' gets "0" (producing "03"), and slice 12 gets "" (producing "12").
            leading_zeros = Strings.Left(digit, Len(LTrim(digit)) - Len(LTrim(Str(sl_var))))
            'V is common for PTO and PTS files
            filehandle = FreeFile()
            ' The input is reopened for every slice, so each output file gets a full pass over the
            ' project.
            FileOpen(filehandle, pathfile, OpenMode.Input)

            filehandleout = FreeFile()
            ' The extension follows the path's last dot, and it also picks the pts header and the
            ' batch file.
            Fileout = Strings.Left(pathfile, InStrRev(pathfile, ".") - 1) + "_slice" + leading_zeros + LTrim(Str(sl_var)) + "." + Mid(pathfile, InStrRev(pathfile, ".") + 1)
            FileOpen(filehandleout, Fileout, OpenMode.Output)

            'write lines of program in here
            If Mid(pathfile, InStrRev(pathfile, ".") + 1) = "pts" Then
                PrintLine(filehandleout, "# ptGui project file")
            End If
            PrintLine(filehandleout, "# Modified by Slicer Ver." + slicerversion)

            Do While Not EOF(filehandle)

                Filein = LineInput(filehandle)

                If Strings.Left(Filein, 12) = "#-outputfile" Then
                    'Rename output files
                    Filein = "#-outputfile " + Strings.Left(pano_name, InStrRev(pano_name, ".") - 1) + "_slice" + leading_zeros + LTrim(Str(sl_var)) + "." + Mid(pano_name, InStrRev(pano_name, ".") + 1)
                    PrintLine(filehandleout, Filein)
                Else

                    ' Only "p ", "o ", "i ", "#-" and "m " lines are written out. Every other line
                    ' is left out of the slice file.
                    pts_line = Strings.Left(Filein, 2)

                    Select Case pts_line
                        Case "p "
                            Dim pts_variables() As String
                            pts_variables = Split(Filein, " ", Compare:=vbTextCompare)
                            Dim pts_heading As String = pts_line

                            'go to the end of line and find "h" and "w" with values
                            For i = 1 To UBound(pts_variables)
                                pts_letter = Strings.Left(pts_variables(i), 1) 'Get the first Char
                                If pts_letter = "w" Then
                                    ' Widens the panorama by the overscan. For example, 2500 px
                                    ' per slice plus 100 px of overscan writes "w2600".
                                    pts_heading = pts_heading + "w" + LTrim(Str(pixel_slice + overscan)) + " "
                                ElseIf pts_letter = "v" Then
                                    ' Adds the overscan converted to degrees. For example, 90 +
                                    ' 100 × 0.036 writes "v93.6".
                                    pts_heading = pts_heading + "v" + LTrim(Str(hfov_slice + (overscan * onePixel))) + " "
                                Else
                                    pts_heading = pts_heading + pts_variables(i) + " "
                                End If
                            Next i
                            PrintLine(filehandleout, pts_heading)

                        Case "o ", "i "
                            Dim point As Double
                            Dim pts_variables() As String
                            Dim YPosition As Double
                            pts_variables = Split(Filein, " ", Compare:=vbTextCompare)
                            Dim pts_heading As String = pts_line
                            For i = 1 To UBound(pts_variables)
                                pts_letter = Strings.Left(pts_variables(i), 1) 'Get the first Char

                                If pts_letter = "y" Then
                                    ' Half the panorama's field of view minus the middle of slice
                                    ' sl_var, measured from the left edge. With 360 degrees cut
                                    ' into 4 slices of 90, slice 1 adds 180 − 45 = 135 and slice 4
                                    ' adds 180 − 315 = −135.
                                    YPosition = (pano_hfov / 2) - ((hfov_slice * sl_var) - (hfov_slice / 2))
                                    point = Val(Strings.Right(pts_variables(i), Len(pts_variables(i)) - 1))
                                    ' The shift is applied to each image's existing y value, so
                                    ' the relative layout of images is kept.
                                    pts_heading = pts_heading + "y" + LTrim(Str(point + YPosition)) + " "
                                Else
                                    pts_heading = pts_heading + pts_variables(i) + " "
                                End If
                            Next i
                            PrintLine(filehandleout, pts_heading)

                            '#- which is comments of PTO Gui
                        Case "#-"
                            ' Other "#-" lines are copied unchanged. The "#-outputfile" line never
                            ' reaches this case because it is handled before the Select.
                            PrintLine(filehandleout, Filein)

                        Case "m "
                            PrintLine(filehandleout, Filein)
                    End Select
                End If
            Loop
            'close the file

            FileClose(filehandle, filehandleout)
        Next sl_var


        'Create a bat file
        If Mid(pathfile, InStrRev(pathfile, ".") + 1) = "pto" Then 'make sure a batch file is required
            filehandleout = FreeFile()
            Fileout = Strings.Left(pathfile, InStrRev(pathfile, ".") - 1) + "_slices.bat"
            FileOpen(filehandleout, Fileout, OpenMode.Output)
            For i = 1 To no
                leading_zeros = Strings.Left(digit, Len(LTrim(digit)) - Len(LTrim(Str(i))))
                ' Each line runs nona on one slice file, using that slice's path without extension
                ' as the output prefix.
                PrintLine(filehandleout, "nona -t 2 -o """ + Strings.Left(pathfile, InStrRev(pathfile, ".") - 1) + "_slice" + leading_zeros + LTrim(Str(i)) + """ """ + Strings.Left(pathfile, InStrRev(pathfile, ".") - 1) + "_slice" + leading_zeros + LTrim(Str(i)) + "." + Mid(pathfile, InStrRev(pathfile, ".") + 1) + """")
            Next
            FileClose(filehandleout)
        End If
        StatusBar.Text = "Idle"
        MessageBox.Show(Str(no) + " Slice(s) generated", "Finished!", MessageBoxButtons.OK, MessageBoxIcon.Information)

        SliderPanel.Enabled = True
        ChooseFile.Enabled = True
        FileName.Enabled = True
        Exit Sub
err:
        FileClose(filehandle, filehandleout)
        MessageBox.Show(" Error in Slicer")
        StatusBar.Text = "Idle"
        SliderPanel.Enabled = True
        ChooseFile.Enabled = True
        FileName.Enabled = True
    End Sub

    ''' <summary>
    ''' Handles both the button and the File &gt; Open menu item.
    ''' </summary>
    Private Sub ChooseFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChooseFile.Click, MenuFileOpen.Click

        Dim dlgOpen As DialogResult
        dlgOpen = OpenFileDialog.ShowDialog(Me)

        If dlgOpen = Windows.Forms.DialogResult.OK Then
            FileName.Text = OpenFileDialog.FileName
            ReadPT(FileName.Text)
            ' The slider panel is enabled only after ReadPT has found a panorama line, and the
            ' display then shows the current slice count and overscan.
            If slicer_set = True Then
                SliderPanel.Enabled = True
                display_slice_values(noofslices, overscan)
            End If


        End If

    End Sub

    Private Sub Calculate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Slices whatever path is in the file name box, using the values from the last ReadPT run.
        Slice(FileName.Text)

    End Sub

    Private Sub MenuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuExit.Click
        Me.Close()
    End Sub

    Private Sub MenuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuAbout.Click
        AboutBox.Show()
    End Sub

    Private Sub trackBar1_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBar1.Scroll
        noofslices = TrackBar1.Value

        display_slice_values(noofslices, overscan)

    End Sub

    Sub display_slice_values(ByVal slices As Integer, ByVal overscan As Integer)

        ' The parameter overscan hides the shared field, so all figures here use the passed-in
        ' value.
        SliceNoDisplay.Text = slices
        ppsx.Text = LTrim(Str(Int(pano_width / slices)) + " px")
        ' Estimated size of one slice including overscan, divided by 1048576. For example,
        ' (10000/4 + 100) × 5000 = 13,000,000, which displays as "~12 MPix".
        pps.Text = "~" + LTrim(Str(Int(((pano_width / slices + overscan) * pano_height) / 1048576)) + " MPix")
        over_val.Text = RTrim(Str(overscan) + " px")
    End Sub

    Private Sub SliceNoDisplay_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SliceNoDisplay.DoubleClick, Label1.DoubleClick

        Dim answer As String = InputBox("How many slices do you want to use", "Slices", LTrim(Str(noofslices)))
        ' Rejects non-numeric text and values below 1. A cancelled prompt returns an empty string,
        ' which fails IsNumeric.
        If Not IsNumeric(answer) OrElse CDbl(answer) < 1 Then Exit Sub
        ' A typed value must be at least 1, but it may go beyond the trackbar range.
        noofslices = answer
        display_slice_values(noofslices, overscan)

    End Sub

    Private Sub Track_Overscan_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles Track_Overscan.Scroll
        ' The trackbar moves in steps of 100 pixels of overscan.
        overscan = Track_Overscan.Value * 100
        display_slice_values(noofslices, overscan)

    End Sub

    Private Sub over_val_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles over_val.DoubleClick, Label8.DoubleClick
        Dim answer As String = InputBox("How much overscan do you want to use", "Overscan", LTrim(Str(overscan)))
        ' Unlike the slice prompt, any numeric text is accepted here.
        If Not IsNumeric(answer) Then Exit Sub
        overscan = answer
        display_slice_values(noofslices, overscan)

    End Sub

    Private Sub HelpMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
End Class
