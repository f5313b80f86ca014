' Places time blocks on a resource's Gantt row and also sets control defaults, toolbar state,
' resource-row removal and printing. TbAllocate reads the block's scheduling mode and sends drops
' and mode 1 to TbRedim. Otherwise it collects the other visible blocks of the same resource,
' sorts them by start and scans the gaps between them for the first one that holds duration plus
' setup. The date #1/1/2000# is the "not given" marker throughout. GanttPrint captures pic_main
' from the screen and prints it through frm_stampa, and GanttPrintMulti pans the chart with
' GanttPan and prints one frame per step until EndDate is covered.
Imports System.Drawing
Imports System.Object
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6
Imports Microsoft.VisualBasic.Compatibility.VB6.Support


Partial Class ScProOCX
    Inherits System.Windows.Forms.ContainerControl

    ''' <summary>
    ''' Returns the block index, or TbRedim's result in the delegated modes, or 0 when no gap fits;
    ''' New_TbBeg left at #1/1/2000# means the block's current start is kept.
    ''' </summary>
    Public Function TbAllocate(ByRef Index As Short, Optional ByRef New_TbBeg As Date = #1/1/2000#) As Short

        'Time Block auto-allocation
        'the new block length is created on basis of the available slots

        Dim New_Beg As Date
        Dim i As Short
        Dim p1, dk As Short
        Dim nmaxa As Short
        Dim T() As TBlock
        Dim newtbd As Short
        Dim lstr_Setup As String
        Dim SetupCode As String
        Dim mes As Single
        Dim BlDur As Single
        Dim BlSetup, avv, SetupFull As Single
        Dim new_end As Date
        Dim lint_picGraph As Short
        Dim icurr As Short
        Dim BlEnd As Date
        Dim ldat_start As Date


        ' Reference date for converting a start time into a pixel Left below: gdat_GanttRef when
        ' set, otherwise the chart's first day.
        If gdat_GanttRef <> #1/1/2000# Then
            ldat_start = gdat_GanttRef
        Else
            ldat_start = gdat_GanttIni
        End If

        icurr = MatBlocks(Index).IDres
        ' A resource's own ResMode overrides the global gint_GanttMode only when it is 0 or more.
        If MatRisorse(ResIndex(icurr)).ResMode > -1 Then
            newtbd = MatRisorse(ResIndex(icurr)).ResMode
        Else
            newtbd = gint_GanttMode
        End If

        'if the block has been dropped newtbd is "drop"
        If gint_drop = 1 Then

            If newtbd > 1 Then
                newtbd = newtbd - 2
            End If


            ' A dropped block is re-placed at New_TbBeg with no end limit and zero setup; links
            ' are refreshed only when TbRedim reports a positive result.
            dk = TbRedim(Index, New_TbBeg, #1/1/2000#, 0)
            If dk > 0 Then
                ManageLink()
            End If
            TbAllocate = dk
            Exit Function
        End If


        ' Mode 1 does no gap search: TbRedim gets both dates unset and zero setup.
        If newtbd = 1 Then
            dk = TbRedim(Index, #1/1/2000#, #1/1/2000#, 0)
            If dk > 0 Then
                ManageLink()
            End If
            TbAllocate = dk
            Exit Function
        End If


        'Time in Minutes (BlDur) the new block lenght must match the available time

        ReDim T(pic_blocco.UBound)
        ' dk counts filled entries starting at 1, so T(0) stays an empty placeholder and T(1..dk)
        ' hold the other blocks.
        dk = 0
        nmaxa = pic_blocco.UBound


        For i = 1 To nmaxa
            ' Only other blocks on the same resource count, and verificapic skips those whose
            ' picture tag is not positive.
            If MatBlocks(i).IDres = icurr And i <> Index Then

                If verificapic(i) > 0 Then
                    dk = dk + 1

                    T(dk).BLbeg = MatBlocks(i).TBbeg
                    ' Busy end = begin + (duration + non-working + setup) hours, converted to
                    ' minutes; e.g. 2 + 0.5 + 0.5 hours gives an end 180 minutes after TBbeg.
                    T(dk).BLend = DateAdd(DateInterval.Minute, (MatBlocks(i).TBdur + MatBlocks(i).TBnw + MatBlocks(i).TBavv) * 60, MatBlocks(i).TBbeg)
                    T(dk).BLdur = MatBlocks(i).TBdur
                    T(dk).BLimpo = MatBlocks(i).TBsetup
                End If
            End If
        Next i


        ReDim Preserve T(dk)

        ' Ordino gli elementi

        For i = 1 To dk - 1
            ' Swaps an adjacent out-of-order pair and sets i to 0 so the Next restarts the pass at
            ' 1; the loop ends only after a pass with no swap, leaving T ascending by BLbeg.
            If T(i + 1).BLbeg < T(i).BLbeg Then

                New_Beg = T(i + 1).BLbeg
                new_end = T(i + 1).BLend
                BlDur = T(i + 1).BLdur
                SetupCode = T(i + 1).BLimpo

                T(i + 1).BLbeg = T(i).BLbeg
                T(i + 1).BLend = T(i).BLend
                T(i + 1).BLdur = T(i).BLdur
                T(i + 1).BLimpo = T(i).BLimpo

                T(i).BLbeg = New_Beg
                T(i).BLend = new_end
                T(i).BLdur = BlDur
                T(i).BLimpo = SetupCode

                i = 0
            End If

        Next


        'the new block beginning must be after the block "before" and
        'before the block "after" (if any)

        New_Beg = MatBlocks(Index).TBbeg
        ' Earliest allowed start: the requested date if given, then pushed forward to TBdis and
        ' TbLocked when mode is above 0, and to Now when the time line is on.
        If New_TbBeg <> #1/1/2000# Then
            New_Beg = New_TbBeg
        End If
        If New_Beg < MatBlocks(Index).TBdis And newtbd > 0 Then
            New_Beg = MatBlocks(Index).TBdis
        End If

        'portion "Before" is locked
        If MatBlocks(Index).TbLocked <> #1/1/2000# Then
            If New_Beg < MatBlocks(Index).TbLocked And newtbd > 0 Then
                New_Beg = MatBlocks(Index).TbLocked
            End If
        End If

        If gint_GanttTimeLine = 1 Then
            If New_Beg < Now Then
                New_Beg = Now
            End If
        End If

        BlDur = MatBlocks(Index).TBdur
        ' Setup times are scaled by resource efficiency in percent; PrimaryDur 1 hour at ResEff 50
        ' gives SetupFull 2 hours. avv is the shorter setup used when the previous block has the
        ' same setup code.
        SetupFull = MatRisorse(ResIndex(icurr)).PrimaryDur * 100 / MatRisorse(ResIndex(icurr)).ResEff
        avv = MatRisorse(ResIndex(icurr)).SecondaryDur * 100 / MatRisorse(ResIndex(icurr)).ResEff
        ' Gap 0 starts at New_Beg before any block; gap i starts where T(i) ends. Setup code "-1"
        ' for gap 0 makes it take the full setup.
        For i = 0 To dk

            'first I check if the available slot is big enough to get the new block otherwise I look for the next

            If i = 0 Then
                BlEnd = New_Beg
                lstr_Setup = "-1"
            Else
                BlEnd = T(i).BLend
                lstr_Setup = T(i).BLimpo
            End If
            ' When the previous block ends before New_Beg, the gap is moved to start at New_Beg,
            ' but only if the next block still starts after New_Beg; otherwise this gap is
            ' skipped.
            If BlEnd < New_Beg Then
                If i < dk Then

                    If T(i + 1).BLbeg > New_Beg Then
                        BlEnd = New_Beg
                    Else
                        GoTo nx1
                    End If
                Else
                    BlEnd = New_Beg
                End If
            End If

            ' The last gap runs to the window end, glng_GanttWin days after gdat_GanttIni, or four
            ' times that in SchMode 1; e.g. 30 days becomes 120.
            If i = dk Then
                new_end = DateAdd(DateInterval.Day, glng_GanttWin, gdat_GanttIni)
                If SchMode = 1 Then
                    new_end = DateAdd(DateInterval.Day, glng_GanttWin * 4, gdat_GanttIni)
                End If
                If new_end < T(i).BLend Then
                    new_end = T(i).BLbeg
                End If
                ' mes is the gap length in hours, taken from whole minutes.
                mes = DateDiff(DateInterval.Minute, BlEnd, new_end) / 60

            Else

                new_end = T(i + 1).BLbeg
                mes = DateDiff(DateInterval.Minute, BlEnd, new_end) / 60


            End If


            If BlEnd >= New_Beg Or New_Beg < new_end Then

                If lstr_Setup = MatBlocks(Index).TBsetup Then

                    BlSetup = avv
                Else

                    BlSetup = SetupFull

                End If


                ' Fits when gap hours reach duration plus setup; e.g. a gap from 8:00 to 12:00 is
                ' 4 hours, and 3 hours duration plus 0.5 setup fits.
                If mes >= BlDur + BlSetup Then
                    New_Beg = BlEnd
                    ' In mode 3 TbRedim places the block inside the gap bounds. A nonzero result
                    ' ends the search, and a zero result moves on to the next gap.
                    If newtbd = 3 Then
                        p1 = TbRedim(Index, New_Beg, new_end, BlSetup)
                        If p1 <> 0 Then
                            dk = p1
                            If dk > 0 Then
                                ManageLink()
                            End If
                            TbAllocate = dk

                            Exit Function

                        End If
                    Else

                        ' Left is minutes from the reference date divided by zoom times
                        ' minutes-per-pixel; 600 minutes at zoom 1 and gsng_mp 10 gives 60.
                        pic_blocco.Item(Index).Left = DateDiff(DateInterval.Minute, ldat_start, New_Beg) / (gsng_zoom * gsng_mp)
                        pic_blocco.Item(Index).Width = Int((BlDur + BlSetup) * 60) / (gsng_zoom * gsng_mp)

                        ' The block is placed in free time, so its non-working part is cleared and
                        ' the chosen setup is stored in TBavv; the tooltip end below uses these
                        ' new values.
                        MatBlocks(Index).TBnw = 0
                        MatBlocks(Index).TBbeg = New_Beg
                        MatBlocks(Index).TBavv = BlSetup

                        If gint_GanttNoSymbol = 0 Then
                            picstart.Item(Index).Top = pic_blocco.Item(Index).Top
                            ' Centres the start symbol on the block's left edge by shifting it
                            ' half its own width.
                            picstart.Item(Index).Left = TwipsToPixelsX(PixelsToTwipsX(pic_blocco.Item(Index).Left) - PixelsToTwipsX(picstart.Item(Index).Width) / 2)
                            picstart.Item(Index).BringToFront()
                        End If

                        If gint_GanttToolTip = 0 Then
                            new_end = DateAdd(DateInterval.Minute, (MatBlocks(Index).TBdur + MatBlocks(Index).TBavv + MatBlocks(Index).TBnw) * 60 + 0.01, MatBlocks(Index).TBbeg)
                            ToolTip1.SetToolTip(pic_blocco.Item(Index), MatBlocks(Index).TBbeg & " - " & new_end & " Dur.: " & ToOra(MatBlocks(Index).TBdur + MatBlocks(Index).TBavv))
                            If gint_GanttNoSymbol = 0 Then
                                ToolTip1.SetToolTip(picstart.Item(Index), MatBlocks(Index).TBbeg & " - " & new_end & " Dur.: " & ToOra(MatBlocks(Index).TBdur + MatBlocks(Index).TBavv))
                            End If
                        End If
                        lint_picGraph = MatBlocks(Index).IDbar
                        ' Redraws the bar in its style now that position and width have changed.
                        p1 = TbBarStyle(Index, lint_picGraph)


                        If Index > 0 Then
                            ManageLink()
                        End If
                        TbAllocate = Index


                        Exit Function


                    End If
                End If
            End If


nx1:
        Next i

        ' No gap from New_Beg to the window end could hold the block.
        TbAllocate = 0

    End Function

    ''' <summary>
    ''' Reads the block picture's Tag as a number. Any error, such as a missing item or a
    ''' non-numeric tag, gives 0, so TbAllocate ignores that block.
    ''' </summary>
    Private Function verificapic(ByRef myindex As Short) As Short
        On Error GoTo err_
        verificapic = pic_blocco.Item(myindex).Tag
exi:
        Exit Function
err_:
        verificapic = 0
        On Error GoTo 0
        Resume exi
        Exit Function
    End Function
    ''' <summary>
    ''' Runs the licence check in controlla first, then sets the colours, sizes and g-prefixed
    ''' defaults that TbAllocate and the drawing code read.
    ''' </summary>
    Private Sub UserControl_Default()
        'Called when developing in the control container

        controlla()

        'Set up default properties

        pic_gantt.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF80)
        pic_gantt.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFFFFFF)


        pic_gantt.AllowDrop = False
        pic_main.BackColor = System.Drawing.ColorTranslator.FromOle(&H8000000F)
        pic_sfondoRis.BackColor = System.Drawing.ColorTranslator.FromOle(&H8000000F)
        lbl_risorse.Item(0).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
        lbl_risorse.Item(0).BackColor = System.Drawing.ColorTranslator.FromOle(&HC0)

        lbl_risorse.Item(0).Height = TwipsToPixelsY(450)
        lbl_risorse.Item(0).Width = TwipsToPixelsX(1500)
        lbl_scpro.Width = TwipsToPixelsX(1500)
        pic_calendarioP.BackColor = System.Drawing.ColorTranslator.FromOle(&H800000)
        pic_calendarioP.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFFFFFF)
        lbl_risorse.Item(0).Font = FontChangeName(ResFont, "Arial Bold 10")
        pic_calendarioP.Font = FontChangeName(ResFont, "Arial Narrow Bold 8")
        glng_RisW = 1500
        glng_RisH = 450
        glng_passoR = 450

        gint_H = 0
        gint_GanttZoom = 0
        ' Zoom factor is 2 to the minus zoom level; level 1 gives 0.5, which doubles pixel
        ' positions because TbAllocate divides by it.
        gsng_zoom = 2 ^ (-(gint_GanttZoom))
        gsng_mp = 10
        glng_GanttWin = 30
        gint_CalStyle = 0
        gdat_GanttIni = Today
        gdat_GanttRef = "#1/1/2000#"
        gint_GanttMode = 3
        gint_GanttBalance = 0
        gint_GanttLink = 0
        gint_GanttMulti = 0
        gint_LinkHide = 0
        gint_NwMode = 0
        gint_GanttTimeLine = 1
        gint_GanttDayLine = 0
        glng_GanttDayLineColor = System.Drawing.ColorTranslator.FromOle(&H0)
        gint_GanttLock = 1
        gint_GanttPanel = 2
        gint_GanttDropMode = 1
        gint_GanttNoSymbol = 0
        gint_GanttGrad = 0
        gint_GanttDropIn = 0
        gint_GanttScrollMode = 0
        gint_GanttToolTip = 1

        pic_NW.Item(0).BackColor = System.Drawing.ColorTranslator.FromOle(&H8080FF)
        gstr_ToolTipTitle = "Time Block data"
        gstr_ToolTipDesc = "Block"
        gstr_ToolTipUser = ""
        gstr_ToolTipStart = "Start"
        gstr_ToolTipEnd = "End"
        gstr_ToolTipBefore = "Before "
        gstr_ToolTipAfter = "After"
        gstr_ToolTipDur = "Duration"
        gint_SchUrgency = 100
        gint_SchBook = 80
        gint_SchEnd = 60
        gint_SchLevel = 40
        gint_SchSetup = 20

        ' Overrides the system colours set above, so both panels end up white.
        pic_main.BackColor = Color.White
        pic_sfondoRis.BackColor = Color.White


    End Sub

    ''' <summary>
    ''' Sets the seven toolbar buttons from gint_GanttPanel: 0 hides all, 1 enables only zoom and
    ''' print, 2 enables all, and 3 disables save and lock. Any other value leaves them unchanged.
    ''' </summary>
    Private Sub PanelRefresh()

        Select Case gint_GanttPanel
            Case 0	'hidden
                cmd_open.Visible = False
                cmd_save.Visible = False
                cmd_lock.Visible = False
                cmd_clear.Visible = False
                cmd_zoomin.Visible = False
                cmd_zoomout.Visible = False
                cmd_print.Visible = False

            Case 1	'Display
                cmd_open.Visible = True
                cmd_open.Enabled = False
                cmd_save.Visible = True
                cmd_save.Enabled = False
                cmd_lock.Visible = True
                cmd_lock.Enabled = False
                cmd_clear.Visible = True
                cmd_clear.Enabled = False
                cmd_zoomin.Visible = True
                cmd_zoomin.Enabled = True
                cmd_zoomout.Visible = True
                cmd_zoomout.Enabled = True
                cmd_print.Visible = True
                cmd_print.Enabled = True

            Case 2	'Manage
                cmd_open.Visible = True
                cmd_open.Enabled = True
                cmd_save.Visible = True
                cmd_save.Enabled = True
                cmd_lock.Visible = True
                cmd_lock.Enabled = True
                cmd_clear.Visible = True
                cmd_clear.Enabled = True
                cmd_zoomin.Visible = True
                cmd_zoomin.Enabled = True
                cmd_zoomout.Visible = True
                cmd_zoomout.Enabled = True
                cmd_print.Visible = True
                cmd_print.Enabled = True
            Case 3	'Edit
                cmd_open.Visible = True
                cmd_open.Enabled = True
                cmd_save.Visible = True
                cmd_save.Enabled = False
                cmd_lock.Visible = True
                cmd_lock.Enabled = False
                cmd_clear.Visible = True
                cmd_clear.Enabled = True
                cmd_zoomin.Visible = True
                cmd_zoomin.Enabled = True
                cmd_zoomout.Visible = True
                cmd_zoomout.Enabled = True
                cmd_print.Visible = True
                cmd_print.Enabled = True
        End Select
    End Sub
    ''' <summary>
    ''' At run time cmd_info is hidden unless the profile is 10, and the window layout is then
    ''' recomputed by finestra.
    ''' </summary>
    Private Sub UserControl_Aggiorna()

        If Not DesignMode And gint_profile <> 10 Then




            cmd_info.Visible = False

        End If
        finestra()


    End Sub
    Private Sub controlla()

        ' Reads the first nine characters of the "Run" value under ScNet\Settings, with "demo"
        ' when it is absent.
        gstr_sdk = Strings.Left(GetSetting("ScNet", "Settings", "Run", "demo"), 9)


        ' With a logging debugger attached, only gstr_testo2 is accepted; otherwise gstr_testo3 is
        ' accepted too. A mismatch sets profile 10 and shows the notice, and a match continues in
        ' controlla2.
        If System.Diagnostics.Debugger.IsLogging() Then
            gstr_sdk = Strings.Left(GetSetting("ScNet", "Settings", "Run", "demo"), 9)
            If gstr_sdk <> gstr_testo2 Then
                gint_profile = 10
                messaggio()

            Else
                controlla2()
            End If
        Else
            gstr_sdk = Strings.Left(GetSetting("ScNet", "Settings", "Run", "demo"), 9)
            If gstr_sdk <> gstr_testo2 And gstr_sdk <> gstr_testo3 Then
                gint_profile = 10
                messaggio()

            Else
                controlla2()
            End If

        End If

    End Sub
    Private Sub messaggio()
        MsgBox("Design license not available (maximun 10 Time Blocks): you have to register the full version!")
    End Sub

    ''' <summary>
    ''' Resource column width follows label 0; the Gantt area and calendar are placed just right of
    ''' it, and row height and row step both take label 0's height.
    ''' </summary>
    Private Sub ResRefresh()
        glng_RisW = PixelsToTwipsX(lbl_risorse.Item(0).Width)
        pic_risorse.Width = TwipsToPixelsX(glng_RisW)
        pic_sfondoRis.Width = TwipsToPixelsX(PixelsToTwipsX(pic_risorse.Width) + PixelsToTwipsX(pic_risorse.Left))
        pic_sfondoris2.Width = TwipsToPixelsX(PixelsToTwipsX(pic_risorse.Width) + PixelsToTwipsX(pic_risorse.Left))
        pic_gantt.Left = TwipsToPixelsX(PixelsToTwipsX(pic_risorse.Left) + PixelsToTwipsX(pic_risorse.Width))
        pic_calendario.Left = pic_gantt.Left
        glng_RisH = PixelsToTwipsY(lbl_risorse.Item(0).Height) ' Get the control height.
        glng_passoR = PixelsToTwipsY(lbl_risorse.Item(0).Height) - 0
    End Sub
    ''' <summary>
    ''' Returns 0 without change while any block or non-working entry exists, or when ID is not a
    ''' known resource.
    ''' </summary>
    Public Function ResClear(Optional ByRef ID As Short = 0) As Short

        Dim i, d, c As Short

        If UBound(MatNonWork) > 0 Or UBound(MatBlocks) > 0 Then
            ResClear = 0
            Exit Function
        End If
        If ID = 0 Then
            'delete all
            c = UBound(MatRisorse)
            ' Deleting all unloads labels 1 to c and sets c to 2, so the heights below shrink to
            ' one row.
            ReDim MatRisorse(0)
            For i = 1 To c
                lbl_risorse.Unload(i)
            Next i
            c = 2

        Else

            'delete 1
            c = UBound(MatRisorse)
            d = ResIndex(ID)
            If d = 0 Then
                ResClear = 0
                Exit Function
            End If


            If d < c Then
                ' Deleting one moves the last resource into the freed slot and copies its label
                ' look there; with 5 resources, deleting slot 2 leaves the former fifth in slot 2,
                ' so resource order changes.
                swapRes(MatRisorse, d, c)
                ToolTip1.SetToolTip(lbl_risorse.Item(d), ToolTip1.GetToolTip(lbl_risorse.Item(c)))

                lbl_risorse.Item(d).ForeColor = lbl_risorse.Item(c).ForeColor
                lbl_risorse.Item(d).BackColor = lbl_risorse.Item(c).BackColor
                lbl_risorse.Item(d).Font = FontChangeName(lbl_risorse.Item(d).Font, lbl_risorse.Item(c).Font.Name)
                lbl_risorse.Item(d).Left = lbl_risorse.Item(c).Left
                lbl_risorse.Item(d).Width = lbl_risorse.Item(c).Width
                lbl_risorse.Item(d).Height = lbl_risorse.Item(c).Height
                lbl_risorse.Item(d).Text = lbl_risorse.Item(c).Text

            End If
            lbl_risorse.Unload(c)

            ReDim Preserve MatRisorse(c - 1)
        End If
        ' Height is rows times row height plus 100 twips; c before removal means c - 1 rows
        ' remain, e.g. c 4 and 450 twips give 1450.
        pic_risorse.Height = TwipsToPixelsY(glng_RisH * (c - 1) + 100)
        pic_gantt.Height = TwipsToPixelsY(glng_RisH * (c - 1) + 100)
        ResClear = ID
    End Function
    ''' <summary>
    ''' Returns 1 after printing or 0 after showing the error. The capture copies screen pixels, so
    ''' pic_main must be visible and unobscured.
    ''' </summary>
    Public Function GanttPrint() As Short

        Dim PrintForm As New Microsoft.VisualBasic.PowerPacks.Printing.PrintForm
        Dim PrintFrame As New frm_stampa
        Dim pBitmap As New Bitmap(pic_main.Width, pic_main.Height)
        Dim GraphicsObject As Graphics = Graphics.FromImage(pBitmap)

        Dim coord As Point = pic_main.PointToScreen(New Point(0, 0))
        On Error GoTo err_
        GraphicsObject.CopyFromScreen(coord, New Point(0, 0), New Size(pic_main.Width, pic_main.Height))


        ' The capture goes through the clipboard into frm_stampa's picture, which replaces the
        ' clipboard's previous contents.
        My.Computer.Clipboard.SetImage(pBitmap)
        Application.DoEvents()
        PrintFrame.pic_stampa.Image = My.Computer.Clipboard.GetImage


        ' The frame is the picture width plus 150 twips wide and as tall as the Gantt area's
        ' bottom plus 800 twips.
        PrintFrame.Width = TwipsToPixelsX(PixelsToTwipsX(PrintFrame.pic_stampa.Width) + 150)
        PrintFrame.Height = TwipsToPixelsY(PixelsToTwipsY(pic_gantt.Height) + PixelsToTwipsY(pic_gantt.Top) + 800)
        ' A frame wider than it is tall prints in landscape.
        If PixelsToTwipsY(PrintFrame.Height) < PixelsToTwipsX(PrintFrame.Width) Then
            PrintForm.PrinterSettings.DefaultPageSettings.Landscape = True
        Else
            PrintForm.PrinterSettings.DefaultPageSettings.Landscape = False
        End If

        PrintFrame.Visible = True

        PrintForm.Print(PrintFrame, Microsoft.VisualBasic.PowerPacks.Printing.PrintForm.PrintOption.CompatibleModeClientAreaOnly)
        Application.DoEvents()
        PrintFrame.Close()
        GanttPrint = 1
