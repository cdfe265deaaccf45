' Stand-in for Infragistics.Win.UltraWinEditors and Infragistics.Win.UltraWinSchedule (no registry serves
' Infragistics): the date-time editor and the calendar combo are DateTimePickers that hold and return their value; the
' editor's input mask becomes the picker's format, and a spin button its up-down.
Imports System.Windows.Forms
Imports Infragistics.Win

Namespace Infragistics.Win.UltraWinEditors

    Public Class UltraDateTimeEditor
        Inherits DateTimePicker

        Private m_MaskInput As String

        Public Property DisplayStyle As EmbeddableElementDisplayStyle
        Public Property DropDownButtonDisplayStyle As ButtonDisplayStyle
        Public Property PromptChar As Char

        ''' <summary>The value as a date and time.</summary>
        Public Property DateTime As Date
            Get
                Return Value
            End Get
            Set(value As Date)
                Me.Value = value
            End Set
        End Property

        ''' <summary>The input mask ("hh:mm tt"): the picker shows and edits the value in that form.</summary>
        Public Property MaskInput As String
            Get
                Return m_MaskInput
            End Get
            Set(value As String)
                m_MaskInput = value
                Format = DateTimePickerFormat.Custom
                CustomFormat = value
            End Set
        End Property

        ''' <summary>Always shows spin buttons in place of the drop-down calendar.</summary>
        Public Property SpinButtonDisplayStyle As ButtonDisplayStyle
            Get
                Return If(ShowUpDown, ButtonDisplayStyle.Always, ButtonDisplayStyle.Default)
            End Get
            Set(value As ButtonDisplayStyle)
                ShowUpDown = value = ButtonDisplayStyle.Always
            End Set
        End Property
    End Class

End Namespace

Namespace Infragistics.Win.UltraWinSchedule

    ''' <summary>A date picked from a drop-down calendar; Value holds it. The designer brackets its settings with
    ''' BeginInit/EndInit, which have nothing to defer here.</summary>
    Public Class UltraCalendarCombo
        Inherits DateTimePicker
        Implements System.ComponentModel.ISupportInitialize

        Public Property NonAutoSizeHeight As Integer

        Public Sub New()
            Format = DateTimePickerFormat.Short
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
