' A Windows form hosts a ScProOCX Gantt control, keeps it sized to the window and reports its
' clicks in message boxes. Form1_Load adds the control to the form and wires three of its events,
' and a GanttOpenClick runs demo. demo, and demoRun in the same way, clears any existing content,
' sets display properties, then adds resources, bar styles, non-working entries, tasks and links
' in that order, because later calls refer to numbers passed to earlier ones. demoRun also sets
' scheduling properties and ends by calling SchRun and showing GanttLastError when it is not
' empty.
Imports ScNet.ScProOCX
Imports System.Math
Public Class Form1

    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Created together with the form, but it only appears once Form1_Load adds it to Controls.
    ''' </summary>
    Dim myscnet As New ScNet.ScProOCX

    Private Sub Form1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click

    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Registered on the current AppDomain, so it sees exceptions from any thread; only
        ' terminating ones produce a message.
        AddHandler System.AppDomain.CurrentDomain.UnhandledException, AddressOf UnhandledExceptionEventRaised
        ' Added before the handlers are wired, so the control is part of the form before any of
        ' its events can reach this form.
        Me.Controls.Add(myscnet)

        AddHandler myscnet.TbClick, AddressOf Me.TBclick_eventhandler
        AddHandler myscnet.ResClick, AddressOf Me.RESclick_eventhandler
        AddHandler myscnet.GanttOpenClick, AddressOf Me.GanttOpenClick_eventhandler
    End Sub

    Public Sub UnhandledExceptionEventRaised(ByVal sender As Object, ByVal e As UnhandledExceptionEventArgs)

        ' Exceptions the runtime does not report as terminating are passed over without any
        ' message.
        If e.IsTerminating = True Then
            Dim MyObject = e.ExceptionObject
            MessageBox.Show(MyObject.ToString())
        End If

    End Sub

    Private Sub TBclick_eventhandler(ByVal myobj As Object, ByVal e As ScNet.ScProOCX.TbClickEventArgs)
        MsgBox(e.index)
    End Sub

    Private Sub RESclick_eventhandler(ByVal myobj As Object, ByVal e As ScNet.ScProOCX.ResClickEventArgs)
        MsgBox(e.index)
    End Sub

    ''' <summary>
    ''' Each GanttOpenClick rebuilds the whole demo plan from the start.
    ''' </summary>
    Private Sub GanttOpenClick_eventhandler(ByVal myobj As Object, ByVal e As System.EventArgs)
        demo()
    End Sub

    Private Sub Form1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Me.Width and Me.Height are the outer size, including border and caption, so the offsets
        ' keep the control inside; an 800 by 600 form gives a 790 by 564 control, and GanttResize
        ' is called only after both sizes are set.
        myscnet.Width = Me.Width - 10
        myscnet.Height = Me.Height - 36
        myscnet.GanttResize()
    End Sub

    Private Sub demo()
        ' Clears only when TbMax is positive, so a repeated click rebuilds from empty rather than
        ' adding onto the previous plan.
        If myscnet.TbMax > 0 Then
            myscnet.GanttClear()
            Me.Refresh()
        End If
        ' Captured once so that every DateAdd offset shares one base instant, while GanttIni uses
        ' Today, which is midnight; at 14:00 a 100 minute offset gives 15:40.
        Dim myorario As Date = Now
        myscnet.GanttIni = Today
        myscnet.GanttWin = 30
        myscnet.GanttDayLine = 1
        myscnet.GanttScrollMode = 0 'scroll=scroll triangle, 1= scroll = combolist
        myscnet.NwMode = 1
        myscnet.GanttToolTip = 1
        myscnet.GanttNoSymbol = 0
        myscnet.GanttMode = 3
        myscnet.GanttPanel = 2
        myscnet.GanttGrad = 1
        myscnet.ResHeight = 500
        Dim indexRes As Short

        indexRes = myscnet.ResAdd(1, "id1", "Engrave 1", "INC")
        indexRes = myscnet.ResAdd(2, "id2", "Press 1", "STA")
        indexRes = myscnet.ResAdd(3, "id3", "Press 2", "STA")
        indexRes = myscnet.ResAdd(4, "id4", "Binding", "ALL")
        myscnet.BarAdd(1, "id1", "First", RGB(0, 0, 0), RGB(255, 0, 0), 0, 70, 10, "Arial", 8, 0, 0)
        myscnet.BarAdd(2, "id2", "Second", RGB(0, 0, 255), RGB(255, 255, 0), 18, 70, 30, "Times New Roman", 8, 0, 1)
        myscnet.NwAdd(1, DateAdd(DateInterval.Minute, 2000, myorario), 4, 0, "Strike")
        myscnet.NwAdd(2, DateAdd(DateInterval.Minute, 2000, myorario), 4, 0, "Strike")
        myscnet.NwAdd(3, DateAdd(DateInterval.Minute, 2000, myorario), 4, 0, "Strike")
        myscnet.NwAdd(3, DateAdd(DateInterval.Minute, 300, DateAdd(DateInterval.Minute, 2000, myorario)), 5, 0, "Sciopero")

        Dim MyCaption As String
        MyCaption = "Engraving"

        ' The fourth argument matches the numbers given to ResAdd, here 1, 2 and 4; start offsets
        ' are 100, 500 and 900 minutes after myorario.
        myscnet.TbAdd(1, "id1", "64 Voyager", 1, DateAdd(DateInterval.Minute, 100, myorario), DateAdd(DateInterval.Day, 10, myorario), 5, 1, 1, MyCaption)
        myscnet.TbAdd(2, "id1", "48 Dreams", 1, DateAdd(DateInterval.Minute, 500, myorario), DateAdd(DateInterval.Day, 10, myorario), 5, 1, 1, MyCaption)
        myscnet.TbAdd(3, "id1", "36 Dreams", 1, DateAdd(DateInterval.Minute, 900, myorario), DateAdd(DateInterval.Day, 10, myorario), 5, 1, 2, MyCaption)
        MyCaption = "Press"
        myscnet.TbAdd(4, "id1", "64 Voyager", 2, DateAdd(DateInterval.Minute, 600, myorario), DateAdd(DateInterval.Day, 10, myorario), 18, 1, 1, MyCaption)
        myscnet.TbAdd(5, "id1", "48 Dreams", 2, DateAdd(DateInterval.Minute, 1000, myorario), DateAdd(DateInterval.Day, 10, myorario), 18, 1, 1, MyCaption)
        myscnet.TbAdd(6, "id1", "36 Dreams", 2, DateAdd(DateInterval.Minute, 2800, myorario), DateAdd(DateInterval.Day, 10, myorario), 8, 1, 1, MyCaption)
        MyCaption = "Binding"
        ' 80 / 3 is floating-point division in Visual Basic, giving 26.666..., not an integer 26.
        myscnet.TbAdd(7, "id1", "64 Voyager", 4, DateAdd(DateInterval.Minute, 2900, myorario), DateAdd(DateInterval.Day, 10, myorario), 80 / 3, 1, 1, MyCaption)

        ' The numbers match the first TbAdd arguments, chaining task 1 to 4 to 7, the three "64
        ' Voyager" tasks.
        myscnet.LinkAdd(1, 4)
        myscnet.LinkAdd(4, 7)
        myscnet.GanttLink = 1
        myscnet.LinkShow(0)

    End Sub

    Private Sub demoRun()
        If myscnet.TbMax > 0 Then
            myscnet.GanttClear()
            Me.Refresh()
        End If
        Dim myorario As Date = Now
        myscnet.GanttIni = Today
        myscnet.GanttWin = 15
        myscnet.GanttDayLine = 1
        myscnet.NwMode = 1
        myscnet.ToolTipUser = "User"
        myscnet.GanttToolTip = 1
        myscnet.GanttNoSymbol = 0
        myscnet.GanttMode = 3
        myscnet.GanttPanel = 2
        myscnet.GanttGrad = 1
        myscnet.SchEnd = 100
        myscnet.SchUrgency = 0
        myscnet.SchBook = 0
        myscnet.SchLevel = 0
        myscnet.SchSetup = 0
        myscnet.GanttBalance = 0
        Dim indexRes As Short

        indexRes = myscnet.ResAdd(1, "id1", "Engraving", "INC")
        indexRes = myscnet.ResAdd(2, "id2", "Press 1", "STA")
        ' indexRes still holds the result of ResAdd(2, ...), so both durations apply to "Press 1";
        ' moving these lines after another ResAdd would change which resource they set.
        myscnet.ResPrimaryDur(indexRes) = 2
        myscnet.ResSecondaryDur(indexRes) = 1
        indexRes = myscnet.ResAdd(3, "id3", "Press 2", "STA")
        indexRes = myscnet.ResAdd(4, "id4", "Binding", "ALL")
        indexRes = myscnet.ResAdd(48, "id4", "Binding", "ALL")
        myscnet.BarAdd(1, "id1", "First", RGB(0, 0, 0), RGB(255, 0, 0), 0, 70, 10, "Arial", 8, 0, 0)
        myscnet.BarAdd(2, "id2", "Second", RGB(0, 0, 255), RGB(255, 255, 0), 18, 70, 30, "Times New Roman", 8, 0, 1)
        myscnet.NwAdd(1, DateAdd(DateInterval.Minute, 2000, myorario), 4, 0, "Strike")
        myscnet.NwAdd(2, DateAdd(DateInterval.Minute, 2000, myorario), 4, 0, "")
        myscnet.NwAdd(3, DateAdd(DateInterval.Minute, 2000, myorario), 4, 0, "")
        myscnet.NwAdd(3, DateAdd(DateInterval.Minute, 300, DateAdd(DateInterval.Minute, 2000, myorario)), 5, 0, "")

        Dim MyCaption As String
        ' Set before any TbAdd call, after the resources and non-working entries are in place.
        myscnet.SchMode = 1
        MyCaption = "Engraving"

        myscnet.TbAdd(1, "id1", "64 Voyager", 1, DateAdd(DateInterval.Minute, 100, myorario), DateAdd(DateInterval.Day, 10, myorario), 5, 1, 1, MyCaption)
        myscnet.TbAdd(2, "id1", "48 Dreams", 1, DateAdd(DateInterval.Minute, 100, myorario), DateAdd(DateInterval.Day, 10, myorario), 5, 1, 1, MyCaption)
        myscnet.TbAdd(3, "id1", "36 Dreams", 1, DateAdd(DateInterval.Minute, 100, myorario), DateAdd(DateInterval.Day, 5, myorario), 5, 1, 1, MyCaption)
        MyCaption = "Press"
        Dim indextb As Short
        ' The value returned by TbAdd indexes TBoverlap, so the overlap applies only to task 4.
        indextb = myscnet.TbAdd(4, "id1", "64 Voyager", 2, DateAdd(DateInterval.Minute, 600, myorario), DateAdd(DateInterval.Day, 6, myorario), 5, 1, 1, MyCaption)
        myscnet.TBoverlap(indextb) = 0.5
        myscnet.TbAdd(5, "id1", "48 Dreams", 2, DateAdd(DateInterval.Minute, 600, myorario), DateAdd(DateInterval.Day, 6, myorario), 10, 1, 1, MyCaption)
        myscnet.TbAdd(6, "id1", "36 Dreams", 2, DateAdd(DateInterval.Minute, 600, myorario), DateAdd(DateInterval.Day, 6, myorario), 5, 1, 1, MyCaption)
        MyCaption = "Binding"
        myscnet.TbAdd(7, "id1", "64 Voyager", 4, DateAdd(DateInterval.Minute, 700, myorario), DateAdd(DateInterval.Day, 10, myorario), 80 / 3, 1, 1, MyCaption)
        myscnet.TbAdd(40, "id1", "48 Dreams", 48, DateAdd(DateInterval.Minute, 700, myorario), DateAdd(DateInterval.Day, 10, myorario), 80 / 3, 1, 1, MyCaption)

        myscnet.GanttLink = 1
        myscnet.LinkAdd(1, 4)
        myscnet.LinkAdd(2, 5)
        myscnet.LinkAdd(3, 6)
        myscnet.LinkAdd(4, 7)
        myscnet.LinkShow(0)
        ' Runs after all resources, tasks and links exist; problems are read back from the
        ' GanttLastError string right after the call.
        myscnet.SchRun(0)
        If myscnet.GanttLastError <> "" Then MsgBox(myscnet.GanttLastError)

    End Sub

End Class
