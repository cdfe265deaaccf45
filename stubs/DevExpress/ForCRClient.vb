' Stand-in for DevExpress.XtraScheduler's scheduler control (no registry serves DevExpress), as 011's statistics report
' uses it: a timeline that draws its storage's resources as rows and each appointment as a bar on its resource's row,
' from Start onwards at the hour scale's width; the designer's view, appearance and option settings are kept.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports DevExpress.Utils

Namespace DevExpress.XtraScheduler
    Public Enum SchedulerViewType
        Timeline
    End Enum

    Public Enum SchedulerGroupType
        Resource
    End Enum

    Public Enum UsedAppointmentType
        None
    End Enum

    Public Enum AllowDisplayAppointmentForm
        Always
    End Enum

    Public Enum AppointmentContinueArrowDisplayType
        Auto
    End Enum

    Public Enum AppointmentTimeVisibility
        Never
    End Enum

    Public Enum AppointmentSnapToCellsMode
        Never
    End Enum

    Public Enum AppointmentTimeDisplayType
        Clock
    End Enum

    Public Enum AppointmentType
        Normal
    End Enum

    Public Class Appointment
        Friend ReadOnly Start As Date, [End] As Date
        Public Sub New(type As AppointmentType, start As Date, [end] As Date, subject As String)
            Me.Start = start
            Me.End = [end]
        End Sub
        Public ReadOnly Property ResourceIds As New List(Of Object)
    End Class

    Public Class Resource
        Friend ReadOnly Id As Object, Caption As String
        Public Sub New(id As Object, caption As String)
            Me.Id = id
            Me.Caption = caption
        End Sub
    End Class

    ''' <summary>A list whose changes repaint the controls that show it.</summary>
    Public Class StorageList(Of T)
        Inherits System.Collections.ObjectModel.Collection(Of T)
        Friend Changed As Action
        Protected Overrides Sub InsertItem(index As Integer, item As T)
            MyBase.InsertItem(index, item)
            If Changed IsNot Nothing Then Changed()
        End Sub
        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            If Changed IsNot Nothing Then Changed()
        End Sub
    End Class

    Public Class SchedulerStorage
        Inherits Component
        Implements ISupportInitialize
        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub
        Public ReadOnly Property Appointments As New StorageList(Of Appointment)
        Public ReadOnly Property Resources As New StorageList(Of Resource)
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class SchedulerColorSchema
        Public Property Cell As Color
        Public Property CellBorder As Color
        Public Property CellBorderDark As Color
        Public Property CellLight As Color
        Public Property CellLightBorder As Color
        Public Property CellLightBorderDark As Color
    End Class

    Public Class TimeRuler
    End Class

    Public MustInherit Class TimeScale
        Public Property Enabled As Boolean = True
        Public Property DisplayFormat As String = ""
        Public Property Width As Integer = 50
    End Class
    Public Class TimeScaleYear
        Inherits TimeScale
    End Class
    Public Class TimeScaleQuarter
        Inherits TimeScale
    End Class
    Public Class TimeScaleMonth
        Inherits TimeScale
    End Class
    Public Class TimeScaleWeek
        Inherits TimeScale
    End Class
    Public Class TimeScaleDay
        Inherits TimeScale
    End Class
    Public Class TimeScaleHour
        Inherits TimeScale
    End Class
    Public Class TimeScaleFixedInterval
        Inherits TimeScale
    End Class

    Public Class SchedulerAppearance
        Public ReadOnly Property Appointment As New AppearanceObject
        Public ReadOnly Property ResourceHeaderCaption As New AppearanceObject
        Public ReadOnly Property ResourceHeaderCaptionLine As New AppearanceObject
    End Class

    Public Class SchedulerOptionsBehavior
        Public Property ShowRemindersForm As Boolean = True
    End Class

    Public Class SchedulerOptionsCustomization
        Public Property AllowAppointmentCopy As UsedAppointmentType
        Public Property AllowAppointmentCreate As UsedAppointmentType
        Public Property AllowAppointmentDelete As UsedAppointmentType
        Public Property AllowAppointmentDrag As UsedAppointmentType
        Public Property AllowAppointmentDragBetweenResources As UsedAppointmentType
        Public Property AllowAppointmentEdit As UsedAppointmentType
        Public Property AllowAppointmentMultiSelect As Boolean = True
        Public Property AllowAppointmentResize As UsedAppointmentType
        Public Property AllowDisplayAppointmentForm As AllowDisplayAppointmentForm
        Public Property AllowInplaceEditor As UsedAppointmentType
    End Class

    Public Class ResourceHeaderOptions
        Public Property RotateCaption As Boolean = True
    End Class

    Public Class SchedulerOptionsView
        Public ReadOnly Property ResourceHeaders As New ResourceHeaderOptions
    End Class

    Public Class AppointmentDisplayOptions
        Public Property AppointmentHeight As Integer
        Public Property ContinueArrowDisplayType As AppointmentContinueArrowDisplayType
        Public Property EndTimeVisibility As AppointmentTimeVisibility
        Public Property ShowRecurrence As Boolean = True
        Public Property ShowReminder As Boolean = True
        Public Property SnapToCellsMode As AppointmentSnapToCellsMode
        Public Property StartTimeVisibility As AppointmentTimeVisibility
        Public Property TimeDisplayType As AppointmentTimeDisplayType
    End Class

    Public Class RulerView
        Public ReadOnly Property TimeRulers As New List(Of TimeRuler)
    End Class

    Public Class TimelineView
        Public ReadOnly Property Appearance As New SchedulerAppearance
        Public ReadOnly Property AppointmentDisplayOptions As New AppointmentDisplayOptions
        Public Property GroupSeparatorWidth As Integer
        Public Property ResourcesPerPage As Integer
        Public ReadOnly Property Scales As New List(Of TimeScale)
        Public Property ShowMoreButtons As Boolean = True
    End Class

    Public Class SchedulerViewRepository
        Public ReadOnly Property DayView As New RulerView
        Public ReadOnly Property WorkWeekView As New RulerView
        Public ReadOnly Property TimelineView As New TimelineView
    End Class

    ''' <summary>The timeline: resource captions down the left, the hours from Start across the top, a bar per
    ''' appointment in the appointment colour.</summary>
    Public Class SchedulerControl
        Inherits Control
        Implements ISupportInitialize
        Private m_Storage As SchedulerStorage
        Private m_Start As Date
        Private m_Updating As Integer
        Private Const CaptionWidth As Integer = 140, HeaderHeight As Integer = 20

        Public Sub New()
            DoubleBuffered = True
            BackColor = Color.White
        End Sub

        Public Property ActiveViewType As SchedulerViewType
        Public ReadOnly Property Appearance As New SchedulerAppearance
        Public Property GroupType As SchedulerGroupType
        Public ReadOnly Property LookAndFeel As New DevExpress.LookAndFeel.UserLookAndFeel
        Public ReadOnly Property OptionsBehavior As New SchedulerOptionsBehavior
        Public ReadOnly Property OptionsCustomization As New SchedulerOptionsCustomization
        Public ReadOnly Property OptionsView As New SchedulerOptionsView
        Public ReadOnly Property ResourceColorSchemas As New List(Of SchedulerColorSchema)
        Public Property ToolTipController As ToolTipController
        Public ReadOnly Property Views As New SchedulerViewRepository

        Public Property Start As Date
            Get
                Return m_Start
            End Get
            Set(value As Date)
                m_Start = value
                Invalidate()
            End Set
        End Property

        Public Property Storage As SchedulerStorage
            Get
                Return m_Storage
            End Get
            Set(value As SchedulerStorage)
                m_Storage = value
                If value IsNot Nothing Then
                    value.Appointments.Changed = AddressOf Changed
                    value.Resources.Changed = AddressOf Changed
                End If
                Invalidate()
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Public Sub BeginUpdate()
            m_Updating += 1
        End Sub
        Public Sub EndUpdate()
            m_Updating = Math.Max(0, m_Updating - 1)
            Changed()
        End Sub

        Private Sub Changed()
            If m_Updating = 0 Then Invalidate()
        End Sub

        ''' <summary>Pixels per hour: the hour scale's width when it is on, else the day scale's spread over 24 hours.</summary>
        Private Function HourWidth() As Single
            For Each s As TimeScale In Views.TimelineView.Scales
                If s.Enabled AndAlso TypeOf s Is TimeScaleHour Then Return s.Width
            Next
            Return 50.0F / 24
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            If m_Storage Is Nothing Then Return
            Dim g As Graphics = e.Graphics
            Dim hw As Single = HourWidth()
            Dim rows As Integer = Math.Max(1, If(Views.TimelineView.ResourcesPerPage > 0, Math.Min(m_Storage.Resources.Count, Views.TimelineView.ResourcesPerPage), m_Storage.Resources.Count))
            Dim rowHeight As Single = Math.Max(16, (Height - HeaderHeight) / CSng(rows))
            Dim barColor As Color = Views.TimelineView.Appearance.Appointment.BackColor
            If barColor.IsEmpty Then barColor = Color.Blue
            Using pen As New Pen(Color.Gainsboro), bar As New SolidBrush(barColor)
                Dim hour As Integer = 0
                Do While CaptionWidth + hour * hw < Width
                    Dim x As Single = CaptionWidth + hour * hw
                    g.DrawLine(pen, x, 0, x, Height)
                    g.DrawString(m_Start.AddHours(hour).ToString("HH:mm"), Font, Brushes.Black, x + 1, 2)
                    hour += 1
                Loop
                For i As Integer = 0 To m_Storage.Resources.Count - 1
                    Dim r As Resource = m_Storage.Resources(i)
                    Dim y As Single = HeaderHeight + i * rowHeight
                    g.DrawLine(pen, 0, y, Width, y)
                    g.DrawString(r.Caption, Font, Brushes.Black, New RectangleF(2, y + 2, CaptionWidth - 4, rowHeight - 4))
                    For Each a As Appointment In m_Storage.Appointments
                        If Not a.ResourceIds.Contains(r.Id) Then Continue For
                        Dim x As Single = CaptionWidth + CSng(a.Start.Subtract(m_Start).TotalHours) * hw
                        Dim w As Single = Math.Max(2, CSng(a.End.Subtract(a.Start).TotalHours) * hw)
                        Dim h As Single = If(Views.TimelineView.AppointmentDisplayOptions.AppointmentHeight > 0, Views.TimelineView.AppointmentDisplayOptions.AppointmentHeight, rowHeight / 2)
                        If x + w > CaptionWidth Then g.FillRectangle(bar, Math.Max(x, CaptionWidth), y + (rowHeight - h) / 2, w - Math.Max(0, CaptionWidth - x), h)
                    Next
                Next
            End Using
        End Sub

        Protected Overrides Sub OnResize(e As EventArgs)
            MyBase.OnResize(e)
            Invalidate()
        End Sub
    End Class
End Namespace