exi:
        ' The print form is released on both paths; the bitmap stays with the clipboard.
        GraphicsObject.Dispose()
        PrintFrame.Dispose()
        Exit Function
err_:
        MsgBox(Err.Description & "(" & Err.Number & ")")
        GanttPrint = 0

        Resume exi
        Exit Function
    End Function

    ''' <summary>
    ''' Prints EndDate minus StartDate as consecutive screen frames; returns 1 when done, 0 on
    ''' error, and 0 without printing when the range is rejected.
    ''' </summary>
    Public Function GanttPrintMulti(ByRef StartDate As Date, ByRef EndDate As Date) As Short

        Dim i, p As Integer

        'Exits if the multi printing can't be done (otherwise frame too small) .

        On Error GoTo err_

        ' Needs at least one whole hour between the dates; 30 minutes apart gives 0 and exits.
        If DateDiff(DateInterval.Hour, StartDate, EndDate) <= 0 Then
            Exit Function
        End If

        ' EndDate may not fall after the window end, GanttWin days after GanttIni.
        If DateDiff(DateInterval.Hour, EndDate, DateAdd(DateInterval.Day, GanttWin, GanttIni)) < 0 Then
            Exit Function
        End If


        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Call GanttPan(0, StartDate)

        Application.DoEvents()
        GanttPrint()
        Application.DoEvents()
        ' After each print the chart pans to the current frame end; the loop stops once the frame
        ' end reaches or passes EndDate.
        Do
            p = DateDiff(DateInterval.Minute, GanttFrameEnd, EndDate)
            If p > 0 Then
                Call GanttPan(0, GanttFrameEnd)

                Application.DoEvents()

                GanttPrint()

                Application.DoEvents()
            Else
                Exit Do
            End If
        Loop
        GanttPrintMulti = 1
exi:
        ' Restores the cursor on both the normal and error paths.
        System.Windows.Forms.Cursor.Current = Cursors.Default
        Exit Function
err_:
        MsgBox(Err.Description & "(" & Err.Number & ")")
        GanttPrintMulti = 0
        Resume exi

        Exit Function

    End Function


End Class
