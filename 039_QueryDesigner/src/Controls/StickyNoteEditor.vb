' Shows an editor form that builds a live StickyNote preview from the constructor's values and
' lets the user change its header, skin, word wrap, font size and tooltip. Each editor control
' calls ApplyChanges, which pushes the current values into the preview straight away. The m_
' fields stay as constructed until SaveAndStatusOK copies the preview's state back into them and
' sets Status. After the form closes, callers read Status and the properties to decide whether to
' use the edited values.
Imports DevExpress.XtraEditors
Imports QueryDesigner.Controls.StickyNote

Namespace Controls
Public Class StickyNoteEditor
    Inherits DevExpress.XtraEditors.XtraForm
    ''' <summary>
    ''' The preview control created in Load. It is Nothing before Load runs, which is why
    ''' ApplyChanges and the BubbleHelpText setter check it.
    ''' </summary>
    Private cSn As Controls.StickyNote
    Private m_HeaderText As String
    Private m_Skin As Controls.StickyNote.SkinTypes
    Private m_WrapText As Boolean
    Private m_FontSize As Single
    Private m_StickyNoteText As String
    ''' <summary>
    ''' True only after SaveAndStatusOK runs. Load and Cancel set it to False.
    ''' </summary>
    Private m_Status As Boolean
    Private m_Height As Integer
    Private m_Width As Integer
    Private m_BubbleHelpText As String
    ''' <summary>
    ''' Set by OK and Cancel so the Closing handler skips its save prompt. A close by any other
    ''' route, such as the title bar, prompts.
    ''' </summary>
    Private m_IgnoreClosingEvent As Boolean

    ''' <summary>
    ''' Only stores the values here. The preview itself is built in Load.
    ''' </summary>
    Public Sub New(ByVal HeaderText As String, ByVal Skin As Controls.StickyNote.SkinTypes, ByVal WrapText As Boolean, ByVal FontSize As Single, ByVal StickyNoteText As String, ByVal Height As Integer, ByVal Width As Integer, ByVal HeaderToolTip As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        m_HeaderText = HeaderText
        m_Skin = Skin
        m_WrapText = WrapText
        m_FontSize = FontSize
        m_StickyNoteText = StickyNoteText
        m_Height = Height
        m_Width = Width
        m_BubbleHelpText = HeaderToolTip
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Private Sub StickyNoteEditor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The preview is placed at (20, 40) inside DesignerContainer.
        Dim oControl As QueryDesigner.Controls.StickyNote = New QueryDesigner.Controls.StickyNote(DesignerContainer)
        oControl.Left = 20
        oControl.Top = 40
        oControl.SkinType = m_Skin
        oControl.Text = m_StickyNoteText
        oControl.HeaderText = m_HeaderText
        oControl.HeaderToolTip = ""
        oControl.ShowHeaderDate = False
        oControl.FontSize = m_FontSize
        oControl.NotePad.WordWrap = m_WrapText
        oControl.HeaderToolTip = m_BubbleHelpText
        ' If the control throws while being resized, Load still continues and the preview keeps
        ' its existing size.
        Try
            oControl.Height = m_Height
            oControl.Width = m_Width
        Catch ex As Exception
            Dim originalMessage As String = ex.Message
        End Try

        DesignerContainer.Controls.Add(oControl)
        ' Edit mode and in-place editing let the user type into the preview itself.
        ' SaveAndStatusOK reads that text back from NotePad.Text.
        oControl.EditMode(True)
        ' cSn is assigned before the combo boxes and spinner are set. Their change events call
        ' ApplyChanges, which exits while cSn is Nothing.
        cSn = oControl
        cSn.AllowInPlaceEditing = True
        txtHeaderText.Text = m_HeaderText
        txtBubbleHelpText.Text = m_BubbleHelpText
        ' Matches the combo item text to the enum name; for example, SkinTypes.Sky selects the
        ' item "Sky". If no item matches, the selection is left unchanged.
        Dim I As Integer = 0
        For I = 0 To cboSkin.Items.Count - 1
            If cboSkin.Items(I) = m_Skin.ToString Then
                cboSkin.SelectedIndex = I
                Exit For
            End If
        Next
        ' ApplyChanges turns wrapping on only when the text is "True". This stays consistent only
        ' if item 0 is "True".
        If m_WrapText = True Then
            cboWrapText.SelectedIndex = 0
        Else
            cboWrapText.SelectedIndex = 1
        End If
        uFontSize.Value = m_FontSize
        ' Reset after the setup above, which may have raised change events.
        m_Status = False
        m_IgnoreClosingEvent = False
    End Sub
    Public Property HeaderText() As String
        Get
            Return m_HeaderText
        End Get
        Set(ByVal Value As String)
            m_HeaderText = Value
        End Set
    End Property
    Public Property Skin() As Controls.StickyNote.SkinTypes
        Get
            Return m_Skin
        End Get
        Set(ByVal Value As Controls.StickyNote.SkinTypes)
            m_Skin = Value
        End Set
    End Property
    Public Property WrapText() As Boolean
        Get
            Return m_WrapText
        End Get
        Set(ByVal Value As Boolean)
            m_WrapText = Value
        End Set
    End Property
    Public Property FontSize() As Single
        Get
            Return m_FontSize
        End Get
        Set(ByVal Value As Single)
            m_FontSize = Value
        End Set
    End Property
    Public Property StickyNoteText() As String
        Get
            Return m_StickyNoteText
        End Get
        Set(ByVal Value As String)
            m_StickyNoteText = Value
        End Set
    End Property
    ''' <summary>
    ''' Tells the caller, after the form closes, whether the edited values were saved.
    ''' </summary>
    Public ReadOnly Property Status() As Boolean
        Get
            Return m_Status
        End Get
    End Property
    ''' <summary>
    ''' Reads and writes the preview directly, not m_Height, so Load must have run first.
    ''' </summary>
    Public Property StickyNoteHeight() As Integer
        Get
            Return cSn.Height
        End Get
        Set(ByVal Value As Integer)
            cSn.Height = Value
        End Set
    End Property
    Public Property StickyNoteWidth() As Integer
        Get
            Return cSn.Width
        End Get
        Set(ByVal Value As Integer)
            cSn.Width = Value
        End Set
    End Property
    ''' <summary>
    ''' Also updates the preview's tooltip once the preview exists.
    ''' </summary>
    Public Property BubbleHelpText() As String
        Get
            Return m_BubbleHelpText
        End Get
        Set(ByVal value As String)
            m_BubbleHelpText = value
            If Not cSn Is Nothing Then
                cSn.HeaderToolTip = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Fills the panel with a vertical gradient from white to a grey-violet and draws a raised 3D
    ''' border. It disposes the GDI objects it creates.
    ''' </summary>
    Private Sub Panel3_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel3.Paint
        Dim g As Graphics = e.Graphics
        Dim rect As Rectangle = New Rectangle(0, 0, Panel3.Width, Panel3.Height)
        Dim font As Font = New Font(Panel3.Font, FontStyle.Bold)
        Dim brush As Brush = New SolidBrush(Color.Black)
        Dim cphBrush As System.Drawing.Drawing2D.LinearGradientBrush
        cphBrush = New System.Drawing.Drawing2D.LinearGradientBrush(rect, Color.White, Color.FromArgb(165, 163, 189), System.Drawing.Drawing2D.LinearGradientMode.Vertical)
        g.FillRectangle(cphBrush, rect)
        ControlPaint.DrawBorder3D(g, rect, Border3DStyle.RaisedOuter)
        cphBrush.Dispose()
        brush.Dispose()
        font.Dispose()
    End Sub

    Private Sub btnApply_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnApply.Click
        ApplyChanges()
    End Sub
    ''' <summary>
    ''' Copies every editor control's current value into the preview, so each edit shows at once.
    ''' Skin text outside the listed cases leaves SkinType unchanged.
    ''' </summary>
    Private Sub ApplyChanges()
        If cSn Is Nothing Then
            Exit Sub
        End If
        cSn.HeaderText = txtHeaderText.Text
        Select Case cboSkin.Text
            Case "StickyNote"
                cSn.SkinType = StickyNote.SkinTypes.StickyNote
            Case "WinXP"
                cSn.SkinType = StickyNote.SkinTypes.WinXP
            Case "Asphalt"
                cSn.SkinType = StickyNote.SkinTypes.Asphalt
            Case "Sky"
                cSn.SkinType = StickyNote.SkinTypes.Sky
            Case "Caramel"
                cSn.SkinType = StickyNote.SkinTypes.Caramel
            Case "RedAlert"
                cSn.SkinType = StickyNote.SkinTypes.RedAlert
        End Select
        cSn.FontSize = uFontSize.Value
        If cboWrapText.Text = "True" Then
            cSn.NotePad.WordWrap = True
        Else
            cSn.NotePad.WordWrap = False
        End If
        cSn.HeaderToolTip = txtBubbleHelpText.Text
    End Sub
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        SaveAndStatusOK()
        Close()
    End Sub
    ''' <summary>
    ''' Copies values from the preview rather than from the editor controls, so text typed into the
    ''' preview is included. The tooltip comes straight from its textbox, so tooltip text is saved
    ''' even if it was not yet applied. Setting m_IgnoreClosingEvent first stops the Close that
    ''' follows OK from prompting again.
    ''' </summary>
    Private Sub SaveAndStatusOK()
        m_IgnoreClosingEvent = True
        m_HeaderText = cSn.HeaderText
        m_Skin = cSn.SkinType
        m_WrapText = cSn.NotePad.WordWrap
        m_FontSize = cSn.FontSize
        m_StickyNoteText = cSn.NotePad.Text
        m_Height = cSn.Height
        m_Width = cSn.Width
        m_BubbleHelpText = txtBubbleHelpText.Text
        m_Status = True
    End Sub
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Leaves the m_ fields as the constructor set them.
        m_IgnoreClosingEvent = True
        m_Status = False
        Close()
    End Sub

    Private Sub txtHeaderText_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHeaderText.LostFocus
        ApplyChanges()
    End Sub
    Private Sub cboSkin_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSkin.SelectedIndexChanged
        ApplyChanges()
    End Sub
    Private Sub cboWrapText_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboWrapText.SelectedIndexChanged
        ApplyChanges()
    End Sub
    Private Sub uFontSize_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uFontSize.ValueChanged
        ApplyChanges()
    End Sub

    Private Sub txtBubbleHelpText_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBubbleHelpText.LostFocus
        ApplyChanges()
    End Sub

    Private Sub txtBubbleHelpText_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBubbleHelpText.KeyUp
        ' Enter applies the changes and moves focus to the preview.
        If e.KeyCode = Keys.Enter Then
            ApplyChanges()
            ' Moves focus into the preview control.
            cSn.Select()
            e.Handled = True
        End If
    End Sub

    Private Sub StickyNoteEditor_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' The close is never cancelled here. Yes saves the values and sets Status to True, while
        ' No closes with Status still False.
        If m_IgnoreClosingEvent = False Then
            If MsgBox("Save Changes?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Save?") = MsgBoxResult.Yes Then
                SaveAndStatusOK()
            End If
        End If
    End Sub
End Class
End Namespace
