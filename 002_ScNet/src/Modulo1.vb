' Holds the application-wide state and record layouts for a chart of resources, bars, work blocks,
' non-working periods and links between blocks, plus Win32 polygon and window-region calls. Main
' fills the globals from the program folder and from the ScNet/Settings registry values, and
' controlla2 then compares gstr_sdk with gstr_testo, gstr_testo2 and gstr_testo3 to set
' gint_profile, so it only sees the values Main assigns if Main has already run. The four swap
' routines exchange two elements of a record array in place, field by field. ToOra and ToDec2
' convert between decimal hours and text.
Option Explicit On
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports System.Math
Imports System

Module Modulo1
    ''' <summary>
    ''' Passed as nPolyFillMode to CreatePolygonRgn, where 2 selects GDI's winding fill rule, so
    ''' self-overlapping outlines are filled completely.
    ''' </summary>
    Public Const WINDING As Short = 2
    Public Const cdCClFullOpen As Integer = 2
    Public Const cdlCCRGBInit As Integer = 1
    ''' <summary>
    ''' Same value as the classic VB ScaleMode for pixels (3).
    ''' </summary>
    Public Const vbPixels As Short = 3

    ''' <summary>
    ''' Set by Main to the executable's folder with a trailing backslash, so a file name can be
    ''' appended directly.
    ''' </summary>
    Public gstr_DirDati As String
    ''' <summary>
    ''' Registry value Open, or "nodemo" when the setting is absent.
    ''' </summary>
    Public gstr_open As String
    '* license
    Public gstr_sdk As String
    ''' <summary>
    ''' GetSetting returns text, so the Frame value, or the default "32757", is converted implicitly
    ''' to Integer on assignment; stored text that is not a number fails at that conversion.
    ''' </summary>
    Public glng_frame As Integer
    Public gstr_user As String
    Public gstr_testo As String
    Public gstr_testo2 As String
    Public gstr_testo3 As String



    ''' <summary>
    ''' controlla2 only ever sets this to 32000 and never lowers it, so a value set earlier persists
    ''' when no string matches.
    ''' </summary>
    Public gint_profile As Short

    '* **************
    Public Structure POINTAPI
        ''' <summary>
        ''' Two 32-bit integers, the same layout as a Win32 POINT, so the structure can be passed
        ''' straight to the gdi32 polygon calls below.
        ''' </summary>
        Dim x As Integer
        Dim y As Integer
    End Structure
    Public Structure Bars
        Dim ID As Short
        Dim Key As String
        Dim Desc As String
        Dim ForeColor As Integer
        Dim BackColor As Integer
        Dim FillStyle As Short
        Dim BarSize As Short
        Dim BarStyle As Short
        Dim Font As String
        Dim FontSize As Single
        Dim Alignment As Short
        Dim BarTextID As Short
        Dim Fillcolor As Integer
    End Structure
    Public Structure Blocks
        ''' <summary>
        ''' ID, IDres and IDbar are Short, so identifiers are limited to -32768..32767.
        ''' </summary>
        Dim ID As Short ' Long{8}
        Dim Key As String     ' String{ 20}
        Dim Desc As String     ' String{30}
        Dim IDres As Short        'Integer {2}
        Dim IDbar As Short
        Dim TBdur As Single
        Dim TBbeg As Date
        Dim TBend As Date
        Dim TBdis As Date
        Dim TBnw As Single
        Dim TBgroup As Short
        Dim TBuser As String
        Dim TBsetup As String
        Dim TBurgency As Short
        Dim TBlevel As Short
        Dim TbLocked As Date 'blocco lavorazione
        Dim TBbook As Date ' prenotato dal
        Dim TBavv As Single ' percentuale avvanzamento
        Dim TBParam1 As Short
        Dim TBParam2 As Short
        Dim TBResLock As Short
        Dim TBoverlap As Single
    End Structure
    Public Structure Resources
        Dim ID As Short ' Long{8} autoincrement
        Dim Key As String     ' String{ 20}
        Dim Desc As String     ' String{30}
        Dim Group As String     '{Long 16}
        Dim PrimaryDur As Single
        Dim SecondaryDur As Single
        Dim ResMode As Single
        Dim ResEff As Short
    End Structure
    Public Structure NonWork
        'ID long, nwres string, nwbeg date, nwend date, nwdur single, nwtyp long'
        Dim NwRes As Short
        Dim NwBeg As Date
        Dim NWend As Date
        Dim NwDur As Single
        Dim NwType As Short
        Dim NwUser As String
        Dim NwBackColor As Integer

    End Structure
    Public Structure Links
        ''' <summary>
        ''' IDSource and IDTarget are Short like the ID field of Blocks.
        ''' </summary>
        Dim IDSource As Short
        Dim IDTarget As Short
        Dim Flag As Short

    End Structure
    Public Structure TBlock
        Dim BLbeg As Date
        Dim BLend As Date
        Dim BLdur As Single
        Dim BLimpo As String
    End Structure
    ''' <summary>
    ''' nCount is the number of vertices read from lpPoint; GDI closes the polygon by joining the
    ''' last point to the first.
    ''' </summary>
    Public Declare Function Polygon Lib "gdi32" (ByVal hDC As Integer, ByRef lpPoint As POINTAPI, ByVal nCount As Integer) As Integer
    ''' <summary>
    ''' Returns a region handle, or 0 when GDI cannot create the region.
    ''' </summary>
    Public Declare Function CreatePolygonRgn Lib "gdi32" (ByRef lpPoint As POINTAPI, ByVal nCount As Integer, ByVal nPolyFillMode As Integer) As Integer
    ''' <summary>
    ''' After a successful call the system takes ownership of hRgn, so the caller must not delete or
    ''' reuse that handle.
    ''' </summary>
    Public Declare Function SetWindowRgn Lib "USER32" (ByVal hWnd As Integer, ByVal hRgn As Integer, ByVal bRedraw As Boolean) As Integer

    '  swap/copy plda mymat(primo) a mymat (secondo)
    Public Sub swapBar(ByRef mymat() As Bars, ByRef index1 As Short, ByRef index2 As Short)
        ' Three-step exchange: labar keeps a copy of element index1 while index1 is overwritten
        ' with index2, then index2 receives the copy. Every one of the 13 fields of Bars is
        ' copied, so a field added to Bars must also be added to each of the three groups, or it
        ' stays at its old position. Equal indices leave the record unchanged; an index outside
        ' the array throws. The indices are ByRef but never modified.
        Dim labar As Bars
        '
        labar.ID = mymat(index1).ID
        labar.Key = mymat(index1).Key                                             '
        labar.Desc = mymat(index1).Desc ' 
        labar.ForeColor = mymat(index1).ForeColor
        labar.BackColor = mymat(index1).BackColor
        labar.FillStyle = mymat(index1).FillStyle
        labar.BarSize = mymat(index1).BarSize
        labar.BarStyle = mymat(index1).BarStyle
        labar.Font = mymat(index1).Font
        labar.FontSize = mymat(index1).FontSize
        labar.Alignment = mymat(index1).Alignment
        labar.BarTextID = mymat(index1).BarTextID
        labar.Fillcolor = mymat(index1).Fillcolor
        '
        mymat(index1).ID = mymat(index2).ID
        mymat(index1).Key = mymat(index2).Key
        mymat(index1).Desc = mymat(index2).Desc
        mymat(index1).ForeColor = mymat(index2).ForeColor
        mymat(index1).BackColor = mymat(index2).BackColor
        mymat(index1).FillStyle = mymat(index2).FillStyle
        mymat(index1).BarSize = mymat(index2).BarSize
        mymat(index1).BarStyle = mymat(index2).BarStyle
        mymat(index1).Font = mymat(index2).Font
        mymat(index1).FontSize = mymat(index2).FontSize
        mymat(index1).Alignment = mymat(index2).Alignment
        mymat(index1).BarTextID = mymat(index2).BarTextID
        mymat(index1).Fillcolor = mymat(index2).Fillcolor
        '
        mymat(index2).ID = labar.ID
        mymat(index2).Key = labar.Key
        mymat(index2).Desc = labar.Desc
        mymat(index2).ForeColor = labar.ForeColor
        mymat(index2).BackColor = labar.BackColor
        mymat(index2).FillStyle = labar.FillStyle
        mymat(index2).BarSize = labar.BarSize
        mymat(index2).BarStyle = labar.BarStyle
        mymat(index2).Font = labar.Font
        mymat(index2).FontSize = labar.FontSize
        mymat(index2).Alignment = labar.Alignment
        mymat(index2).BarTextID = labar.BarTextID
        mymat(index2).Fillcolor = labar.Fillcolor
    End Sub
    ''' <summary>
    ''' Same three-step exchange as swapBar for all 8 fields of Resources, using lares as the
    ''' temporary copy.
    ''' </summary>
    Public Sub swapRes(ByRef mymat() As Resources, ByRef index1 As Short, ByRef index2 As Short)
        Dim lares As Resources

        lares.ID = mymat(index1).ID
        lares.Key = mymat(index1).Key                                             '
        lares.Desc = mymat(index1).Desc ' 
        lares.Group = mymat(index1).Group
        lares.PrimaryDur = mymat(index1).PrimaryDur
        lares.SecondaryDur = mymat(index1).SecondaryDur
        lares.ResMode = mymat(index1).ResMode
        lares.ResEff = mymat(index1).ResEff
        '
        mymat(index1).ID = mymat(index2).ID
        mymat(index1).Key = mymat(index2).Key
        mymat(index1).Desc = mymat(index2).Desc
        mymat(index1).Group = mymat(index2).Group
        mymat(index1).PrimaryDur = mymat(index2).PrimaryDur
        mymat(index1).SecondaryDur = mymat(index2).SecondaryDur
        mymat(index1).ResMode = mymat(index2).ResMode
        mymat(index1).ResEff = mymat(index2).ResEff

        mymat(index2).ID = lares.ID
        mymat(index2).Key = lares.Key
        mymat(index2).Desc = lares.Desc
        mymat(index2).Group = lares.Group
        mymat(index2).PrimaryDur = lares.PrimaryDur
        mymat(index2).SecondaryDur = lares.SecondaryDur
        mymat(index2).ResMode = lares.ResMode
        mymat(index2).ResEff = lares.ResEff
    End Sub
    ''' <summary>
    ''' Same exchange for all 7 fields of NonWork, using lanw as the temporary copy.
    ''' </summary>
    Public Sub swapNW(ByRef mymat() As NonWork, ByRef index1 As Short, ByRef index2 As Short)
        Dim lanw As NonWork

        lanw.NwRes = mymat(index1).NwRes
        lanw.NwBeg = mymat(index1).NwBeg
        lanw.NWend = mymat(index1).NWend
        lanw.NwDur = mymat(index1).NwDur
        lanw.NwType = mymat(index1).NwType
        lanw.NwUser = mymat(index1).NwUser
        lanw.NwBackColor = mymat(index1).NwBackColor

        mymat(index1).NwRes = mymat(index2).NwRes
        mymat(index1).NwBeg = mymat(index2).NwBeg
        mymat(index1).NWend = mymat(index2).NWend
        mymat(index1).NwDur = mymat(index2).NwDur
        mymat(index1).NwType = mymat(index2).NwType
        mymat(index1).NwUser = mymat(index2).NwUser
        mymat(index1).NwBackColor = mymat(index2).NwBackColor


        mymat(index2).NwRes = lanw.NwRes
        mymat(index2).NwBeg = lanw.NwBeg
        mymat(index2).NWend = lanw.NWend
        mymat(index2).NwDur = lanw.NwDur
        mymat(index2).NwType = lanw.NwType
        mymat(index2).NwUser = lanw.NwUser
        mymat(index2).NwBackColor = lanw.NwBackColor

    End Sub
    ''' <summary>
    ''' Same exchange for all 22 fields of Blocks, using laBlock as the temporary copy. The fields
    ''' are copied in a different order from their declaration, so when adding a field, compare
    ''' against the structure itself rather than the order here.
    ''' </summary>
    Public Sub swapBlock(ByRef mymat() As Blocks, ByRef index1 As Short, ByRef index2 As Short)
        Dim laBlock As Blocks

        laBlock.ID = mymat(index1).ID
        laBlock.Key = mymat(index1).Key                                             '
        laBlock.Desc = mymat(index1).Desc ' 
        laBlock.IDres = mymat(index1).IDres
        laBlock.IDbar = mymat(index1).IDbar
        laBlock.TBdur = mymat(index1).TBdur
        laBlock.TBbeg = mymat(index1).TBbeg
        laBlock.TBend = mymat(index1).TBend
        laBlock.TBdis = mymat(index1).TBdis
        laBlock.TBgroup = mymat(index1).TBgroup
        laBlock.TBuser = mymat(index1).TBuser
        laBlock.TBnw = mymat(index1).TBnw
        laBlock.TbLocked = mymat(index1).TbLocked
        laBlock.TBbook = mymat(index1).TBbook
        laBlock.TBsetup = mymat(index1).TBsetup
        laBlock.TBurgency = mymat(index1).TBurgency
        laBlock.TBlevel = mymat(index1).TBlevel
        laBlock.TBavv = mymat(index1).TBavv
        laBlock.TBParam1 = mymat(index1).TBParam1
        laBlock.TBParam2 = mymat(index1).TBParam2
        laBlock.TBResLock = mymat(index1).TBResLock
        laBlock.TBoverlap = mymat(index1).TBoverlap

        '
        mymat(index1).ID = mymat(index2).ID
        mymat(index1).Key = mymat(index2).Key
        mymat(index1).Desc = mymat(index2).Desc
        mymat(index1).IDres = mymat(index2).IDres
        mymat(index1).IDbar = mymat(index2).IDbar
        mymat(index1).TBdur = mymat(index2).TBdur
        mymat(index1).TBbeg = mymat(index2).TBbeg
        mymat(index1).TBend = mymat(index2).TBend
        mymat(index1).TBdis = mymat(index2).TBdis
        mymat(index1).TBgroup = mymat(index2).TBgroup
        mymat(index1).TBuser = mymat(index2).TBuser
        mymat(index1).TBnw = mymat(index2).TBnw
        mymat(index1).TbLocked = mymat(index2).TbLocked
        mymat(index1).TBbook = mymat(index2).TBbook
        mymat(index1).TBsetup = mymat(index2).TBsetup
        mymat(index1).TBurgency = mymat(index2).TBurgency
        mymat(index1).TBlevel = mymat(index2).TBlevel
        mymat(index1).TBavv = mymat(index2).TBavv
        mymat(index1).TBParam1 = mymat(index2).TBParam1
        mymat(index1).TBParam2 = mymat(index2).TBParam2
        mymat(index1).TBResLock = mymat(index2).TBResLock
        mymat(index1).TBoverlap = mymat(index2).TBoverlap


        '
        mymat(index2).ID = laBlock.ID
        mymat(index2).Key = laBlock.Key
        mymat(index2).Desc = laBlock.Desc
        mymat(index2).IDres = laBlock.IDres
        mymat(index2).IDbar = laBlock.IDbar
        mymat(index2).TBdur = laBlock.TBdur
        mymat(index2).TBbeg = laBlock.TBbeg
        mymat(index2).TBend = laBlock.TBend
        mymat(index2).TBdis = laBlock.TBdis
        mymat(index2).TBgroup = laBlock.TBgroup
        mymat(index2).TBuser = laBlock.TBuser
        mymat(index2).TBnw = laBlock.TBnw
        mymat(index2).TbLocked = laBlock.TbLocked
        mymat(index2).TBbook = laBlock.TBbook
        mymat(index2).TBsetup = laBlock.TBsetup
        mymat(index2).TBurgency = laBlock.TBurgency
        mymat(index2).TBlevel = laBlock.TBlevel
        mymat(index2).TBavv = laBlock.TBavv
        mymat(index2).TBParam1 = laBlock.TBParam1
        mymat(index2).TBParam2 = laBlock.TBParam2
        mymat(index2).TBResLock = laBlock.TBResLock
        mymat(index2).TBoverlap = laBlock.TBoverlap
    End Sub

    ''' <summary>
    ''' Turns decimal hours into "hh:mm:ss". With 1.5, Ore = 1, Minuti = Int(0.5 * 60) = 30 and
    ''' Secondi = Int((1.5 - 1 - 0.5) * 3600) = 0, giving "01:30:00". A part gets a leading zero
    ''' only when its text is shorter than 2 characters, so 125.25 gives "125:15:00". Int rounds
    ''' down, so -0.5 gives Ore = -1 and "-1:30:00".
    ''' </summary>
    Public Function ToOra(ByRef OraD As Object) As String
        Dim Ore As Short, Minuti As Short, Secondi As Short
        Dim OreS As String, MinutiS As String, SecondiS As String
        Dim Risultato As String

        OreS = ""
        MinutiS = ""
        SecondiS = ""

        ' Int returns a Double that is narrowed to Short here, so inputs beyond 32767 hours
        ' overflow.
        Ore = Int(CDbl(OraD))
        Minuti = Int((OraD - Ore) * 60)
        Secondi = Int((OraD - Ore - (Minuti / 60)) * 3600)

        If Len(CStr(Ore)) < 2 Then OreS = "0"
        If Len(CStr(Minuti)) < 2 Then MinutiS = "0"
        If Len(CStr(Secondi)) < 2 Then SecondiS = "0"

        Risultato = OreS & CStr(Ore) & ":" & MinutiS & CStr(Minuti) & ":" & SecondiS & CStr(Secondi)
        Return Risultato
    End Function
    ''' <summary>
    ''' Parses text whose first token is hours and whose minutes lie between the second and third
    ''' spaces, so the token after the first space is skipped. For "8 h 30 m": Prima = 2, Seconda =
    ''' 4, Terza = 7, PrimaS = "8", SecondaS = "30", result 8 + 0.5 = 8.5.
    ''' </summary>
    Public Function ToDec2(ByRef OraS As String) As Single '
        Dim Prima As Integer, Seconda As Integer, Terza As Integer, PrimaS As String, SecondaS As String, TerzaS As String
        Dim Risultato As Single

        ' With no space Prima is 0 and Left gets -1; with fewer than three spaces Terza is 0 and
        ' Mid gets a negative length. Either way the call throws.
        Prima = InStr(1, OraS, " ")
        Seconda = InStr(Prima + 1, OraS, " ")
        Terza = InStr(Seconda + 1, OraS, " ")
        PrimaS = Left(OraS, Prima - 1)
        SecondaS = Mid(OraS, Seconda + 1, Terza - Seconda - 1)
        ' Seconds are always zero; nothing after the third space is read.
        TerzaS = 0

        ' The string parts are converted to numbers by late-bound arithmetic. Multiplying by
        ' 100000000, truncating with Int and dividing again keeps at most 8 decimals before the
        ' result is narrowed to Single.
        Risultato = Int(((PrimaS + (SecondaS / 60) + (TerzaS / 3600)) * 100000000)) / 100000000
        Return Risultato
    End Function
    ''' <summary>
    ''' Each comparison is independent; any one match sets 32000, and no match leaves gint_profile
    ''' as it was.
    ''' </summary>
    Public Sub controlla2()
        If gstr_sdk = gstr_testo Then gint_profile = 32000
        If gstr_sdk = gstr_testo2 Then
            gint_profile = 32000
        End If

        If gstr_sdk = gstr_testo3 Then
            gint_profile = 32000
        End If

    End Sub
    ''' <summary>
    ''' GetSetting reads from the current user's VB and VBA Program Settings area, under application
    ''' ScNet and section Settings, and returns the given default when a key is missing.
    ''' </summary>
    Public Sub Main()
        gstr_DirDati = My.Application.Info.DirectoryPath & "\"
        gstr_open = GetSetting("ScNet", "Settings", "Open", "nodemo")
        ' Only the first 9 characters of the Run value are kept, so controlla2 compares just that
        ' prefix. The default "demo" is shorter and is kept whole.
        gstr_sdk = Left(GetSetting("ScNet", "Settings", "Run", "demo"), 9)
        glng_frame = GetSetting("ScNet", "Settings", "Frame", "32757")

        ' Comparison strings read by controlla2 against gstr_sdk.
        gstr_testo2 = "SCNET20A0"
        gstr_testo3 = "SCNETUSER"

    End Sub
End Module
