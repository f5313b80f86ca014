Option Explicit On
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports System.Math
Imports System

Module Modulo1
    ''' <summary>
    ''' GDI fill mode value passed as nPolyFillMode to CreatePolygonRgn.
    ''' </summary>
    Public Const WINDING As Short = 2
    Public Const cdCClFullOpen As Integer = 2
    Public Const cdlCCRGBInit As Integer = 1
    Public Const vbPixels As Short = 3

    Public gstr_DirDati As String
    Public gstr_open As String
    '* license
    Public gstr_sdk As String
    Public glng_frame As Integer
    Public gstr_user As String
    Public gstr_testo As String
    Public gstr_testo2 As String
    Public gstr_testo3 As String



    Public gint_profile As Short

    '* **************
    Public Structure POINTAPI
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
    Public Declare Function Polygon Lib "gdi32" (ByVal hDC As Integer, ByRef lpPoint As POINTAPI, ByVal nCount As Integer) As Integer
    Public Declare Function CreatePolygonRgn Lib "gdi32" (ByRef lpPoint As POINTAPI, ByVal nCount As Integer, ByVal nPolyFillMode As Integer) As Integer
    ''' <summary>
    ''' On success the window takes over the region handle, so the caller must not delete that
    ''' region afterwards.
    ''' </summary>
    Public Declare Function SetWindowRgn Lib "USER32" (ByVal hWnd As Integer, ByVal hRgn As Integer, ByVal bRedraw As Boolean) As Integer

    '  swap/copy plda mymat(primo) a mymat (secondo)
    Public Sub swapBar(ByRef mymat() As Bars, ByRef id21 As Short, ByRef id22 As Short)
        Dim labar As Bars
        '
        labar.ID = mymat(id21).ID
        labar.Key = mymat(id21).Key                                             '
        labar.Desc = mymat(id21).Desc ' 
        labar.ForeColor = mymat(id21).ForeColor
        labar.BackColor = mymat(id21).BackColor
        labar.FillStyle = mymat(id21).FillStyle
        labar.BarSize = mymat(id21).BarSize
        labar.BarStyle = mymat(id21).BarStyle
        labar.Font = mymat(id21).Font
        labar.FontSize = mymat(id21).FontSize
        labar.Alignment = mymat(id21).Alignment
        labar.BarTextID = mymat(id21).BarTextID
        labar.Fillcolor = mymat(id21).Fillcolor
        '
        mymat(id21).ID = mymat(id22).ID
        mymat(id21).Key = mymat(id22).Key
        mymat(id21).Desc = mymat(id22).Desc
        mymat(id21).ForeColor = mymat(id22).ForeColor
        mymat(id21).BackColor = mymat(id22).BackColor
        mymat(id21).FillStyle = mymat(id22).FillStyle
        mymat(id21).BarSize = mymat(id22).BarSize
        mymat(id21).BarStyle = mymat(id22).BarStyle
        mymat(id21).Font = mymat(id22).Font
        mymat(id21).FontSize = mymat(id22).FontSize
        mymat(id21).Alignment = mymat(id22).Alignment
        mymat(id21).BarTextID = mymat(id22).BarTextID
        mymat(id21).Fillcolor = mymat(id22).Fillcolor
        '
        mymat(id22).ID = labar.ID
        mymat(id22).Key = labar.Key
        mymat(id22).Desc = labar.Desc
        mymat(id22).ForeColor = labar.ForeColor
        mymat(id22).BackColor = labar.BackColor
        mymat(id22).FillStyle = labar.FillStyle
        mymat(id22).BarSize = labar.BarSize
        mymat(id22).BarStyle = labar.BarStyle
        mymat(id22).Font = labar.Font
        mymat(id22).FontSize = labar.FontSize
        mymat(id22).Alignment = labar.Alignment
        mymat(id22).BarTextID = labar.BarTextID
        mymat(id22).Fillcolor = labar.Fillcolor
    End Sub
    ''' <summary>
    ''' Same field-by-field swap as swapBar; a field added to Resources must be added to all three
    ''' groups.
    ''' </summary>
    Public Sub swapRes(ByRef mymat() As Resources, ByRef id21 As Short, ByRef id22 As Short)
        Dim lares As Resources

        lares.ID = mymat(id21).ID
        lares.Key = mymat(id21).Key                                             '
        lares.Desc = mymat(id21).Desc ' 
        lares.Group = mymat(id21).Group
        lares.PrimaryDur = mymat(id21).PrimaryDur
        lares.SecondaryDur = mymat(id21).SecondaryDur
        lares.ResMode = mymat(id21).ResMode
        lares.ResEff = mymat(id21).ResEff
        '
        mymat(id21).ID = mymat(id22).ID
        mymat(id21).Key = mymat(id22).Key
        mymat(id21).Desc = mymat(id22).Desc
        mymat(id21).Group = mymat(id22).Group
        mymat(id21).PrimaryDur = mymat(id22).PrimaryDur
        mymat(id21).SecondaryDur = mymat(id22).SecondaryDur
        mymat(id21).ResMode = mymat(id22).ResMode
        mymat(id21).ResEff = mymat(id22).ResEff

        mymat(id22).ID = lares.ID
        mymat(id22).Key = lares.Key
        mymat(id22).Desc = lares.Desc
        mymat(id22).Group = lares.Group
        mymat(id22).PrimaryDur = lares.PrimaryDur
        mymat(id22).SecondaryDur = lares.SecondaryDur
        mymat(id22).ResMode = lares.ResMode
        mymat(id22).ResEff = lares.ResEff
    End Sub
    ''' <summary>
    ''' Same field-by-field swap; a field added to NonWork must be added to all three groups.
    ''' </summary>
    Public Sub swapNW(ByRef mymat() As NonWork, ByRef id21 As Short, ByRef id22 As Short)
        Dim lanw As NonWork

        lanw.NwRes = mymat(id21).NwRes
        lanw.NwBeg = mymat(id21).NwBeg
        lanw.NWend = mymat(id21).NWend
        lanw.NwDur = mymat(id21).NwDur
        lanw.NwType = mymat(id21).NwType
        lanw.NwUser = mymat(id21).NwUser
        lanw.NwBackColor = mymat(id21).NwBackColor

        mymat(id21).NwRes = mymat(id22).NwRes
        mymat(id21).NwBeg = mymat(id22).NwBeg
        mymat(id21).NWend = mymat(id22).NWend
        mymat(id21).NwDur = mymat(id22).NwDur
        mymat(id21).NwType = mymat(id22).NwType
        mymat(id21).NwUser = mymat(id22).NwUser
        mymat(id21).NwBackColor = mymat(id22).NwBackColor


        mymat(id22).NwRes = lanw.NwRes
        mymat(id22).NwBeg = lanw.NwBeg
        mymat(id22).NWend = lanw.NWend
        mymat(id22).NwDur = lanw.NwDur
        mymat(id22).NwType = lanw.NwType
        mymat(id22).NwUser = lanw.NwUser
        mymat(id22).NwBackColor = lanw.NwBackColor

    End Sub
    ''' <summary>
    ''' Same field-by-field swap; Blocks has the most fields, and any field left out here stays with
    ''' its old slot while the rest move.
    ''' </summary>
    Public Sub swapBlock(ByRef mymat() As Blocks, ByRef id21 As Short, ByRef id22 As Short)
        Dim laBlock As Blocks

        laBlock.ID = mymat(id21).ID
        laBlock.Key = mymat(id21).Key                                             '
        laBlock.Desc = mymat(id21).Desc ' 
        laBlock.IDres = mymat(id21).IDres
        laBlock.IDbar = mymat(id21).IDbar
        laBlock.TBdur = mymat(id21).TBdur
        laBlock.TBbeg = mymat(id21).TBbeg
        laBlock.TBend = mymat(id21).TBend
        laBlock.TBdis = mymat(id21).TBdis
        laBlock.TBgroup = mymat(id21).TBgroup
        laBlock.TBuser = mymat(id21).TBuser
        laBlock.TBnw = mymat(id21).TBnw
        laBlock.TbLocked = mymat(id21).TbLocked
        laBlock.TBbook = mymat(id21).TBbook
        laBlock.TBsetup = mymat(id21).TBsetup
        laBlock.TBurgency = mymat(id21).TBurgency
        laBlock.TBlevel = mymat(id21).TBlevel
        laBlock.TBavv = mymat(id21).TBavv
        laBlock.TBParam1 = mymat(id21).TBParam1
        laBlock.TBParam2 = mymat(id21).TBParam2
        laBlock.TBResLock = mymat(id21).TBResLock
        laBlock.TBoverlap = mymat(id21).TBoverlap

        '
        mymat(id21).ID = mymat(id22).ID
        mymat(id21).Key = mymat(id22).Key
        mymat(id21).Desc = mymat(id22).Desc
        mymat(id21).IDres = mymat(id22).IDres
        mymat(id21).IDbar = mymat(id22).IDbar
        mymat(id21).TBdur = mymat(id22).TBdur
        mymat(id21).TBbeg = mymat(id22).TBbeg
        mymat(id21).TBend = mymat(id22).TBend
        mymat(id21).TBdis = mymat(id22).TBdis
        mymat(id21).TBgroup = mymat(id22).TBgroup
        mymat(id21).TBuser = mymat(id22).TBuser
        mymat(id21).TBnw = mymat(id22).TBnw
        mymat(id21).TbLocked = mymat(id22).TbLocked
        mymat(id21).TBbook = mymat(id22).TBbook
        mymat(id21).TBsetup = mymat(id22).TBsetup
        mymat(id21).TBurgency = mymat(id22).TBurgency
        mymat(id21).TBlevel = mymat(id22).TBlevel
        mymat(id21).TBavv = mymat(id22).TBavv
        mymat(id21).TBParam1 = mymat(id22).TBParam1
        mymat(id21).TBParam2 = mymat(id22).TBParam2
        mymat(id21).TBResLock = mymat(id22).TBResLock
        mymat(id21).TBoverlap = mymat(id22).TBoverlap


        '
        mymat(id22).ID = laBlock.ID
        mymat(id22).Key = laBlock.Key
        mymat(id22).Desc = laBlock.Desc
        mymat(id22).IDres = laBlock.IDres
        mymat(id22).IDbar = laBlock.IDbar
        mymat(id22).TBdur = laBlock.TBdur
        mymat(id22).TBbeg = laBlock.TBbeg
        mymat(id22).TBend = laBlock.TBend
        mymat(id22).TBdis = laBlock.TBdis
        mymat(id22).TBgroup = laBlock.TBgroup
        mymat(id22).TBuser = laBlock.TBuser
        mymat(id22).TBnw = laBlock.TBnw
        mymat(id22).TbLocked = laBlock.TbLocked
        mymat(id22).TBbook = laBlock.TBbook
        mymat(id22).TBsetup = laBlock.TBsetup
        mymat(id22).TBurgency = laBlock.TBurgency
        mymat(id22).TBlevel = laBlock.TBlevel
        mymat(id22).TBavv = laBlock.TBavv
        mymat(id22).TBParam1 = laBlock.TBParam1
        mymat(id22).TBParam2 = laBlock.TBParam2
        mymat(id22).TBResLock = laBlock.TBResLock
        mymat(id22).TBoverlap = laBlock.TBoverlap
    End Sub

    ''' <summary>
    ''' Turns decimal hours into "hh:mm:ss", each part truncated, not rounded: 1.5 gives "01:30:00",
    ''' 0.25 gives "00:15:00".
    ''' </summary>
    Public Function ToOra(ByRef OraD As Object) As String
        ' Short parts hold at most 32767 hours; a larger value overflows on conversion.
        Dim Ore As Short, Minuti As Short, Secondi As Short
        Dim OreS As String, MinutiS As String, SecondiS As String
        Dim Risultato As String

        OreS = ""
        MinutiS = ""
        SecondiS = ""

        ' Int rounds toward minus infinity, so for negative input the hours are the next lower
        ' whole number.
        Ore = Int(CDbl(OraD))
        Minuti = Int((OraD - Ore) * 60)
        Secondi = Int((OraD - Ore - (Minuti / 60)) * 3600)

        ' Only one leading zero is added, so 100 hours prints as "100".
        If Len(CStr(Ore)) < 2 Then OreS = "0"
        If Len(CStr(Minuti)) < 2 Then MinutiS = "0"
        If Len(CStr(Secondi)) < 2 Then SecondiS = "0"

        Risultato = OreS & CStr(Ore) & ":" & MinutiS & CStr(Minuti) & ":" & SecondiS & CStr(Secondi)
        Return Risultato
    End Function
    Public Function ToDec2(ByRef OraS As String) As Single '
        Dim Prima As Integer, Seconda As Integer, Terza As Integer, PrimaS As String, SecondaS As String, TerzaS As String
        Dim Risultato As Single

        ' The text is split on single spaces and needs at least three; with fewer, Left or Mid
        ' gets a negative length and throws.
        Prima = InStr(1, OraS, " ")
        Seconda = InStr(Prima + 1, OraS, " ")
        Terza = InStr(Seconda + 1, OraS, " ")
        PrimaS = Left(OraS, Prima - 1)
        ' Minutes are read between the second and third space, so the field between the first and
        ' second space is never used; "8 h 30 m" gives 8 and 30.
        SecondaS = Mid(OraS, Seconda + 1, Terza - Seconda - 1)
        ' The seconds term is always 0, so the result carries only hours and minutes.
        TerzaS = 0

        ' The strings are converted to numbers at run time, so a non-numeric part throws. The sum
        ' is cut to 8 decimals before it becomes a Single: "1 h 20 m" gives 1.33333333.
        Risultato = Int(((PrimaS + (SecondaS / 60) + (TerzaS / 3600)) * 100000000)) / 100000000
        Return Risultato
    End Function
    ''' <summary>
    ''' Sets gint_profile to 32000 when gstr_sdk equals any of the three texts; with no match the
    ''' earlier value stays. Run it after Main has filled gstr_sdk and the texts.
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
    Public Sub Main()
        ' The trailing backslash lets callers append file names directly.
        gstr_DirDati = My.Application.Info.DirectoryPath & "\"
        ' GetSetting reads the current user's VB program settings under ScNet\Settings and returns
        ' the default when the value is absent.
        gstr_open = GetSetting("ScNet", "Settings", "Open", "nodemo")
        ' Keeps at most 9 characters, the length of the texts set below, which controlla2 compares
        ' against; the default "demo" matches neither of them.
        gstr_sdk = Left(GetSetting("ScNet", "Settings", "Run", "demo"), 9)
        ' The registry text is converted to Integer implicitly, so a non-numeric value throws
        ' here.
        glng_frame = GetSetting("ScNet", "Settings", "Frame", "32757")

        gstr_testo2 = "SCNET20A0"
        gstr_testo3 = "SCNETUSER"

    End Sub
End Module
