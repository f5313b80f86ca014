' Loads a saved Gantt schedule from a text file into the control, replacing whatever it held, and
' returns 1 on success or 0 on failure. Each record begins with a short type prefix followed by
' comma-delimited fields read in sequence with Input. A VR record sets the format version, which
' decides how many fields later RS and TB records carry. PR sets the mode, start date, window,
' zoom and timeline, while ST, RS, NW, TB and LN records are passed to BarAdd, ResAdd, NwAdd,
' TbAdd and LinkAdd. Records must come in dependency order, because TB records look up their
' resource index and LN records look up block indices from IDs already loaded.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports Modulo1

Partial Public Class ScProOCX
    Inherits System.Windows.Forms.ContainerControl
#Region "Metodi"

    'RIBBON: procedure per import / export bar e timeline

    Public Function GanttOpen(ByVal FilePath As String) As Short
        Dim intFile As Short
        Dim intWin As Short
        Dim strRec As String
        Dim intIdx As Short
        Dim strType As String
        ' Defaults to "1.0", so a file without a VR record ahead of its RS and TB records is read
        ' with the 1.0 field layout.
        Dim strVersion As String = "1.0"
        Dim strMode As String = ""
        Dim strIni As String = ""
        Dim strWin As String = ""
        Dim strZoom As String = ""
        Dim strTimeLine As String = ""
        Dim strBarID As String = ""
        Dim strBarKey As String = ""
        Dim strBarDesc As String = ""
        Dim strBarForecolor As String = ""
        Dim strBarBackcolor As String = ""
        Dim strBarFillStyle As String = ""
        Dim strBarFillColor As String = ""
        Dim strBarSize As String = ""
        Dim strBarStyle As String = ""
        Dim strBarFont As String = ""
        Dim strBarFontSize As String = ""
        Dim strBarAlignment As String = ""
        Dim strBarTextID As String = ""
        Dim strResID As String = ""
        Dim strResKey As String = ""
        Dim strResDesc As String = ""
        Dim strResGroup As String = ""
        Dim strResForecolor As String = ""
        Dim strResBackcolor As String = ""
        Dim strResAlignment As String = ""
        Dim strResFont As String = ""
        Dim strResFontSize As String = ""
        Dim strResPrimaryDur As String = ""
        Dim strResSecondaryDur As String = ""
        Dim strResMode As String = ""
        Dim strResEff As String = ""
        Dim strNwRes As String = ""
        Dim strNwType As String = ""
        Dim strNwDur As String = ""
        Dim strNwDate As String = ""
        Dim strNwEnd As String = ""
        Dim strNwUser As String = ""
        Dim strTbID As String = ""
        Dim strTbKey As String = ""
        Dim strTbDesc As String = ""
        Dim strTbRes As String = ""
        Dim strTbBar As String = ""
        Dim strTbDur As String = ""
        Dim strTbBeg As String = ""
        Dim strTbEnd As String = ""
        Dim strTbAva As String = ""
        Dim strTbNw As String = ""
        Dim strTbGroup As String = ""
        Dim strTbUser As String = ""
        Dim strTbBook As String = ""
        Dim strTbSetup As String = ""
        Dim strTbUrgency As String = ""
        Dim strTbLevel As String = ""
        Dim strTbLocked As String = ""
        Dim strTbAvv As String = ""
        Dim strTbParam1 As String = ""
        Dim strTbParam2 As String = ""
        Dim strTbResLock As String = ""
        Dim strTbOverlap As String = ""
        Dim strLnFrom As String = ""
        Dim strLnTo As String = ""
        Dim strLnFlag As String = ""

        ' Any failed conversion (CShort, CDate, CSng or CInt on an empty or malformed field) or
        ' I/O error jumps to ErrOpen. That path returns 0 and still closes the file through
        ' ExitOpen.
        On Error GoTo ErrOpen

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        ' Clears the current chart first, so loaded bars, resources and blocks do not mix with
        ' existing ones.
        GanttClear()
        ' Reset here; the timeline value read from PR is applied only after the whole file has
        ' been read, so an early stop leaves it at 0.
        GanttTimeLine = 0
        ' A profile value of zero is replaced with 10 before loading; any non-zero value is kept.
        If gint_profile = 0 Then
            gint_profile = 10
        End If
        ' Saves the current window value and forces 1 while loading. A PR record replaces the
        ' saved value, and the first NW or TB record, or the exit path, restores it.
        intWin = GanttWin
        GanttWin = 1

        intFile = FreeFile()
        FileOpen(intFile, FilePath, OpenMode.Input, OpenAccess.Read)
        Do While Not EOF(intFile)
            ' Reads five characters and keeps characters two and three as the record type. For
            ' example, a prefix written as "TB" with its quotes and a trailing comma yields TB.
            strType = Mid(InputString(intFile, 5), 2, 2)
            ' strRec starts as the bare type so an error while reading fields still names the
            ' record kind; RS, NW and TB replace it with a fuller summary once their fields are
            ' in.
            strRec = strType
            Select Case strType
                Case "VR"
                    Input(intFile, strVersion)
                Case "PR"
                    Input(intFile, strMode)
                    Input(intFile, strIni)
                    Input(intFile, strWin)
                    Input(intFile, strZoom)
                    ' Kept as text until the loop ends, then converted at the end of loading.
                    Input(intFile, strTimeLine)
                    GanttMode = CShort(strMode)
                    GanttIni = CDate(strIni)
                    ' The window value goes into intWin rather than GanttWin, so it takes effect
                    ' only when the first NW or TB record arrives or at exit.
                    intWin = CShort(strWin)
                    GanttZoom = CShort(strZoom)
                Case "ST"
                    Input(intFile, strBarID)
                    Input(intFile, strBarKey)
                    Input(intFile, strBarDesc)
                    Input(intFile, strBarForecolor)
                    Input(intFile, strBarBackcolor)
                    Input(intFile, strBarFillStyle)
                    Input(intFile, strBarFillColor)
                    Input(intFile, strBarSize)
                    Input(intFile, strBarStyle)
                    Input(intFile, strBarFont)
                    Input(intFile, strBarFontSize)
                    Input(intFile, strBarAlignment)
                    Input(intFile, strBarTextID)
                    ' All numeric fields are converted inline; the fill colour is not a BarAdd
                    ' parameter, so it is set afterwards on the index BarAdd returns.
                    intIdx = BarAdd(CShort(strBarID), strBarKey, strBarDesc, CInt(strBarForecolor), CInt(strBarBackcolor), CShort(strBarFillStyle), CShort(strBarSize), CShort(strBarStyle), strBarFont, CShort(strBarFontSize), CShort(strBarAlignment), CShort(strBarTextID))
                    BarFillColor(intIdx) = CInt(strBarFillColor)
                Case "RS"
                    ' RS field counts per version are 9 for 1.0 and 1.2, 12 for 2.0, and 13 for
                    ' 2.3 and 3.0. The reads must match the file exactly, because Input consumes
                    ' fields in order and a wrong count shifts every later field.
                    Select Case strVersion
                        Case "1.0", "1.2"
                            Input(intFile, strResID)
                            Input(intFile, strResKey)
                            Input(intFile, strResDesc)
                            Input(intFile, strResGroup)
                            Input(intFile, strResForecolor)
                            Input(intFile, strResBackcolor)
                            Input(intFile, strResAlignment)
                            Input(intFile, strResFont)
                            Input(intFile, strResFontSize)
                        Case "2.0"
                            Input(intFile, strResID)
                            Input(intFile, strResKey)
                            Input(intFile, strResDesc)
                            Input(intFile, strResGroup)
                            Input(intFile, strResForecolor)
                            Input(intFile, strResBackcolor)
                            Input(intFile, strResAlignment)
                            Input(intFile, strResFont)
                            Input(intFile, strResFontSize)
                            Input(intFile, strResPrimaryDur)
                            Input(intFile, strResSecondaryDur)
                            Input(intFile, strResMode)
                        Case "2.3", "3.0"
                            Input(intFile, strResID)
                            Input(intFile, strResKey)
                            Input(intFile, strResDesc)
                            Input(intFile, strResGroup)
                            Input(intFile, strResForecolor)
                            Input(intFile, strResBackcolor)
                            Input(intFile, strResAlignment)
                            Input(intFile, strResFont)
                            Input(intFile, strResFontSize)
                            Input(intFile, strResPrimaryDur)
                            Input(intFile, strResSecondaryDur)
                            Input(intFile, strResMode)
                            Input(intFile, strResEff)
                    End Select
                    strRec = "RS " & strResID & " KEY " & strResKey
                    ' Colours are stored as OLE integers and converted with
                    ' ColorTranslator.FromOle. These control-level properties are assigned once
                    ' per record ahead of ResAdd, so after loading they hold the last resource's
                    ' values.
                    ResForecolor = System.Drawing.ColorTranslator.FromOle(CInt(strResForecolor))
                    ResBackcolor = System.Drawing.ColorTranslator.FromOle(CInt(strResBackcolor))
                    ResFont = VB6.Support.FontChangeName(ResFont, strResFont)
                    ResAlignment = CShort(strResAlignment)
                    intIdx = ResAdd(CShort(strResID), strResKey, strResDesc, strResGroup)
                    ' The duration and mode fields exist only from 2.0 on, so they are applied by
                    ' index after ResAdd. Efficiency is added for 2.3 and 3.0 only.
                    If strVersion = "2.0" Then
                        ResPrimaryDur(intIdx) = CSng(strResPrimaryDur)
                        ResSecondaryDur(intIdx) = CSng(strResSecondaryDur)
                        ResMode(intIdx) = CShort(strResMode)
                    End If
                    If strVersion = "2.3" Or strVersion = "3.0" Then
                        ResPrimaryDur(intIdx) = CSng(strResPrimaryDur)
                        ResSecondaryDur(intIdx) = CSng(strResSecondaryDur)
                        ResMode(intIdx) = CShort(strResMode)
                        ResEff(intIdx) = CSng(strResEff)
                    End If
                Case "NW"
                    ' Only the first NW or TB record sees GanttWin still at 1 and switches it to
                    ' the saved window value; later records find it already set, unless that value
                    ' is itself 1.
                    If GanttWin = 1 Then
                        GanttWin = intWin
                    End If
                    Input(intFile, strNwRes)
                    Input(intFile, strNwType)
                    Input(intFile, strNwDur)
                    Input(intFile, strNwDate)
                    Input(intFile, strNwEnd)
                    Input(intFile, strNwUser)
                    strRec = "NW " & strNwRes & " " & strNwDate
                    ' The NW fields are passed to NwAdd in a different order from the file:
                    ' resource, date, duration as Single, then type.
                    intIdx = NwAdd(CShort(strNwRes), CDate(strNwDate), CSng(strNwDur), CShort(strNwType), strNwUser)
                Case "TB"
                    If GanttWin = 1 Then
                        GanttWin = intWin
                    End If
                    ' TB field counts per version are 12 for 1.0, 17 for 1.2, 18 for 2.0, 21 for
                    ' 2.3 and 22 for 3.0. Each newer layout appends fields to the previous one.
                    Select Case strVersion
                        Case "1.0"
                            Input(intFile, strTbID)
                            Input(intFile, strTbKey)
                            Input(intFile, strTbDesc)
                            Input(intFile, strTbRes)
                            Input(intFile, strTbBar)
                            Input(intFile, strTbDur)
                            Input(intFile, strTbBeg)
                            Input(intFile, strTbEnd)
                            Input(intFile, strTbAva)
                            Input(intFile, strTbNw)
                            Input(intFile, strTbGroup)
                            Input(intFile, strTbUser)
                        Case "1.2"
                            Input(intFile, strTbID)
                            Input(intFile, strTbKey)
                            Input(intFile, strTbDesc)
                            Input(intFile, strTbRes)
                            Input(intFile, strTbBar)
                            Input(intFile, strTbDur)
                            Input(intFile, strTbBeg)
                            Input(intFile, strTbEnd)
                            Input(intFile, strTbAva)
                            Input(intFile, strTbNw)
                            Input(intFile, strTbGroup)
                            Input(intFile, strTbUser)
                            Input(intFile, strTbBook)
                            Input(intFile, strTbSetup)
                            Input(intFile, strTbUrgency)
                            Input(intFile, strTbLevel)
                            Input(intFile, strTbLocked)
                        Case "2.0"
                            Input(intFile, strTbID)
                            Input(intFile, strTbKey)
                            Input(intFile, strTbDesc)
                            Input(intFile, strTbRes)
                            Input(intFile, strTbBar)
                            Input(intFile, strTbDur)
                            Input(intFile, strTbBeg)
                            Input(intFile, strTbEnd)
                            Input(intFile, strTbAva)
                            Input(intFile, strTbNw)
                            Input(intFile, strTbGroup)
                            Input(intFile, strTbUser)
                            Input(intFile, strTbBook)
                            Input(intFile, strTbSetup)
                            Input(intFile, strTbUrgency)
                            Input(intFile, strTbLevel)
                            Input(intFile, strTbLocked)
                            Input(intFile, strTbAvv)
                        Case "2.3"
                            Input(intFile, strTbID)
                            Input(intFile, strTbKey)
                            Input(intFile, strTbDesc)
                            Input(intFile, strTbRes)
                            Input(intFile, strTbBar)
                            Input(intFile, strTbDur)
                            Input(intFile, strTbBeg)
                            Input(intFile, strTbEnd)
                            Input(intFile, strTbAva)
                            Input(intFile, strTbNw)
                            Input(intFile, strTbGroup)
                            Input(intFile, strTbUser)
                            Input(intFile, strTbBook)
                            Input(intFile, strTbSetup)
                            Input(intFile, strTbUrgency)
                            Input(intFile, strTbLevel)
                            Input(intFile, strTbLocked)
                            Input(intFile, strTbAvv)
                            Input(intFile, strTbParam1)
                            Input(intFile, strTbParam2)
                            Input(intFile, strTbResLock)
                        Case "3.0"
                            Input(intFile, strTbID)
                            Input(intFile, strTbKey)
                            Input(intFile, strTbDesc)
                            Input(intFile, strTbRes)
                            Input(intFile, strTbBar)
                            Input(intFile, strTbDur)
                            Input(intFile, strTbBeg)
                            Input(intFile, strTbEnd)
                            Input(intFile, strTbAva)
                            Input(intFile, strTbNw)
                            Input(intFile, strTbGroup)
                            Input(intFile, strTbUser)
                            Input(intFile, strTbBook)
                            Input(intFile, strTbSetup)
                            Input(intFile, strTbUrgency)
                            Input(intFile, strTbLevel)
                            Input(intFile, strTbLocked)
                            Input(intFile, strTbAvv)
                            Input(intFile, strTbParam1)
                            Input(intFile, strTbParam2)
                            Input(intFile, strTbResLock)
                            Input(intFile, strTbOverlap)
                    End Select
                    strRec = "TB " & strTbID & " KEY " & strTbKey & " RES " & strTbRes & " USER " & strTbUser
                    ' Fields are passed out of file order: the seventh and eighth as dates, then
                    ' the sixth as Single, then the eleventh and the fifth as Short. The sixth is the
                    ' duration already scaled by the resource efficiency, which TbAdd applies again,
                    ' so it is passed unscaled.
                    intIdx = TbAdd(CShort(strTbID), strTbKey, strTbDesc, CShort(strTbRes), CDate(strTbBeg), CDate(strTbEnd), CSng(strTbDur) * ResEff(ResIndex(CShort(strTbRes))) / 100, CShort(strTbGroup), CShort(strTbBar), strTbUser)
                    ' TbAva is set for every version; the remaining fields depend on which version
                    ' layout supplied them.
                    TbAva(intIdx) = CDate(strTbAva)
                    ' Applies to every version except 1.0, including 1.2, which first adds the
                    ' lock, book, setup, urgency and level fields.
                    If strVersion <> "1.0" Then
                        TbLocked(intIdx) = CDate(strTbLocked)
                        TBbook(intIdx) = CDate(strTbBook)
                        TBsetup(intIdx) = strTbSetup
                        TBurgency(intIdx) = CShort(strTbUrgency)
                        TBlevel(intIdx) = CShort(strTbLevel)
                    End If
                    If strVersion = "2.0" Then
                        ' The TBavv value is written directly into the MatBlocks entry at the
                        ' index TbAdd returned.
                        MatBlocks(intIdx).TBavv = CSng(strTbAvv)
                    End If
                    If strVersion = "2.3" Then
                        MatBlocks(intIdx).TBavv = CSng(strTbAvv)
                        TBParam1(intIdx) = CShort(strTbParam1)
                        TBParam2(intIdx) = CShort(strTbParam2)
                        TBResLock(intIdx) = CShort(strTbResLock)
                    End If
                    If strVersion = "3.0" Then
                        MatBlocks(intIdx).TBavv = CSng(strTbAvv)
                        TBParam1(intIdx) = CShort(strTbParam1)
                        TBParam2(intIdx) = CShort(strTbParam2)
                        TBResLock(intIdx) = CShort(strTbResLock)
                        TBoverlap(intIdx) = CSng(strTbOverlap)
                    End If
                Case "LN"
                    Input(intFile, strLnFrom)
                    Input(intFile, strLnTo)
                    Input(intFile, strLnFlag)
                    ' The file stores block IDs, which TbIndexFromID turns into current indices
                    ' before LinkAdd. Both blocks must therefore have been loaded by earlier TB
                    ' records.
                    intIdx = LinkAdd(TbIndexFromID(CShort(strLnFrom)), TbIndexFromID(CShort(strLnTo)))
                Case Else
                    ' An unrecognised record type stops loading at once with result 0.
                    ' GanttTimeLine keeps its reset value of 0.
                    GanttOpen = 0
                    GoTo ExitOpen
            End Select
        Loop
        ' If the file had no PR record, strTimeLine is still empty, CShort raises an error, and
        ' the error path returns 0 instead of 1.
        GanttTimeLine = CShort(strTimeLine)
        GanttOpen = 1

' Reached on success, on an unknown record and, through Resume, after any error, so the file is
' closed, Zoom(0) runs and the cursor is restored in every case.
ExitOpen:
        ' GanttWin is still 1 here if no NW or TB record restored it, and also if the saved window
        ' value was 1. In either case the start date becomes today, overriding any PR date, and
        ' the saved window value is put back.
        If GanttWin = 1 Then
            GanttIni = Today
            GanttWin = intWin
        End If
        FileClose(intFile)
        Zoom(0)
        System.Windows.Forms.Cursor.Current = Cursors.Default
        Exit Function

' The message combines the last record summary with the error number and text. For example, a bad
' date in block 12 gives "GanttOpen - TB 12 KEY ... - ERR 13 - Type mismatch".
ErrOpen:
        GanttOpen = 0
        gstr_GanttLastError = "GanttOpen - " & strRec & " - ERR " & Err.Number & " - " & Err.Description
        ' Resume clears the error state and continues at ExitOpen, so cleanup runs without
        ' re-entering this handler.
        Resume ExitOpen
    End Function
#End Region
End Class
