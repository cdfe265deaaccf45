' Hosts the editing canvas for one job design and routes user input, repaint requests and server
' replies to the XDocument that holds the design. The canvas is a scrollable panel created in New.
' RepaintObjects composes the whole picture into a back-buffer bitmap and copies it to the panel
' in one step, and it runs on paint, scroll, document and grid-size events. A drop on the panel
' passes a type code through job-type, license and assembly checks before the document adds an
' icon. The Delete key removes selected icons, or the highlighted connector, and resets the run
' timing of icons left unconnected. A docked properties pane in dm shows the selected icon or the
' document, and its layout round-trips through propdock.xml in the application folder. The form
' subscribes to the shared MyConnection in Load and unsubscribes when the connection or the form
' closes.
Imports PelreTo.PririRia
Imports DrataRa.CRFileSystemRoutines
Imports System.ComponentModel

Imports System.IO
Imports System.Windows.Forms
Imports System.Drawing
Imports SmartX.VelleRio
Imports RTL.CRText
Imports XDoc.CRDocument

''' <summary>
''' Each form owns one XDocument and its canvas, plus per-form state: the last mouse position, the
''' back buffer and a closing flag. Settings that outlive the form, such as Globals.WasPropertiesUp,
''' MyConnection and MyCurrentAssemblies, are global and shared with every other open design.
''' </summary>
Public Class XFormDoc
    ''' <summary>
    ''' Because the field is declared WithEvents, the handlers marked Handles XDoc.* are bound to
    ''' whatever object is assigned here: CodeStoreClicked, ConnectorAttached, OpenDesignEvent,
    ''' Invalidate and RefreshProperties. The document's RepaintObjects event is the exception and
    ''' is wired by hand in Load.
    ''' </summary>
    Public WithEvents XDoc As XDoc.CRDocument.XDocument
    ''' <summary>
    ''' New passes this field to the XDocument constructor before the field has been given a value
    ''' in this class. Cleanup uses it as the signal for whether the document's own Properties form
    ''' should be closed.
    ''' </summary>
    Public PropForm As XDoc.CRDocument.PropertyForm
    ''' <summary>
    ''' Last pointer position over the work area, in panel client coordinates, written by
    ''' WorkArea_MouseMove. WorkArea_Click reads it for the connector hot-spot test because a Click
    ''' event carries no position.
    ''' </summary>
    Private mx, my As Integer
    Public WorkArea As MyCustomPanel
    ''' <summary>
    ''' Set False in Load and True in Closing once the close goes ahead. Deactivate reads it so that
    ''' the docking layout and pane visibility are not recorded again while the form is shutting
    ''' down.
    ''' </summary>
    Private IsClosing As Boolean

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' The panel is built in code rather than placed by the designer, so its events are
        ' attached with AddHandler below instead of Handles clauses. Fill docking makes it cover
        ' the client area, and AutoScroll lets a design extend past the visible region.
        WorkArea = New MyCustomPanel
        Controls.Add(WorkArea)
        WorkArea.AutoScroll = True
        WorkArea.AllowDrop = True
        WorkArea.BackColor = Color.White
        WorkArea.Dock = DockStyle.Fill
        WorkArea.Visible = True
        ' Starting empty means RepaintObjects draws no compile-date line until a caller sets this
        ' field.
        LastCompileDate = ""

        ' The Paint, scroll and document Invalidate paths all end in RepaintObjects, so anything
        ' that moves or uncovers the panel redraws the full back buffer.
        AddHandler WorkArea.Paint, AddressOf WorkArea_Paint
        AddHandler WorkArea.DragEnter, AddressOf WorkArea_DragEnter
        AddHandler WorkArea.DragDrop, AddressOf WorkArea_DragDrop
        AddHandler WorkArea.Click, AddressOf WorkArea_Click
        AddHandler WorkArea.DoubleClick, AddressOf WorkArea_DblClick
        AddHandler WorkArea.MouseMove, AddressOf WorkArea_MouseMove
        ' OnVScroll and OnHScroll are raised by MyCustomPanel. A repaint on each scroll keeps the
        ' bitmap copied to the panel in step with the new scroll position.
        AddHandler WorkArea.OnVScroll, AddressOf WorkArea_OnVScroll
        AddHandler WorkArea.OnHScroll, AddressOf WorkArea_OnHScroll
        ' The document receives the work area to draw into, along with the shared server
        ' connection, the wait time and the current roles. It has to exist before the grid handler
        ' below, whose lambda dereferences XDoc, and before CurrentUserName is set on it.
        XDoc = New XDoc.CRDocument.XDocument("Untitled", WorkArea, PropForm, MyConnection, Globals.ServerWaitTime, Globals.MyCurrentRoles)
        Me.XDoc.CurrentUserName = CurrentUsername
        ' An edit in the docked properties pane changes the design, as one in the design's property form does.
        AddHandler Properties.PropertyGrid1.PropertyValueChanged, Sub()
                                                                       XDoc.DocumentChanged = True
                                                                       RepaintObjects()
                                                                   End Sub
        Text = "Untitled"
    End Sub

    ''' <summary>
    ''' Sets the document grid size to 20 pixels, and sizes the remembered property pane to a
    ''' quarter of the primary screen width and half its height. On a 1920 by 1080 screen, for
    ''' example, LastPropertyWidth becomes 480 and LastPropertyHeight becomes 540.
    ''' </summary>
    Private Sub XFormDoc_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Left As Integer
        Dim Top As Integer
        Me.XDoc.GridSize = 20
        Dim userBounds As Rectangle = Screen.PrimaryScreen.Bounds
        ' The locals named Left and Top actually hold the screen width and height, not a position.
        Left = userBounds.Width
        userBounds = Screen.PrimaryScreen.Bounds
        Top = userBounds.Height
        LastPropertyWidth = CInt(Left * 0.25)
        LastPropertyHeight = CInt(Top * 0.5)

        ' Raises SetZoom with True for the host as the form loads.
        RaiseEvent SetZoom(Me, True)
        ' The connection is shared and outlives this form, so these handlers are removed again in
        ' ServerConnectionClosed and XFormDoc_Closing. If they stayed attached, the connection
        ' would keep calling into a closed form.
        AddHandler MyConnection.DataReceived, AddressOf MyConnection_DataReceived
        AddHandler MyConnection.ConnectionClosed, AddressOf ServerConnectionClosed
        ' Set the Back Buffer image
        offScreenBmp = New Bitmap(WorkArea.Width, WorkArea.Height)
        ' Get a graphics device for the buffer image
        offScreenDC = Graphics.FromImage(offScreenBmp)

        ' Repaint requests from the document reach this form only from this point on, because the
        ' handler is attached in Load rather than in New.
        If Not Me.XDoc Is Nothing Then
            AddHandler Me.XDoc.RepaintObjects, AddressOf RepaintObjects
        End If

        IsClosing = False
    End Sub

    Public Delegate Sub SetCursorDelegate(ByVal c As System.Windows.Forms.Cursor)

    ''' <summary>
    ''' When called from a thread other than the one that created the form, SetCursor re-enters
    ''' itself through Invoke. Invoke blocks the caller until the UI thread has changed the cursor.
    ''' MyConnection_DataReceived, ServerConnectionClosed and Closing all reset the cursor through
    ''' this path.
    ''' </summary>
    Public Sub SetCursor(ByVal c As System.Windows.Forms.Cursor)
        If InvokeRequired Then
            Invoke(New SetCursorDelegate(AddressOf SetCursor), New Object() {c})
        Else
            Cursor = c
        End If
    End Sub

    ''' <summary>
    ''' Acts only when PropForm is set. It then closes the document's Properties form and clears
    ''' both references, so a second call does nothing.
    ''' </summary>
    Public Sub Cleanup()
        If Not PropForm Is Nothing Then
            PropForm = Nothing
            XDoc.Properties.Close()
            XDoc.Properties = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Back buffer and its Graphics, sized to the work area. Both are created in Load and replaced
    ''' in RepaintObjects whenever the panel size changes. The Graphics draws into the bitmap, so it
    ''' is disposed first.
    ''' </summary>
    Dim offScreenBmp As Bitmap
    Dim offScreenDC As Graphics
    ''' <summary>
    ''' The supplied e.Graphics is ignored. RepaintObjects draws through a Graphics it creates for
    ''' the panel, so painting behaves the same whether it starts here or in any other caller.
    ''' </summary>
    Private Sub WorkArea_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        RepaintObjects()
    End Sub

    ''' <summary>
    ''' Builds the frame in a fixed order: white fill, title, optional watermark, the
    ''' job-information block at the bottom left, then per-icon annotations and finally the
    ''' document's connectors. The finished bitmap is then copied to the panel in a single
    ''' DrawImage, so the screen never shows a half-drawn frame. Inner Try blocks let one failing
    ''' section, or one failing icon, skip its own drawing while the rest still paints. The outer
    ''' Catch keeps a paint error from leaving the method.
    ''' </summary>
    Public Sub RepaintObjects()
        ' *****************************************************
        ' draw all objects to display
        Dim myBrush As Brush
        Dim myFont As Font
        Dim myFont2 As Font
        Dim CRObjectIcon As XDoc.CRDocument.CRObjectIcon

        Dim iOrder As String = ""
        Dim strTemp As String = ""
        Dim iconSize As Size
        Dim ImageRect As Rectangle
        Dim strArrayNCV() As String
        Dim SplitChar(0) As String
        Dim hasInfo As Boolean = False
        Dim WorkAreaFont As System.Drawing.Font
        Dim WorkAreaBrush As System.Drawing.SolidBrush
        ' Line feed is used as the delimiter for taking the first line of a batch-job icon's
        ' NonVisibleCode further down.
        SplitChar(0) = Chr(10)
        iconSize.Height = Me.XDoc.GridSize
        iconSize.Width = Me.XDoc.GridSize
        ImageRect.Size = WorkArea.Size


        Try
            ' A panel resize makes the old bitmap the wrong size. The old Graphics and bitmap are
            ' disposed and a new pair is created at the current panel size before any drawing.
            If (offScreenBmp.Width <> WorkArea.Width) Or (offScreenBmp.Height <> WorkArea.Height) Then
                offScreenDC.Dispose()
                offScreenBmp.Dispose()
                ' Set the Back Buffer image
                offScreenBmp = New Bitmap(WorkArea.Width, WorkArea.Height)
                ' Get a graphics device for the buffer image
                offScreenDC = Graphics.FromImage(offScreenBmp)
            End If

            myBrush = New SolidBrush(Color.White)
            ' The bitmap is reused between frames, so this fill wipes the previous frame.
            offScreenDC.FillRectangle(myBrush, 0, 0, WorkArea.Width, WorkArea.Height)

            ' Embedd Application Title in WorkArea

            myFont = New Font(Me.Font.FontFamily, 16, FontStyle.Bold)
            myBrush.Dispose()
            myBrush = New SolidBrush(Color.LightGray)
            ' A SequenceJob gets the title "Job Sequence" and every other job type gets "ETL Job
            ' Design", both drawn at (5,5). The light-gray brush created just above is reused for
            ' every later piece of text in this method.
            If Me.XDoc.JobType = Global.XDoc.CRDocument.XDocument.JobTypes.SequenceJob Then
                offScreenDC.DrawString("Job Sequence", myFont, myBrush, 5, 5)
            Else
                offScreenDC.DrawString("ETL Job Design", myFont, myBrush, 5, 5)
            End If

            Try
                If Not Me.XDoc Is Nothing Then
                    ' A null watermark is replaced with an empty string on the document itself, so
                    ' the Trim test does not fail. Non-blank text is drawn at (5,30), just under
                    ' the title, in the document's own watermark size and colour.
                    If Me.XDoc.WatermarkText Is Nothing Then
                        Me.XDoc.WatermarkText = ""
                    End If
                    If Me.XDoc.WatermarkText.Trim <> "" Then
                        WorkAreaFont = New System.Drawing.Font(Me.Font.FontFamily, Me.XDoc.WatermarkSize, System.Drawing.FontStyle.Bold)
                        WorkAreaBrush = New System.Drawing.SolidBrush(Me.XDoc.WatermarkColor)
                        offScreenDC.DrawString(Me.XDoc.WatermarkText, WorkAreaFont, WorkAreaBrush, 5, 30)
                    End If
                End If
            Catch ex As Exception
            Finally
                ' The watermark font and brush are disposed here whether drawing succeeded or
                ' threw, because the empty Catch above would otherwise carry on without releasing
                ' them.
                If Not WorkAreaFont Is Nothing Then
                    WorkAreaFont.Dispose()
                    WorkAreaFont = Nothing
                End If
                If Not WorkAreaBrush Is Nothing Then
                    WorkAreaBrush.Dispose()
                    WorkAreaBrush = Nothing
                End If
            End Try

            Try
                ' Draw Top Level Labels
                myFont.Dispose()
                myFont = New Font(Me.Font.FontFamily, 12, FontStyle.Bold)
                Dim myWingDings As New Font("Wingdings 2", 12, FontStyle.Bold)
                ' The information block grows upward. It starts 70 pixels above the panel bottom,
                ' and each drawn line moves PosTop up 20. With a 600-pixel panel and every item
                ' present, the compile date goes at y=530, pre-job at 510, post-job at 490, global
                ' code at 470 and the heading at 450.
                Dim PosTop As Integer = WorkArea.Height - 70

                ' A null compile date is treated as empty so that Trim does not throw, and the
                ' line is skipped.
                If LastCompileDate Is Nothing Then
                    LastCompileDate = ""
                End If
                If LastCompileDate.Trim <> "" Then
                    hasInfo = True
                    offScreenDC.DrawString("Last Compile Date: " & LastCompileDate, myFont, myBrush, 30, PosTop)
                    PosTop -= 20
                End If
                ' ********** Pre / Post Code
                If Me.XDoc.InternalPreJobCode IsNot Nothing Then
                    ' Pre-job and post-job lines appear only for non-blank code. Each is marked
                    ' with a glyph from the symbol font at x=5, with its label at x=30, in the
                    ' same row.
                    If Me.XDoc.InternalPreJobCode.Trim <> "" Then
                        hasInfo = True
                        offScreenDC.DrawString("R", myWingDings, myBrush, 5, PosTop)
                        offScreenDC.DrawString("Pre-Job Code", myFont, myBrush, 30, PosTop)
                        PosTop -= 20
                    End If
                End If
                If Me.XDoc.InternalPostJobCode IsNot Nothing Then
                    If Me.XDoc.InternalPostJobCode.Trim <> "" Then
                        hasInfo = True
                        offScreenDC.DrawString("R", myWingDings, myBrush, 5, PosTop)
                        offScreenDC.DrawString("Post-Job Code", myFont, myBrush, 30, PosTop)
                        PosTop -= 20
                    End If
                End If
                ' ********** Global Variables Code
                If Not Me.XDoc.GlobalVarCode Is Nothing And Not Me.XDoc.GlobalNewCode Is Nothing Then
                    ' Reaching this test requires both global-code fields to be non-null. The row
                    ' is then drawn when either field holds non-blank text.
                    If (Me.XDoc.GlobalVarCode.Trim <> "") Or (Me.XDoc.GlobalNewCode.Trim <> "") Then
                        hasInfo = True
                        offScreenDC.DrawString("R", myWingDings, myBrush, 5, PosTop)
                        offScreenDC.DrawString("Global Job Code", myFont, myBrush, 30, PosTop)
                        PosTop -= 20
                    End If
                End If

                ' The heading is drawn only when at least one row was drawn. It lands at the
                ' current PosTop, one row above the last item drawn.
                If hasInfo = True Then
                    offScreenDC.DrawString("Job Information:", myFont, myBrush, 5, PosTop)
                End If
                myWingDings.Dispose()

                ' Icon annotations use smaller fonts: the 12-point font is swapped for 6 points,
                ' used for the "*DML" mark, and an 8-point font carries the run-timing labels.
                If Not Me.XDoc.CRObjectArray Is Nothing Then
                    Dim myFont3 As Font

                    myFont.Dispose()
                    myFont = New Font(Me.Font.FontFamily, 6, FontStyle.Regular)
                    myFont3 = New Font(Me.Font.FontFamily, 8, FontStyle.Regular)

                    ' CRObjectArray is enumerated through its CollectionBase type, and each
                    ' element is bound to the CRObjectIcon variable declared at the top.
                    For Each CRObjectIcon In CType(Me.XDoc.CRObjectArray, System.Collections.CollectionBase)
                        ' The "*DML" mark sits 20 pixels left of and 10 pixels above the icon's
                        ' top-left corner.
                        If CRObjectIcon.DMLExists = True Then
                            offScreenDC.DrawString("*DML", myFont, myBrush, CRObjectIcon.Left - 20, CRObjectIcon.Top - 10)
                        End If

                        ' The Try wraps a single icon, so a failure on one icon skips only that
                        ' icon's labels and the loop moves on to the next.
                        Try
                            ' For icon types that carry Execute and ExecutionOrder, Execute 1
                            ' draws "Runs After [n]" and Execute 0 draws "Runs Before [n]", while
                            ' any other value draws nothing. "Before" starts 4 pixels further left
                            ' to allow for its extra letter. For example, an icon at (200,100)
                            ' with order 3 and Execute 1 gets "Runs After [3]" at (180,84).
                            If TypeOf CRObjectIcon Is XDoc.CRDocument.RunSQLCRObjectIcon Then
                                iOrder = CType(CRObjectIcon, XDoc.CRDocument.RunSQLCRObjectIcon).ExecutionOrder.ToString
                                If CType(CRObjectIcon, XDoc.CRDocument.RunSQLCRObjectIcon).Execute = 1 Then
                                    offScreenDC.DrawString("Runs After [" & iOrder & "]", myFont3, myBrush, CRObjectIcon.Left - 20, CRObjectIcon.Top - 16)
                                End If
                                If CType(CRObjectIcon, XDoc.CRDocument.RunSQLCRObjectIcon).Execute = 0 Then
                                    offScreenDC.DrawString("Runs Before [" & iOrder & "]", myFont3, myBrush, CRObjectIcon.Left - 24, CRObjectIcon.Top - 16)
                                End If
                            End If
                            ' Batch icons have no order number, so only "Runs After" or "Runs
                            ' Before" appears, chosen by RunWhen 1 or 0 and offset 14 or 20 pixels
                            ' left.
                            If TypeOf CRObjectIcon Is XDoc.CRDocument.BatchCRObjectIcon Then
                                If CType(CRObjectIcon, XDoc.CRDocument.BatchCRObjectIcon).RunWhen = 1 Then
                                    offScreenDC.DrawString("Runs After", myFont3, myBrush, CRObjectIcon.Left - 14, CRObjectIcon.Top - 16)
                                End If
                                If CType(CRObjectIcon, XDoc.CRDocument.BatchCRObjectIcon).RunWhen = 0 Then
                                    offScreenDC.DrawString("Runs Before", myFont3, myBrush, CRObjectIcon.Left - 20, CRObjectIcon.Top - 16)
                                End If

                            End If
                            If TypeOf CRObjectIcon Is XDoc.CRDocument.ExecCRObjectIcon Then
                                iOrder = CType(CRObjectIcon, XDoc.CRDocument.ExecCRObjectIcon).ExecutionOrder.ToString
                                If CType(CRObjectIcon, XDoc.CRDocument.ExecCRObjectIcon).Execute = 1 Then
                                    offScreenDC.DrawString("Runs After [" & iOrder & "]", myFont3, myBrush, CRObjectIcon.Left - 20, CRObjectIcon.Top - 16)
                                End If
                                If CType(CRObjectIcon, XDoc.CRDocument.ExecCRObjectIcon).Execute = 0 Then
                                    offScreenDC.DrawString("Runs Before [" & iOrder & "]", myFont3, myBrush, CRObjectIcon.Left - 24, CRObjectIcon.Top - 16)
                                End If

                            End If
                            ' Mail icons use SendWhen and add a third case: 2 draws "Runs On
                            ' Abort", placed 26 pixels left to fit the longer text.
                            If TypeOf CRObjectIcon Is XDoc.CRDocument.MailCRObjectIcon Then
                                If CType(CRObjectIcon, XDoc.CRDocument.MailCRObjectIcon).SendWhen = 1 Then
                                    offScreenDC.DrawString("Runs After", myFont3, myBrush, CRObjectIcon.Left - 14, CRObjectIcon.Top - 16)
                                End If
                                If CType(CRObjectIcon, XDoc.CRDocument.MailCRObjectIcon).SendWhen = 0 Then
                                    offScreenDC.DrawString("Runs Before", myFont3, myBrush, CRObjectIcon.Left - 20, CRObjectIcon.Top - 16)
                                End If
                                If CType(CRObjectIcon, XDoc.CRDocument.MailCRObjectIcon).SendWhen = 2 Then
                                    offScreenDC.DrawString("Runs On Abort", myFont3, myBrush, CRObjectIcon.Left - 26, CRObjectIcon.Top - 16)
                                End If

                            End If
                            ' FTP and the remaining icon types below repeat the Execute and
                            ' ExecutionOrder labelling used for RunSQL. Each If is independent, so
                            ' an icon matching more than one type test would get every matching
                            ' label drawn on top of the others.
                            If TypeOf CRObjectIcon Is XDoc.CRDocument.FTPCRObjectIcon Then
                                iOrder = CType(CRObjectIcon, XDoc.CRDocument.FTPCRObjectIcon).ExecutionOrder.ToString
                                If CType(CRObjectIcon, XDoc.CRDocument.FTPCRObjectIcon).Execute = 1 Then
                                    offScreenDC.DrawString("Runs After [" & iOrder & "]", myFont3, myBrush, CRObjectIcon.Left - 20, CRObjectIcon.Top - 16)
                                End If
                                If CType(CRObjectIcon, XDoc.CRDocument.FTPCRObjectIcon).Execute = 0 Then
                                    offScreenDC.DrawString("Runs Before [" & iOrder & "]", myFont3, myBrush, CRObjectIcon.Left - 24, CRObjectIcon.Top - 16)
                                End If

                            End If


                            If TypeOf CRObjectIcon Is XDoc.CRDocument.TDFLSACRObjectIcon Then
                                iOrder = CType(CRObjectIcon, XDoc.CRDocument.TDFLSACRObjectIcon).ExecutionOrder.ToString
                                If CType(CRObjectIcon, XDoc.CRDocument.TDFLSACRObjectIcon).Execute = 1 Then
                                    offScreenDC.DrawString("Runs After [" & iOrder & "]", myFont3, myBrush, CRObjectIcon.Left - 20, CRObjectIcon.Top - 16)
                                End If
                                If CType(CRObjectIcon, XDoc.CRDocument.TDFLSACRObjectIcon).Execute = 0 Then
                                    offScreenDC.DrawString("Runs Before [" & iOrder & "]", myFont3, myBrush, CRObjectIcon.Left - 24, CRObjectIcon.Top - 16)
                                End If

                            End If

                            If TypeOf CRObjectIcon Is XDoc.CRDocument.TDMLSACRObjectIcon Then
                                iOrder = CType(CRObjectIcon, XDoc.CRDocument.TDMLSACRObjectIcon).ExecutionOrder.ToString
                                If CType(CRObjectIcon, XDoc.CRDocument.TDMLSACRObjectIcon).Execute = 1 Then
                                    offScreenDC.DrawString("Runs After [" & iOrder & "]", myFont3, myBrush, CRObjectIcon.Left - 20, CRObjectIcon.Top - 16)
                                End If
                                If CType(CRObjectIcon, XDoc.CRDocument.TDMLSACRObjectIcon).Execute = 0 Then
                                    offScreenDC.DrawString("Runs Before [" & iOrder & "]", myFont3, myBrush, CRObjectIcon.Left - 24, CRObjectIcon.Top - 16)
                                End If

                            End If

                            If TypeOf CRObjectIcon Is XDoc.CRDocument.TDSPCRObjectIcon Then
                                iOrder = CType(CRObjectIcon, XDoc.CRDocument.TDSPCRObjectIcon).ExecutionOrder.ToString
                                If CType(CRObjectIcon, XDoc.CRDocument.TDSPCRObjectIcon).Execute = 1 Then
                                    offScreenDC.DrawString("Runs After [" & iOrder & "]", myFont3, myBrush, CRObjectIcon.Left - 20, CRObjectIcon.Top - 16)
                                End If
                                If CType(CRObjectIcon, XDoc.CRDocument.TDSPCRObjectIcon).Execute = 0 Then
                                    offScreenDC.DrawString("Runs Before [" & iOrder & "]", myFont3, myBrush, CRObjectIcon.Left - 24, CRObjectIcon.Top - 16)
                                End If

                            End If

                            If TypeOf CRObjectIcon Is XDoc.CRDocument.NZBULKSACRObjectIcon Then
                                iOrder = CType(CRObjectIcon, XDoc.CRDocument.NZBULKSACRObjectIcon).ExecutionOrder.ToString
                                If CType(CRObjectIcon, XDoc.CRDocument.NZBULKSACRObjectIcon).Execute = 1 Then
                                    offScreenDC.DrawString("Runs After [" & iOrder & "]", myFont3, myBrush, CRObjectIcon.Left - 20, CRObjectIcon.Top - 16)
                                End If
                                If CType(CRObjectIcon, XDoc.CRDocument.NZBULKSACRObjectIcon).Execute = 0 Then
                                    offScreenDC.DrawString("Runs Before [" & iOrder & "]", myFont3, myBrush, CRObjectIcon.Left - 24, CRObjectIcon.Top - 16)
                                End If

                            End If

                            If TypeOf CRObjectIcon Is XDoc.CRDocument.NZSPCRObjectIcon Then
                                iOrder = CType(CRObjectIcon, XDoc.CRDocument.NZSPCRObjectIcon).ExecutionOrder.ToString
                                If CType(CRObjectIcon, XDoc.CRDocument.NZSPCRObjectIcon).Execute = 1 Then
                                    offScreenDC.DrawString("Runs After [" & iOrder & "]", myFont3, myBrush, CRObjectIcon.Left - 20, CRObjectIcon.Top - 16)
                                End If
                                If CType(CRObjectIcon, XDoc.CRDocument.NZSPCRObjectIcon).Execute = 0 Then
                                    offScreenDC.DrawString("Runs Before [" & iOrder & "]", myFont3, myBrush, CRObjectIcon.Left - 24, CRObjectIcon.Top - 16)
                                End If

                            End If

                            If TypeOf CRObjectIcon Is XDoc.CRDocument.DB2SPCRObjectIcon Then
                                iOrder = CType(CRObjectIcon, XDoc.CRDocument.DB2SPCRObjectIcon).ExecutionOrder.ToString
                                If CType(CRObjectIcon, XDoc.CRDocument.DB2SPCRObjectIcon).Execute = 1 Then
                                    offScreenDC.DrawString("Runs After [" & iOrder & "]", myFont3, myBrush, CRObjectIcon.Left - 20, CRObjectIcon.Top - 16)
                                End If
                                If CType(CRObjectIcon, XDoc.CRDocument.DB2SPCRObjectIcon).Execute = 0 Then
                                    offScreenDC.DrawString("Runs Before [" & iOrder & "]", myFont3, myBrush, CRObjectIcon.Left - 24, CRObjectIcon.Top - 16)
                                End If

                            End If

                            ' A batch-job icon is labelled with the first non-empty line of its
                            ' NonVisibleCode, cut to 30 characters, with "..." always appended.
                            ' Carriage returns and line feeds are stripped. For example, "If x > 5
                            ' Then" followed by CR LF and more text splits on LF to "If x > 5
                            ' Then" plus a trailing CR. That gains "...", loses the CR, and is
                            ' drawn as "If x > 5 Then..." 50 pixels left of the icon.
                            If TypeOf CRObjectIcon Is XDoc.CRDocument.BATCHJobCRObjectIcon Then
                                If Not CType(CRObjectIcon, XDoc.CRDocument.BATCHJobCRObjectIcon).NonVisibleCode Is Nothing Then
                                    If CType(CRObjectIcon, XDoc.CRDocument.BATCHJobCRObjectIcon).NonVisibleCode.Trim <> "" Then
                                        strArrayNCV = CType(CRObjectIcon, XDoc.CRDocument.BATCHJobCRObjectIcon).NonVisibleCode.Split(SplitChar, StringSplitOptions.RemoveEmptyEntries)
                                        If Not strArrayNCV(0) Is Nothing Then
                                            ' Only the first 30 characters are kept when the line
                                            ' is longer, so a 45-character line keeps characters 0
                                            ' to 29 before "..." is added.
                                            If strArrayNCV(0).Length > 30 Then
                                                strTemp = strArrayNCV(0).Substring(0, 30) & "..."
                                            Else
                                                strTemp = strArrayNCV(0) & "..."
                                            End If
                                            strTemp = strTemp.Replace(Chr(13), "")
                                            strTemp = strTemp.Replace(Chr(10), "")
                                        Else
                                            strTemp = "*Conditioned..."
                                        End If
                                        offScreenDC.DrawString(strTemp, myFont3, myBrush, CRObjectIcon.Left - 50, CRObjectIcon.Top - 16)
                                    End If
                                End If
                            End If
                        Catch ex As Exception
                        End Try
                    Next
                    myFont3.Dispose()


                End If
            Catch ex As Exception
            End Try

            ' Connectors are drawn into the same buffer after every annotation, so they appear on
            ' top of the labels.
            Me.XDoc.ReDrawConnectors(offScreenDC)

            Dim myGraphics As Graphics
            ' The copy goes through a Graphics created for the panel rather than the one supplied
            ' by a Paint event. This lets callers outside painting, such as scroll, key and
            ' document events, update the screen directly. The bitmap is placed at the panel's
            ' client origin.
            myGraphics = WorkArea.CreateGraphics()
            myGraphics.DrawImage(offScreenBmp, 0, 0)
            myGraphics.Dispose()
        Catch ex As Exception
        Finally
            ' Releases whichever font and brush are still held when the method ends, including
            ' after an early exception in the outer Try.
            If Not myFont Is Nothing Then
                myFont.Dispose()
            End If
            myFont = Nothing
            If Not myFont2 Is Nothing Then
                myFont2.Dispose()
            End If
            myFont2 = Nothing
            If Not myBrush Is Nothing Then
                myBrush.Dispose()
            End If
            myBrush = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Opens the pane with its saved layout, then shows the selected icon or, if none is selected,
    ''' the document.
    ''' </summary>
    Public Sub ShowProperties()
        FindProperties(True)
    End Sub
    ''' <summary>
    ''' Hides every pane managed by dm. It runs when the form deactivates or closes, so the panes do
    ''' not stay up over another form.
    ''' </summary>
    Public Sub KillProperties()
        dm.HideAll()
    End Sub

    ''' <summary>
    ''' DoEvents processes pending window messages, so the scroll and any repaint it triggers finish
    ''' before the caller continues. Errors from the panel are ignored.
    ''' </summary>
    Public Sub ScrollToTop()
        Try
            WorkArea.ScrollToTop()
            Application.DoEvents()
        Catch ex As Exception
        End Try
    End Sub

    Public Sub ScrollToLeft()
        Try
            WorkArea.ScrollToLeft()
            Application.DoEvents()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Scrolls left first and then to the top, each through its own DoEvents pass.
    ''' </summary>
    Public Sub ScrollToZeroZero()
        Try
            ScrollToLeft()
            ScrollToTop()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' A license scheme named CODESTORE whose OnOff is 0 blocks the Code Store. When ClientSchemes
    ''' or that scheme is absent, the check lets the call through. The admin dialog is modal and is
    ''' disposed once it returns. Any error is shown to the user rather than passed on.
    ''' </summary>
    Public Sub CodeStore_Click() Handles XDoc.CodeStoreClicked
        Try
            If Not ClientSchemes Is Nothing Then
                Dim cScheme As VISScheme = Nothing
                cScheme = ClientSchemes.GetScheme("CODESTORE")
                If Not cScheme Is Nothing Then
                    If cScheme.OnOff = 0 Then
                        MsgBox("The current license does not support the Code Store functionality", MsgBoxStyle.Exclamation, "License Manager")
                        Exit Sub
                    End If
                End If
            End If
            Dim CodeStore As XDoc.CRDocument.CodeStoreAdmin = New XDoc.CRDocument.CodeStoreAdmin(MyConnection, Globals.ServerWaitTime, Globals.MyCurrentRoles)
            CodeStore.ShowDialog()
            CodeStore.Dispose()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Only text payloads are accepted, as a copy. That text is the type code DragDrop reads, so
    ''' any other format shows the no-drop cursor.
    ''' </summary>
    Private Sub WorkArea_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs)
        If (e.Data.GetDataPresent(DataFormats.Text)) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    ''' <summary>
    ''' The checks run in a fixed order: job-type allow lists, then provider assembly warnings, then
    ''' the SAP license gate, and only after those is the icon or sticky note created. Only a
    ''' job-type rejection or a missing SAP license stops the drop. Missing assemblies produce a
    ''' warning, and the icon is still added afterwards.
    ''' </summary>
    Private Sub WorkArea_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs)
        Dim DragType As String
        Dim SmallIcons As Boolean = False
        Dim OtherMsg As String
        Dim CRO As CRObjectIcon
        Dim SplitChar As String = vbCrLf
        OtherMsg = ""
        Try
            ' Small icons follow the Down state of the parent MainForm's zoom button. If the
            ' parent is missing or of another type, the cast throws, the error is ignored and
            ' large icons are used.
            SmallIcons = CType(CType(Me.ParentForm, MainForm).mnuZoom, DevExpress.XtraBars.BarBaseButtonItem).Down
        Catch ex As Exception
        End Try

        ' The dropped text is the type code that every check below compares against, and it is
        ' matched case-sensitively.
        DragType = e.Data.GetData(DataFormats.Text).ToString

        ' ********************************************************
        ' Validate all allowed objects for Sequence Jobs
        ' ********************************************************
        If Me.XDoc.JobType = Global.XDoc.CRDocument.XDocument.JobTypes.SequenceJob Then
            ' A SequenceJob rejects codes missing from its allow list, and an ETL job rejects
            ' codes missing from its own list. Any other job type skips both checks.
            If IsObjectAllowedOnSequenceJob(DragType) = False Then
                MsgBox("This object is not allowed on Sequence Jobs, it is for ETL jobs only", MsgBoxStyle.Information, "Validation")
                Exit Sub
            End If
        Else
            ' ********************************************************
            ' Validate all allowed objects for ETL Jobs
            ' ********************************************************
            If Me.XDoc.JobType = Global.XDoc.CRDocument.XDocument.JobTypes.ETL Then
                If IsObjectAllowedOnETLJob(DragType) = False Then
                    MsgBox("This object is not allowed on ETL Jobs, it is for Sequence jobs only", MsgBoxStyle.Information, "Validation")
                    Exit Sub
                End If
            End If
        End If

        ' ********************************************************
        ' Validate additional References that may need to be setup before working with this object
        ' ********************************************************
        ' Validate MySQL
        If DragType = "MYSQL" Then
            ' For MYSQL, a missing reference first triggers a server request to detect installed
            ' assemblies, and the check is then repeated. Only if it still fails does the user see
            ' guidance, and the drop then carries on and adds the icon.
            If DoesAssemblyExist("MySql.Data") = False Then
                AutoConfigureAssemblies("MYSQL") ' try to pick it up automatically if it is in the GAC
                If DoesAssemblyExist("MySql.Data") = False Then
                    OtherMsg = "The MySQL™ .NET Data Provider does not appear to have been Referenced." & SplitChar & SplitChar
                    OtherMsg &= "Please click on the External References button on the toolbar, click the ""Browse"" button, and select the MySQL.Data.dll "
                    OtherMsg &= "to add it to BlueSky Integration Studio.  Then, click on the Import Statements toolbar item and add the line: "
                    OtherMsg &= "Imports MySQL.Data.MySQLClient" & SplitChar & SplitChar
                    OtherMsg &= "For more information, see ""Setup requirements for MySQL"" in the Help file under Task-based help."
                    MsgBox(OtherMsg, MsgBoxStyle.Exclamation, "Validation")
                End If
            End If
        End If
        ' Validate ODP.NET
        If DragType = "ODPNET" Then
            ' The ODPNET, TDDN and DB2DOTNET checks make no auto-configure attempt. A missing
            ' reference only produces the guidance message, and the drop continues.
            If DoesAssemblyExist("Oracle.DataAccess") = False Then
                OtherMsg = "The Oracle™ .NET Data Provider does not appear to have been Referenced." & SplitChar & SplitChar
                OtherMsg &= "Please click on the External References button on the toolbar, click the ""Browse"" button, and select the Oracle.DataAccess.dll "
                OtherMsg &= "to add it to BlueSky Integration Studio.  Then, click on the Import Statements toolbar item and add the line: "
                OtherMsg &= "Imports Oracle.DataAccess.Client" & SplitChar & SplitChar
                OtherMsg &= "For more information, see ""Setup requirements for ODP.NET"" in the Help file under Task-based help."
                MsgBox(OtherMsg, MsgBoxStyle.Exclamation, "Validation")
            End If
        End If
        ' Validate Teradata
        If DragType = "TDDN" Then
            If DoesAssemblyExist("Teradata.Client.Provider") = False Then
                OtherMsg = "The Teradata™ .NET Data Provider does not appear to have been Referenced." & SplitChar & SplitChar
                OtherMsg &= "Please click on the External References button on the toolbar, click the ""Browse"" button, and select the Teradata.Client.Provider.dll "
                OtherMsg &= "to add it to BlueSky Integration Studio.  Then, click on the Import Statements toolbar item and add the line: "
                OtherMsg &= "Imports Teradata.Client.Provider" & SplitChar & SplitChar
                OtherMsg &= "For more information, see ""Setup requirements for Teradata"" in the Help file under Task-based help."
                MsgBox(OtherMsg, MsgBoxStyle.Exclamation, "Validation")
            End If
        End If
        ' Validate IBM DB2
        If DragType = "DB2DOTNET" Then
            If DoesAssemblyExist("IBM.Data.DB2") = False Then
                OtherMsg = "The DB2™ .NET Data Provider does not appear to have been Referenced." & SplitChar & SplitChar
                OtherMsg &= "Please click on the External References button on the toolbar, click the ""Browse"" button, and select the IBM.Data.DB2.dll "
                OtherMsg &= "to add it to BlueSky Integration Studio.  Then, click on the Import Statements toolbar item and add the line: "
                OtherMsg &= "Imports IBM.Data.DB2" & SplitChar & SplitChar
                OtherMsg &= "For more information, see ""Setup requirements for DB2"" in the Help file under Task-based help."
                MsgBox(OtherMsg, MsgBoxStyle.Exclamation, "Validation")
            End If
        End If
        ' Validate PostgreSQL
        If DragType = "POSTGRESQL" Or DragType = "POSTGRESQLBULK" Or DragType = "XTREME" Or DragType = "XTREMEBULK" Then
            ' The four PostgreSQL-family codes share one check, which requires several supporting
            ' assemblies at once, and they get a single auto-configure attempt.
            If IsPostgreSQLConfigured() = False Then
                AutoConfigureAssemblies("POSTGRESQL")
                If IsPostgreSQLConfigured() = False Then
                    OtherMsg = "The PostgreSQL™ .NET Data Provider and supporting .DLL's do not appear to have been referenced." & SplitChar & SplitChar
                    OtherMsg &= "Please click on the External References button on the toolbar, click the ""Browse"" button, and select the Npgsql.dll and Mono.Security.dll "
                    OtherMsg &= "to add them to BlueSky Integration Studio.  Then, click on the Import Statements toolbar item and add the line: "
                    OtherMsg &= "Imports Npgsql" & SplitChar & SplitChar
                    OtherMsg &= "For step-by-step information, see ""Setup requirements for PostgreSQL / XtremeData"" in the Help file under Task-based help."
                    MsgBox(OtherMsg, MsgBoxStyle.Exclamation, "Validation")
                End If
            End If
        End If

        ' A blank SAP license ends the drop before any icon is created. By contrast, a missing SAP
        ' assembly after auto-configure only warns, and the drop goes on.
        If DragType = "ABAP" Or DragType = "SAPBW" Or DragType = "IDOC" Or DragType = "SAPTBL" Or DragType = "SAPQUERY" Then
            ' Validate against appropriate SAP License
            If CurrentSAPLicense Is Nothing Then CurrentSAPLicense = ""

            If CurrentSAPLicense.Trim = "" Then
                OtherMsg = "The SAP objects are an add-on module and not currently licensed for this server instance. "
                OtherMsg &= "Please contact PeldeVik to purchase and configure a valid SAP license file."
                MsgBox(OtherMsg, MsgBoxStyle.Exclamation, "Validation")
                Exit Sub
            End If
            If IsSAPConfigured() = False Then
                AutoConfigureAssemblies("SAP")
                If IsSAPConfigured() = False Then
                    OtherMsg = "The SAP component does not appear to have been Referenced." & SplitChar & SplitChar
                    OtherMsg &= "Please click on the External References button on the toolbar, click the ""Browse"" button, and select the ERPConnect20.dll "
                    OtherMsg &= "to add it to BlueSky Integration Studio." & SplitChar & SplitChar
                    OtherMsg &= "For more information, see ""Setup requirements for SAP"" in the Help file under Task-based help."
                    MsgBox(OtherMsg, MsgBoxStyle.Exclamation, "Validation")
                End If

            End If
        End If


        ' Only codes in this list create an icon. The STICKY code goes to AddStickyNote instead,
        ' and any code outside both does nothing apart from the invalidate. The drop coordinates
        ' are passed on unchanged exactly as DragEventArgs reports them, and the zoom state picks
        ' the icon size flag.
        If DragType = "XML" Or DragType = "ODBC" Or DragType = "Text" Or DragType = "XFORM" _
           Or DragType = "ORCL" Or DragType = "MSSQL" Or DragType = "MYSQL" _
           Or DragType = "EXEC" Or DragType = "HASH" Or DragType = "OLEDB" Or DragType = "COMMENT" _
           Or DragType = "MAIL" Or DragType = "BATCH" Or DragType = "PROV" _
           Or DragType = "EDI" Or DragType = "BEACON" Or DragType = "FTP" Or DragType = "EXCEL" _
           Or DragType = "ACCESS" Or DragType = "FASTCOPY" Or DragType = "SQLBULK" _
           Or DragType = "MAPDRIVE" Or DragType = "ODPNET" Or DragType = "PARAM" Or DragType = "BATCHJOB" _
           Or DragType = "STOPNOW" Or DragType = "IF_LOGIC" Or DragType = "ELSEIF_LOGIC" _
           Or DragType = "ELSE_LOGIC" Or DragType = "ENDIF_LOGIC" Or DragType = "FOLDERWATCH" _
           Or DragType = "LOOP_LOGIC" Or DragType = "WAITFORJOBS" Or DragType = "STATUSRPT" Or DragType = "DBSWITCH" _
           Or DragType = "PERFBOOK" Or DragType = "DBSWITCHER" Or DragType = "MEMORYTABLE" _
           Or DragType = "TDDN" Or DragType = "TDFL" Or DragType = "TDML" Or DragType = "TDSP" _
           Or DragType = "BSDB" Or DragType = "RETAILLINK" Or DragType = "DB2DOTNET" Or DragType = "DB2BULK" Or DragType = "DB2PROC" _
           Or DragType = "ABAP" Or DragType = "SAPBW" Or DragType = "IDOC" Or DragType = "SAPTBL" Or DragType = "SAPQUERY" _
           Or DragType = "XTREME" Or DragType = "POSTGRESQL" Or DragType = "POSTGRESQLBULK" Or DragType = "XTREMEBULK" _
           Or DragType = "RUNSQL" Or DragType = "SQLITE" _
           Or DragType = "TDFLSA" Or DragType = "TDMLSA" _
           Or DragType = "NZBULK" Or DragType = "NZBULKSA" Or DragType = "NZSP" Then
            If SmallIcons = False Then
                CRO = Me.XDoc.AddCRObjectIcon(Me.tbLargeIcons, Me.tbSmallIcons, False, DragType, e.X, e.Y)
            Else
                CRO = Me.XDoc.AddCRObjectIcon(Me.tbLargeIcons, Me.tbSmallIcons, True, DragType, e.X, e.Y)
            End If
        End If

        If DragType = "STICKY" Then
            Me.XDoc.AddStickyNote(DragType, e.X, e.Y)
        End If

        ' Invalidate here is called on the form, not on WorkArea.
        Invalidate()

    End Sub

    ''' <summary>
    ''' Compares names case-insensitively against MyCurrentAssemblies, so "mysql.data" matches
    ''' "MySql.Data". Entries flagged FromGAC are skipped, so an assembly known only from the GAC
    ''' counts as not referenced. A null list returns False.
    ''' </summary>
    Private Function DoesAssemblyExist(ByVal AssemblyName As String) As Boolean
        ' ************************************************************************
        ' *** This function checks the Current Server and Client assembly list
        ' *** to see if a particular assembly is referenced
        ' ************************************************************************
        Dim FoundIt As Boolean = False

        If Not MyCurrentAssemblies Is Nothing Then
            For Each CRAsm As CRAdmin.CRAdmin.CRAssembly In MyCurrentAssemblies

                If CRAsm.AssemblyName.ToUpper = AssemblyName.ToUpper Then
                    If CRAsm.FromGAC = False Then
                        FoundIt = True
                        Exit For
                    End If
                End If
            Next
        End If

        Return FoundIt
    End Function

    ''' <summary>
    ''' All five named assemblies must be present for True. This calls the collection's own
    ''' DoesAssemblyExist, not the form function above, so the FromGAC filter used there plays no
    ''' part. A null list returns True and therefore counts as configured, and an exception returns
    ''' whatever had been decided up to that point.
    ''' </summary>
    Private Function IsPostgreSQLConfigured() As Boolean
        Dim result As Boolean = True
        Try
            If Not MyCurrentAssemblies Is Nothing Then
                If MyCurrentAssemblies.DoesAssemblyExist("DiffieHellman") = False Then
                    result = False
                End If
                If MyCurrentAssemblies.DoesAssemblyExist("Mono.Security") = False Then
                    result = False
                End If
                If MyCurrentAssemblies.DoesAssemblyExist("Npgsql") = False Then
                    result = False
                End If
                If MyCurrentAssemblies.DoesAssemblyExist("Org.Mentalis.Security") = False Then
                    result = False
                End If
                If MyCurrentAssemblies.DoesAssemblyExist("Tamir.SharpSSH") = False Then
                    result = False
                End If
            End If
        Catch ex As Exception
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Same pattern with a single required assembly: True unless the list exists and lacks it, so a
    ''' null list also counts as configured.
    ''' </summary>
    Private Function IsSAPConfigured() As Boolean
        Dim result As Boolean = True
        Try
            If Not MyCurrentAssemblies Is Nothing Then
                If MyCurrentAssemblies.DoesAssemblyExist("ERPConnect20") = False Then
                    result = False
                End If
            End If
        Catch ex As Exception
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Sends ADMIN_CONFIGUREASSEMBLIES with the configuration type wrapped in a simple message, and
    ''' waits in a modal send-and-wait form for PROCESSCONFIGUREASSEMBLIES. MyCurrentAssemblies is
    ''' replaced only when the reply carries an assembly collection with at least one entry. A
    ''' timeout, an unexpected reply type or an empty collection leaves the old list in place, so
    ''' the caller's recheck sees no change.
    ''' </summary>
    Private Sub AutoConfigureAssemblies(ByVal ConfigurationType As String)
        ' ***************************************************
        ' *** Calls back to the server to detect the installed supporting assemblies (.DLL's) 
        ' *** so that they can be automatically picked up for this instance
        ' ***************************************************

        Dim connection As PelreTo.PririRia.CRSendAndWaitForm = Nothing
        Dim CMD As PelreTo.PririRia.CRProcessCommand = Nothing
        Dim CMDR As PelreTo.PririRia.CRProcessCommand = Nothing
        Dim SM As PelreTo.PririRia.CRSimpleMessage = Nothing
        Dim CRAsmCol As CRAdmin.CRAdmin.CRAssemblyCollection

        Try

            connection = New PelreTo.PririRia.CRSendAndWaitForm(MyConnection, Globals.ServerWaitTime)
            CMD = New PelreTo.PririRia.CRProcessCommand("ADMIN_CONFIGUREASSEMBLIES", PelreTo.PririRia.CRProcessCommand.CRCommandState.Initialization)
            SM = New PelreTo.PririRia.CRSimpleMessage(ConfigurationType)
            CMD.ObjectToProcess = SM
            connection.SendObject = CMD
            connection.SendOnShowDialog = True
            connection.ExpectedReturnCommand = "PROCESSCONFIGUREASSEMBLIES"
            ' With SendOnShowDialog set, showing the dialog sends the command, and the call blocks
            ' until a reply arrives or the wait time runs out. TimedOutFlag records which of the
            ' two happened.
            connection.ShowDialog()
            If connection.TimedOutFlag = False Then
                ' Process the Return Object
                If Not connection.ReturnObject Is Nothing Then
                    If TypeOf (connection.ReturnObject) Is PelreTo.PririRia.CRProcessCommand Then
                        CMDR = CType(connection.ReturnObject, PelreTo.PririRia.CRProcessCommand)
                        If TypeOf (CMDR.ObjectToProcess) Is CRAdmin.CRAdmin.CRAssemblyCollection Then
                            CRAsmCol = CType(CMDR.ObjectToProcess, CRAdmin.CRAdmin.CRAssemblyCollection)
                            If Not CRAsmCol Is Nothing Then
                                If CRAsmCol.Count > 0 Then
                                    MyCurrentAssemblies = CRAsmCol
                                End If
                            End If
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
        Finally
            ' The send form is reset against the shared connection before it is closed and
            ' disposed, whether the exchange succeeded or threw.
            If Not connection Is Nothing Then
                connection.Reset(MyConnection, Globals.ServerWaitTime)
                connection.Close()
                connection.Dispose()
            End If
            connection = Nothing
        End Try ' We are done 
    End Sub

    ''' <summary>
    ''' The table is rebuilt on every call, and only key presence matters because every value is 0.
    ''' Hashtable lookups are case-sensitive, so a code must match exactly. A missing key yields
    ''' Nothing and gives False.
    ''' </summary>
    Private Function IsObjectAllowedOnSequenceJob(ByVal DragType As String) As Boolean
        Dim ht As New Hashtable()

        ht.Add("EXEC", 0)
        ht.Add("COMMENT", 0)
        ht.Add("MAIL", 0)
        ht.Add("BATCH", 0)
        ht.Add("MAPDRIVE", 0)
        ht.Add("FTP", 0)
        ht.Add("PARAM", 0)
        ht.Add("BATCHJOB", 0)
        ht.Add("STOPNOW", 0)
        ht.Add("IF_LOGIC", 0)
        ht.Add("ELSEIF_LOGIC", 0)
        ht.Add("ELSE_LOGIC", 0)
        ht.Add("ENDIF_LOGIC", 0)
        ht.Add("FOLDERWATCH", 0)
        ht.Add("LOOP_LOGIC", 0)
        ht.Add("WAITFORJOBS", 0)
        ht.Add("STATUSRPT", 0)
        ht.Add("RETAILLINK", 0)
        ht.Add("RUNSQL", 0)
        ht.Add("STICKY", 0)
        ht.Add("TDFLSA", 0)
        ht.Add("TDMLSA", 0)
        ht.Add("NZBULKSA", 0)

        If ht(DragType) IsNot Nothing Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' These codes are also valid on sequence jobs: EXEC, COMMENT, MAIL, BATCH, MAPDRIVE, FTP,
    ''' PARAM, RETAILLINK, RUNSQL, STICKY, TDFLSA, TDMLSA and NZBULKSA. The logic, loop, wait, stop,
    ''' folder-watch, status-report and BATCHJOB codes appear only in the sequence list, so they are
    ''' rejected here.
    ''' </summary>
    Private Function IsObjectAllowedOnETLJob(ByVal DragType As String) As Boolean
        Dim ht As New Hashtable()

        ht.Add("XML", 0)
        ht.Add("ODBC", 0)
        ht.Add("Text", 0)
        ht.Add("XFORM", 0)
        ht.Add("ORCL", 0)
        ht.Add("MSSQL", 0)
        ht.Add("MYSQL", 0)
        ht.Add("EXEC", 0)
        ht.Add("HASH", 0)
        ht.Add("OLEDB", 0)
        ht.Add("COMMENT", 0)
        ht.Add("MAIL", 0)
        ht.Add("BATCH", 0)
        ht.Add("PROV", 0)
        ht.Add("EDI", 0)
        ht.Add("BEACON", 0)
        ht.Add("FTP", 0)
        ht.Add("EXCEL", 0)
        ht.Add("ACCESS", 0)
        ht.Add("FASTCOPY", 0)
        ht.Add("SQLBULK", 0)
        ht.Add("MAPDRIVE", 0)
        ht.Add("ODPNET", 0)
        ht.Add("PARAM", 0)
        ht.Add("DBSWITCH", 0)
        ht.Add("PERFBOOK", 0)
        ht.Add("DBSWITCHER", 0)
        ht.Add("MEMORYTABLE", 0)
        ht.Add("TDDN", 0)
        ht.Add("TDFL", 0)
        ht.Add("TDFLSA", 0)
        ht.Add("TDML", 0)
        ht.Add("TDMLSA", 0)
        ht.Add("TDSP", 0)
        ht.Add("BSDB", 0)
        ht.Add("SQLITE", 0)
        ht.Add("DB2DOTNET", 0)
        ht.Add("DB2BULK", 0)
        ht.Add("DB2PROC", 0)
        ht.Add("POSTGRESQL", 0)
        ht.Add("XTREME", 0)
        ht.Add("POSTGRESQLBULK", 0)
        ht.Add("XTREMEBULK", 0)
        ht.Add("RETAILLINK", 0)
        ht.Add("STICKY", 0)
        ht.Add("RUNSQL", 0)
        ht.Add("ABAP", 0)
        ht.Add("SAPBW", 0)
        ht.Add("SAPTBL", 0)
        ht.Add("SAPQUERY", 0)
        ht.Add("IDOC", 0)
        ht.Add("NZBULK", 0)
        ht.Add("NZBULKSA", 0)
        ht.Add("NZSP", 0)

        If ht(DragType) IsNot Nothing Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Once a connector attaches, the host is told to release its connector toggle and the document
    ''' leaves line mode, so each activation of the tool draws one connector.
    ''' </summary>
    Private Sub xDoc_ConnectorAttached() Handles XDoc.ConnectorAttached
        RaiseEvent SetConnector(Me, False)
        XDoc.LineButtonStatus = False
    End Sub

    ''' <summary>
    ''' Finds the application domain named on the batch-job icon and builds the path of that
    ''' domain's job status file, adding a backslash only when one is missing. For example, a path
    ''' of "C:\Data" with domain "Sales" gives "C:\Data\Sales\CRJobStatus.xml". It then asks the
    ''' server for that file's entries and looks up the icon's job. The job's design file comes from
    ''' CRJobWorld, and OpenDesign is raised for the host with that path.
    ''' </summary>
    Private Sub xDoc_OpenDesignEventHandler(ByVal sender As XDoc.CRDocument.BATCHJobCRObjectIcon) Handles XDoc.OpenDesignEvent
        ' *******************************************************
        ' *** override if open design raises this event
        ' *******************************************************
        Dim Connection As CRSendAndWaitForm = Nothing
        Dim dstAppDomain As CRAdmin.CRAdmin.CRApplicationDomain = Nothing
        Dim dstAppDomainPath As String = Nothing
        Dim CMD As PelreTo.PririRia.CRProcessCommand = Nothing
        Dim CMDR As PelreTo.PririRia.CRProcessCommand = Nothing
        Dim SM As PelreTo.PririRia.CRSimpleMessage = Nothing
        Dim JobStatusCollection As CRAdmin.CRAdmin.CRJobStatusCollection = Nothing
        Dim JobStatus As CRAdmin.CRAdmin.CRJobStatus = Nothing
        Dim FoundIt As Boolean = False
        Dim strJobPath As String = Nothing
        Dim DBOrg As String = ""
        Dim JobPath As String = Nothing
        Dim JobWorld As CRAdmin.CRAdmin.CRJobWorld = Nothing
        Try
            For Each dstAppDomain In AppDomains
                If dstAppDomain.m_ApplicationDomainName = sender.ApplicationDomain Then
                    dstAppDomainPath = dstAppDomain.m_FilePath
                    DBOrg = dstAppDomain.m_FilePath
                    If dstAppDomainPath.Chars(dstAppDomainPath.Length - 1) <> Chr(92) Then
                        dstAppDomainPath += Chr(92)
                    End If
                    dstAppDomainPath += dstAppDomain.m_ApplicationDomainName + Chr(92) + "CRJobStatus.xml"
                    Exit For
                End If
            Next
            ' Without a matching domain, the path stays Nothing and no server request is made.
            If dstAppDomainPath Is Nothing = False Then
                Connection = New CRSendAndWaitForm(MyConnection, ServerWaitTime)
                CMD = New CRProcessCommand("ADMIN_REQUESTJOBSTATUSFILE", CRProcessCommand.CRCommandState.Initialization)
                SM = New PelreTo.PririRia.CRSimpleMessage(dstAppDomainPath)
                CMD.ObjectToProcess = SM
                Connection.SendObject = CMD
                Connection.SendOnShowDialog = True
                Connection.ExpectedReturnCommand = "PROCESSJOBSTATUSFILE"
                Connection.ShowDialog()
                If Connection.TimedOutFlag = False Then
                    If Not Connection.ReturnObject Is Nothing Then
                        If TypeOf (Connection.ReturnObject) Is PelreTo.PririRia.CRProcessCommand Then
                            CMDR = CType(Connection.ReturnObject, PelreTo.PririRia.CRProcessCommand)
                            If TypeOf (CMDR.ObjectToProcess) Is CRAdmin.CRAdmin.CRJobStatusCollection Then

                                JobStatusCollection = CType(CMDR.ObjectToProcess, CRAdmin.CRAdmin.CRJobStatusCollection)
                                strJobPath = ""
                                ' Job names are compared trimmed and case-insensitively. The loop
                                ' does not stop at the first match, so when names repeat, the last
                                ' match supplies the path.
                                For Each JobStatus In JobStatusCollection
                                    If JobStatus.JobName.ToUpper.Trim = sender.JobName.ToUpper.Trim Then
                                        strJobPath = JobStatus.JobPath
                                        FoundIt = True
                                    End If

                                Next

                            End If
                        End If
                    End If
                End If
                ' strJobPath remains Nothing only when no collection came back. A collection with
                ' no matching job leaves it empty instead, so CRJobWorld is still built, with an
                ' empty job path.
                If Not strJobPath Is Nothing Then
                    JobWorld = New CRAdmin.CRAdmin.CRJobWorld(sender.JobName, strJobPath, sender.ApplicationDomain, DBOrg)

                    JobPath = JobWorld.JobDesignFile
                    If JobPath Is Nothing Then JobPath = ""
                    If JobPath.Trim <> "" Then
                        RaiseEvent OpenDesign(JobPath)
                    End If
                End If
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Error")
        Finally
            ' The send form is reset and unhooked from the shared connection even after an error.
            ' This detaches it from the connection before disposal.
            If Not Connection Is Nothing Then
                Connection.Reset(MyConnection, ServerWaitTime)
                Connection.UnHookEvents()
                Connection.Dispose()
            End If
        End Try

    End Sub

    Private Sub xDoc_Invalidate() Handles XDoc.Invalidate
        RepaintObjects()
    End Sub

    ''' <summary>
    ''' The Long argument is narrowed with CInt, so a value outside the Integer range throws
    ''' OverflowException before the grid changes.
    ''' </summary>
    Public Sub ChangeGridSize(ByVal Value As Long)
        Me.XDoc.GridSize = CInt(Value)
        RepaintObjects()
    End Sub

    ''' <summary>
    ''' Hides the selector on every icon, then tests each connector against the last recorded mouse
    ''' position. A hit shows grab handles and a miss hides them, and the arrow is redrawn in the
    ''' job type's style either way. Several connectors can be hit at once. After a repaint, the
    ''' property grid shows the document itself.
    ''' </summary>
    Private Sub WorkArea_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim CRObjectIcon As XDoc.CRDocument.CRObjectIcon
        Dim Connection As XDoc.CRDocument.Connections
        Dim MyException As String

        Try
            '********************************
            '*** CRO Deactivate
            For Each CRObjectIcon In CType(Me.XDoc.CRObjectArray, System.Collections.CollectionBase)

                CRObjectIcon.SetupCRObjectSelector(False)
            Next

            '********************************
            '*** Deactivate Selection Lines
            For Each Connection In CType(Me.XDoc.ConnectionArray, System.Collections.CollectionBase)
                If Connection.InHotSpot(mx, my) Then
                    '********************************
                    '*** Line Activate
                    Connection.ShowGrabHandles = True

                    If Me.XDoc.JobType = Global.XDoc.CRDocument.XDocument.JobTypes.SequenceJob Then
                        Connection.DrawArrow(Connection.LastQuadrant, Global.XDoc.CRDocument.cLine.Strategies.SequenceJob)
                    Else
                        Connection.DrawArrow(Connection.LastQuadrant, Global.XDoc.CRDocument.cLine.Strategies.ETLJobMappingIcons)
                    End If

                Else
                    '********************************
                    '*** Line Deactivate
                    Connection.ShowGrabHandles = False

                    If Me.XDoc.JobType = Global.XDoc.CRDocument.XDocument.JobTypes.SequenceJob Then
                        Connection.DrawArrow(Connection.LastQuadrant, Global.XDoc.CRDocument.cLine.Strategies.SequenceJob)
                    Else
                        Connection.DrawArrow(Connection.LastQuadrant, Global.XDoc.CRDocument.cLine.Strategies.ETLJobMappingIcons)
                    End If
                End If
            Next
            RepaintObjects()

            ' ControlPanes(0) is the properties pane everywhere in this form. Its caption names
            ' what the grid is showing.
            dm.ControlPanes(0).Text = Me.XDoc.DesignName
            Properties.PropertyGrid1.SelectedObject = Me.XDoc
            Properties.PropertyGrid1.RetrieveFields()

        Catch ex As Exception
            MyException = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' A join icon flagged InMappingWindow is not shown. Otherwise, a hidden pane first gets its
    ''' saved layout, ShowIfDown decides whether panes are brought up, and the grid receives the
    ''' object and caption. The pane is sized to 40% of the form width and 90% of its height, so a
    ''' 1000 by 700 form gives 400 by 630. Sizing errors are ignored.
    ''' </summary>
    Private Sub xDoc_RefreshProperties(ByVal obj As Object, ByVal ShowIfDown As Boolean, ByVal TheCaption As String) Handles XDoc.RefreshProperties
        Dim Result As String
        Dim propSize As Size
        Dim CurrentWidth As Integer
        Dim CurrentHeight As Integer
        Try
            ' ******************************************************************************************
            ' *** Do not pop up the Properties if the object is a Child JoinCRObjectIcon 
            ' ******************************************************************************************

            If Not obj Is Nothing Then
                If TypeOf (obj) Is XDoc.CRDocument.JoinCRObjectIcon Then
                    If CType(obj, XDoc.CRDocument.JoinCRObjectIcon).InMappingWindow Then
                        ' Do Not Show this one, get outta Here
                        Exit Sub
                    End If
                End If
            End If

            ' show docked Properties control
            If Me.dm.ControlPanes(0).IsVisible = False Then
                LoadPropertyDockingInfo()
            End If
            If ShowIfDown Then Me.dm.ShowAll()

            dm.ControlPanes(0).Text = TheCaption
            Properties.PropertyGrid1.SelectedObject = obj
            Properties.PropertyGrid1.RetrieveFields()
            CurrentWidth = Me.Width
            CurrentHeight = Me.Height
            propSize = New Size(CInt((CurrentWidth * 0.4)), CInt((CurrentHeight * 0.9)))
            Try
                If Not dm.ControlPanes(0) Is Nothing Then
                    dm.ControlPanes(0).Size = propSize
                    dm.ControlPanes(0).DockAreaPane.Size = propSize
                    If Not dm.ControlPanes(0).Control Is Nothing Then
                        dm.ControlPanes(0).Control.Size = propSize
                    End If
                End If
            Catch ex As Exception

            End Try
        Catch ex As Exception
            Result = ex.Message
        Finally
            Result = ""
        End Try
    End Sub

    ''' <summary>
    ''' Always shows the panes and points the grid at the document, with the same 40% by 90% sizing
    ''' as the other property paths. No saved layout is loaded first.
    ''' </summary>
    Private Sub WorkArea_DblClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim Result As String
        Dim propSize As Size
        Dim CurrentWidth As Integer
        Dim CurrentHeight As Integer
        Try

            ' show docked Properties control
            Me.dm.ShowAll()

            dm.ControlPanes(0).Text = Me.XDoc.DesignName
            Properties.PropertyGrid1.SelectedObject = Me.XDoc
            Properties.PropertyGrid1.RetrieveFields()
            CurrentWidth = Me.Width
            CurrentHeight = Me.Height
            propSize = New Size(CInt((CurrentWidth * 0.4)), CInt((CurrentHeight * 0.9)))
            Try
                If Not dm.ControlPanes(0) Is Nothing Then
                    dm.ControlPanes(0).Size = propSize
                    dm.ControlPanes(0).DockAreaPane.Size = propSize
                    If Not dm.ControlPanes(0).Control Is Nothing Then
                        dm.ControlPanes(0).Control.Size = propSize
                    End If
                End If
            Catch ex As Exception

            End Try

        Catch ex As Exception
            Result = ex.Message
        Finally
            Result = ""
        End Try
    End Sub

    ''' <summary>
    ''' The saved layout is loaded and the panes shown when ShowIfDown is set or the global
    ''' WasPropertiesUp flag is set, twice when both are. The grid then shows the first selected
    ''' icon, captioned "Name (Alias)", or the document when nothing is selected.
    ''' </summary>
    Private Sub FindProperties(ByVal ShowIfDown As Boolean)


        Dim Result As String
        Dim CRObjectIcon As XDoc.CRDocument.CRObjectIcon
        Dim Found As Boolean = False
        Dim propSize As Size
        Dim CurrentWidth As Integer
        Dim CurrentHeight As Integer

        Try
            If ShowIfDown Then
                LoadPropertyDockingInfo()
                Me.dm.ShowAll()
            End If
            ' ******************************************************
            ' *** automatically show the properties window if the WasPropertiesUp
            ' *** variable is set to true.  This means the user had the properties
            ' *** window open the last time the document was active and saved.
            ' *** The Global state variable is set when the document is closed
            ' *** and set accordingly.  The Global state must also be set
            ' *** upon loading the document - which this application does when
            ' *** loading the xml designer document state.
            ' *******************************************************
            If Globals.WasPropertiesUp = True Then
                LoadPropertyDockingInfo()
                Me.dm.ShowAll()
            End If


            For Each CRObjectIcon In CType(Me.XDoc.CRObjectArray, System.Collections.CollectionBase)
                If CRObjectIcon.IsSelected Then
                    dm.ControlPanes(0).Text = CRObjectIcon.Name + " (" + CRObjectIcon.Alias + ")"
                    Properties.PropertyGrid1.SelectedObject = CRObjectIcon
                    Properties.PropertyGrid1.RetrieveFields()
                    Found = True
                    Exit For
                End If
            Next
            If Found = False Then
                dm.ControlPanes(0).Text = Me.XDoc.DesignName
                Properties.PropertyGrid1.SelectedObject = Me.XDoc
                Properties.PropertyGrid1.RetrieveFields()
            End If

            CurrentWidth = Me.Width
            CurrentHeight = Me.Height
            propSize = New Size(CInt((CurrentWidth * 0.4)), CInt((CurrentHeight * 0.9)))
            Try
                If Not dm.ControlPanes(0) Is Nothing Then
                    dm.ControlPanes(0).Size = propSize
                    dm.ControlPanes(0).DockAreaPane.Size = propSize
                    If Not dm.ControlPanes(0).Control Is Nothing Then
                        dm.ControlPanes(0).Control.Size = propSize
                    End If
                End If
            Catch ex As Exception

            End Try


        Catch ex As Exception
            Result = ex.Message
        Finally
            Result = ""
        End Try

    End Sub

    ''' <summary>
    ''' Only two commands are handled and all others are ignored. SENDCLIENTINFO passes its payload
    ''' to the host through an event. A server error first resets the cursor through SetCursor,
    ''' which marshals to the UI thread, and then builds the error message from the payload.
    ''' </summary>
    Private Sub MyConnection_DataReceived(ByVal data As Object)
        Dim CRP As PelreTo.PririRia.CRProcessCommand
        If TypeOf data Is PelreTo.PririRia.CRProcessCommand Then
            CRP = CType(data, PelreTo.PririRia.CRProcessCommand)
            If Not CRP Is Nothing Then
                Select Case CRP.Command
                    Case "SENDCLIENTINFO"
                        RaiseEvent SendClientInfoEvent(CRP.ObjectToProcess)
                    Case "PROCESSSERVERERROR"
                        SetCursor(Cursors.Default)
                        BuildServerErrorMessage(CRP.ObjectToProcess)
                End Select
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the first selected icon in array order, or Nothing when none is selected or
    ''' enumeration throws.
    ''' </summary>
    Public Function GetSelectedObject() As Object
        ' **************************************************************************
        ' *** Getter used by the Clipboard reference
        ' **************************************************************************
        Dim CRObjectIcon As XDoc.CRDocument.CRObjectIcon
        Dim SelectedIcon As XDoc.CRDocument.CRObjectIcon = Nothing
        Try
            CRObjectIcon = Nothing

            For Each CRObjectIcon In CType(Me.XDoc.CRObjectArray, System.Collections.CollectionBase)
                If CRObjectIcon.IsSelected Then
                    SelectedIcon = CRObjectIcon
                    Exit For
                End If
            Next

        Catch ex As Exception
            SelectedIcon = Nothing
        End Try
        Return SelectedIcon
    End Function

    ''' <summary>
    ''' Delete is ignored while the property grid has focus or a rename is in progress, so typing in
    ''' those places does not remove icons. Otherwise, selected icons are gathered first and deleted
    ''' afterwards, which keeps the enumeration of CRObjectArray apart from the deletions. One
    ''' highlighted connector is then removed along with its side effects. F4 opens properties, F9
    ''' converts the first selected icon, and Enter is marked handled.
    ''' </summary>
    Private Sub XFormDoc_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim CRObjectIcon As XDoc.CRDocument.CRObjectIcon
        Dim arrDel As ArrayList
        Dim Connection As XDoc.CRDocument.Connections
        Dim FoundConnection As String = ""
        Dim FromCRObjectKey As String = Nothing
        Dim ToCRObjectKey As String = Nothing
        Dim IOType As XDoc.CRDocument.cLine.cIOTypes

        Dim FoundFromObject As XDoc.CRDocument.CRObjectIcon
        Dim FoundToObject As XDoc.CRDocument.CRObjectIcon
        Dim Grayed As Boolean


        Try
            If e.KeyValue = Keys.Delete Then
                If TypeOf (sender) Is XFormDoc Then
                    If CType(sender, XFormDoc).ActiveControl Is Nothing = False Then
                        If TypeOf (CType(sender, XFormDoc).ActiveControl) Is PropertyGrid Then

                            ' ** Do not delete if the PropertyGrid has Focus
                            Exit Sub
                        End If
                    End If
                End If

                If Not Me.XDoc Is Nothing Then
                    If Me.XDoc.InRename = False Then

                        arrDel = New ArrayList()
                        For Each CRObjectIcon In CType(Me.XDoc.CRObjectArray, System.Collections.CollectionBase)
                            If CRObjectIcon.IsSelected Then
                                arrDel.Add(CRObjectIcon)
                            End If
                        Next

                        If arrDel.Count > 0 Then
                            For Each CRObjectIcon In arrDel
                                CRObjectIcon.DeleteCRObject()
                            Next
                        End If

                        arrDel.Clear()
                        arrDel = Nothing
                        FoundConnection = ""
                        ' If several connectors show grab handles, the last one in the array is
                        ' removed, and it is the only one removed.
                        For Each Connection In CType(Me.XDoc.ConnectionArray, System.Collections.CollectionBase)
                            If Connection.ShowGrabHandles Then
                                FoundConnection = Connection.ConnectionKey
                                FromCRObjectKey = Connection.FromCRObject
                                ToCRObjectKey = Connection.ToCRObject
                                IOType = Connection.IOType
                            End If
                        Next
                        If FoundConnection <> "" Then
                            Try
                                Try
                                    ' For a join-file connector, the join structure for the target
                                    ' is removed from the source icon before the connector itself
                                    ' goes. A lookup failure is ignored.
                                    If IOType = Global.XDoc.CRDocument.cLine.cIOTypes.JoinFile Then
                                        FoundFromObject = Me.XDoc.CRObjectArray.ItemData(FromCRObjectKey)
                                        If Not FoundFromObject Is Nothing Then
                                            FoundFromObject.RemoveJoinFileStructure(ToCRObjectKey)
                                        End If

                                    End If
                                Catch ex As Exception
                                End Try

                                ' *****************************************************************************************
                                ' *** Set BatchSend objects that are not connected to false so that they do not execute
                                ' *****************************************************************************************
                                Try
                                    ' A data-beacon icon at the target end is marked stand-alone
                                    ' once it loses this incoming connector.
                                    FoundToObject = Me.XDoc.CRObjectArray.ItemData(ToCRObjectKey)
                                    If TypeOf (FoundToObject) Is XDoc.CRDocument.DataBeaconCRObjectIcon Then
                                        CType(FoundToObject, XDoc.CRDocument.DataBeaconCRObjectIcon).IsStandAlone = True
                                    End If
                                Catch ex As Exception
                                End Try
                                ' *** Delete the connection
                                Me.XDoc.ConnectionArray.Remove(FoundConnection)

                                '*****************************************************************************
                                '*****************************************************************************
                                '*** Begin ***
                                '*** Set the RunWhen variables for BatchSend objects back to before
                                '*** Only done if the job is a Sequence Job, but it may vary
                                '*** based on the object being removed.
                                '*****************************************************************************
                                '*****************************************************************************
                                Try
                                    ' Applies to sequence jobs only. For each type listed, the
                                    ' icon at either end of the removed connector is chosen,
                                    ' preferring the source end. If that icon has no remaining
                                    ' connections, its run timing is reset to Before. For example,
                                    ' a mail icon whose only link was this connector gets SendWhen
                                    ' set to Before.
                                    If Me.XDoc.JobType = Global.XDoc.CRDocument.XDocument.JobTypes.SequenceJob Then
                                        FoundToObject = Me.XDoc.CRObjectArray.ItemData(ToCRObjectKey)
                                        FoundFromObject = Me.XDoc.CRObjectArray.ItemData(FromCRObjectKey)

                                        If TypeOf FoundFromObject Is XDoc.CRDocument.BatchCRObjectIcon Or _
                                            TypeOf FoundToObject Is XDoc.CRDocument.BatchCRObjectIcon Then
                                            CRObjectIcon = Nothing
                                            If TypeOf FoundFromObject Is XDoc.CRDocument.BatchCRObjectIcon Then
                                                CRObjectIcon = FoundFromObject
                                            ElseIf TypeOf FoundToObject Is XDoc.CRDocument.BatchCRObjectIcon Then
                                                CRObjectIcon = FoundToObject
                                            End If
                                            If CRObjectIcon Is Nothing = False Then
                                                Grayed = False
                                                Grayed = CRObjectIcon.IsConnected()
                                                If Grayed = False Then
                                                    CType(CRObjectIcon, XDoc.CRDocument.BatchCRObjectIcon).RunWhen = Global.XDoc.CRDocument.BatchCRObjectIcon.BatchSendWhenTypes.Before
                                                End If
                                            End If
                                        End If

                                        If TypeOf FoundFromObject Is XDoc.CRDocument.ExecCRObjectIcon Or _
                                            TypeOf FoundToObject Is XDoc.CRDocument.ExecCRObjectIcon Then
                                            CRObjectIcon = Nothing
                                            If TypeOf FoundFromObject Is XDoc.CRDocument.ExecCRObjectIcon Then
                                                CRObjectIcon = FoundFromObject
                                            ElseIf TypeOf FoundToObject Is XDoc.CRDocument.ExecCRObjectIcon Then
                                                CRObjectIcon = FoundToObject
                                            End If
                                            If CRObjectIcon Is Nothing = False Then
                                                Grayed = False
                                                Grayed = CRObjectIcon.IsConnected()
                                                If Grayed = False Then
                                                    CType(CRObjectIcon, XDoc.CRDocument.ExecCRObjectIcon).Execute = Global.XDoc.CRDocument.ExecCRObjectIcon.ExecRuntimes.Before
                                                End If
                                            End If
                                        End If

                                        If TypeOf FoundFromObject Is XDoc.CRDocument.RunSQLCRObjectIcon Or _
                                            TypeOf FoundToObject Is XDoc.CRDocument.RunSQLCRObjectIcon Then
                                            CRObjectIcon = Nothing
                                            If TypeOf FoundFromObject Is XDoc.CRDocument.RunSQLCRObjectIcon Then
                                                CRObjectIcon = FoundFromObject
                                            ElseIf TypeOf FoundToObject Is XDoc.CRDocument.RunSQLCRObjectIcon Then
                                                CRObjectIcon = FoundToObject
                                            End If
                                            If CRObjectIcon Is Nothing = False Then
                                                Grayed = False
                                                Grayed = CRObjectIcon.IsConnected()
                                                If Grayed = False Then
                                                    CType(CRObjectIcon, XDoc.CRDocument.RunSQLCRObjectIcon).Execute = Global.XDoc.CRDocument.RunSQLCRObjectIcon.RunSQLRuntimes.Before
                                                End If
                                            End If
                                        End If

                                        If TypeOf FoundFromObject Is XDoc.CRDocument.FTPCRObjectIcon Or _
                                            TypeOf FoundToObject Is XDoc.CRDocument.FTPCRObjectIcon Then
                                            CRObjectIcon = Nothing
                                            If TypeOf FoundFromObject Is XDoc.CRDocument.FTPCRObjectIcon Then
                                                CRObjectIcon = FoundFromObject
                                            ElseIf TypeOf FoundToObject Is XDoc.CRDocument.FTPCRObjectIcon Then
                                                CRObjectIcon = FoundToObject
                                            End If
                                            If CRObjectIcon Is Nothing = False Then
                                                Grayed = False
                                                Grayed = CRObjectIcon.IsConnected()
                                                If Grayed = False Then
                                                    CType(CRObjectIcon, XDoc.CRDocument.FTPCRObjectIcon).Execute = Global.XDoc.CRDocument.FTPCRObjectIcon.FTPRuntimes.Before
                                                End If
                                            End If
                                        End If

                                        If TypeOf FoundFromObject Is XDoc.CRDocument.MailCRObjectIcon Or _
                                            TypeOf FoundToObject Is XDoc.CRDocument.MailCRObjectIcon Then
                                            CRObjectIcon = Nothing
                                            If TypeOf FoundFromObject Is XDoc.CRDocument.MailCRObjectIcon Then
                                                CRObjectIcon = FoundFromObject
                                            ElseIf TypeOf FoundToObject Is XDoc.CRDocument.MailCRObjectIcon Then
                                                CRObjectIcon = FoundToObject
                                            End If
                                            If CRObjectIcon Is Nothing = False Then
                                                Grayed = False
                                                Grayed = CRObjectIcon.IsConnected()
                                                If Grayed = False Then
                                                    CType(CRObjectIcon, XDoc.CRDocument.MailCRObjectIcon).SendWhen = Global.XDoc.CRDocument.MailCRObjectIcon.MailSendWhenTypes.Before
                                                End If
                                            End If
                                        End If

                                        If TypeOf FoundFromObject Is XDoc.CRDocument.DataBeaconCRObjectIcon Or _
                                            TypeOf FoundToObject Is XDoc.CRDocument.DataBeaconCRObjectIcon Then
                                            CRObjectIcon = Nothing
                                            If TypeOf FoundFromObject Is XDoc.CRDocument.DataBeaconCRObjectIcon Then
                                                CRObjectIcon = FoundFromObject
                                            ElseIf TypeOf FoundToObject Is XDoc.CRDocument.DataBeaconCRObjectIcon Then
                                                CRObjectIcon = FoundToObject
                                            End If
                                            If CRObjectIcon Is Nothing = False Then
                                                Grayed = False
                                                Grayed = CRObjectIcon.IsConnected()
                                                If Grayed = False Then
                                                    CType(CRObjectIcon, XDoc.CRDocument.DataBeaconCRObjectIcon).Execute = Global.XDoc.CRDocument.DataBeaconCRObjectIcon.DataBeaconRuntimes.Before
                                                End If
                                            End If
                                        End If

                                    End If
                                Catch ex As Exception
                                End Try
                                '*****************************************************************************
                                '*****************************************************************************
                                '*** End ***
                                '*****************************************************************************
                                '*****************************************************************************
                            Catch ex As Exception
                            End Try

                        End If
                        ' Repaints after any Delete that reached this point, so removed icons,
                        ' connectors and run labels disappear at once.
                        RepaintObjects()
                    End If

                End If
            End If

            If e.KeyValue = Keys.Enter Then
                ' ******* Enter Key
                e.Handled = True
            End If

            If e.KeyValue = Keys.F4 Then FindProperties(True)

            ' HotKey to change an Icon's Type F9
            If e.KeyValue = Keys.F9 Then
                ' Converts only the first selected icon found, even when several are selected.
                For Each CRObjectIcon In CType(Me.XDoc.CRObjectArray, System.Collections.CollectionBase)
                    If CRObjectIcon.IsSelected Then
                        ' check if convertable
                        Me.XDoc.ConvertObjectTo(CRObjectIcon)
                        Exit For
                    End If
                Next
            End If

        Catch ex As Exception
            ' Errors from any key action are reported, and the Finally clears the loop variables
            ' either way.
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Error")
        Finally
            CRObjectIcon = Nothing
            Connection = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' The handlers are removed only when ValidateConnection reports the connection valid. The
    ''' cursor is reset and the global ValidConnection flag is cleared whatever the validation
    ''' result.
    ''' </summary>
    Public Sub ServerConnectionClosed()
        Dim clsGlobal As New PelreTo.PririRia.CRGlobalFunctions()
        Try
            If Not MyConnection Is Nothing Then
                If clsGlobal.ValidateConnection(MyConnection, False) Then
                    RemoveHandler MyConnection.DataReceived, AddressOf MyConnection_DataReceived
                    RemoveHandler MyConnection.ConnectionClosed, AddressOf ServerConnectionClosed
                End If
            End If
            SetCursor(Cursors.Default)
            ValidConnection = False
        Catch ex As Exception
        Finally
        End Try
    End Sub


    ''' <summary>
    ''' Records the position every time the mouse moves, for use by WorkArea_Click.
    ''' </summary>
    Private Sub WorkArea_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        mx = e.X
        my = e.Y
    End Sub

    Public Sub WorkArea_OnVScroll()
        RepaintObjects()
    End Sub

    Public Sub WorkArea_OnHScroll()
        RepaintObjects()
    End Sub

    Public Shadows Event ServerStatusChange(ByVal Msg As String)
    Public Shadows Event SendClientInfoEvent(ByVal obj As Object)
    Public Shadows Event OnClosingSave(ByVal sender As Object)
    Public Shadows Event OnClosingDoc(ByVal sender As Object)
    Public Shadows Event DesignerActivated(ByVal sender As Object)
    ''' <summary>
    ''' Carries the design file path that xDoc_OpenDesignEventHandler resolves for a batch-job icon.
    ''' </summary>
    Public Shadows Event OpenDesign(ByVal JobXMLPath As String)
    ''' <summary>
    ''' Load seeds these from the screen size, and SavePropertyDockingInfo overwrites them with the
    ''' Properties control's size each time the layout is saved.
    ''' </summary>
    Public LastPropertyWidth As Integer
    Public LastPropertyHeight As Integer
    Public LastCompileDate As String

    Public Event SetZoom(ByVal sender As Object, ByVal Checked As Boolean)
    Public Event SetConnector(ByVal sender As Object, ByVal Checked As Boolean)
    ''' <summary>
    ''' When the document changed and the user answers Yes, the form raises OnClosingSave, cancels
    ''' the close and returns. SaveRequested then suppresses OnClosingDoc in the Finally. Answering
    ''' No, or having no changes, lets the close proceed: connection handlers are removed, the
    ''' layout and pane visibility are recorded, the panes are hidden, OnClosingDoc is raised and
    ''' IsClosing is set.
    ''' </summary>
    Private Sub XFormDoc_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim Result As String
        Dim clsGlobal As New PelreTo.PririRia.CRGlobalFunctions()
        Dim SaveRequested As Boolean = False
        Try

            ' ****************************************************
            ' *** Automatically save the XML file, and ask to save it
            ' *** if anything has changed.
            ' ****************************************************

            If Not Me.XDoc Is Nothing Then
                If Me.XDoc.DocumentChanged Then
                    If MsgBox("Save Changes to " + Me.XDoc.DesignName + "?", MsgBoxStyle.YesNo, "Save Changes?") = MsgBoxResult.Yes Then
                        ' if yes, save the xml - differnt way of preempting the X while screen is open
                        RaiseEvent OnClosingSave(Me)
                        SaveRequested = True
                        e.Cancel = True
                        ' Exit Sub inside the Try still runs the outer Finally, so the cursor is
                        ' reset even on the save path.
                        Exit Sub
                    End If
                End If
            End If
            If Not MyConnection Is Nothing Then
                If clsGlobal.ValidateConnection(MyConnection, False) Then
                    RemoveHandler MyConnection.DataReceived, AddressOf MyConnection_DataReceived
                    RemoveHandler MyConnection.ConnectionClosed, AddressOf ServerConnectionClosed
                End If
            End If

            Try
                ' after the save is complete, if they haven't 
                ' shut down from pressing the X button on either
                ' the Save process or because they didn't want
                ' to save

                ' hide the properties Docking control
                ' if it is up
                SavePropertyDockingInfo()


                ' set that the Docking was up for a later reopen
                Globals.WasPropertiesUp = Me.dm.ControlPanes(0).IsVisible

            Catch ex As Exception
                Result = ex.Message
            Finally
                KillProperties()

            End Try

        Catch ex As Exception
            Result = ex.Message
        Finally
            SetCursor(Cursors.Default)
            If Not SaveRequested Then
                RaiseEvent OnClosingDoc(Me)
                IsClosing = True
                e.Cancel = False
            End If
        End Try


    End Sub


    ''' <summary>
    ''' Writes dm's layout to propdock.xml in the application base folder, overwriting any earlier
    ''' file, and then records the Properties control's size. Any failure, such as an unwritable
    ''' folder, is ignored, and the recorded sizes are then left as they were. The stream is closed
    ''' whether or not the write succeeded.
    ''' </summary>
    Private Sub SavePropertyDockingInfo()
        Dim strmMyStream As FileStream
        Try

            Dim TempSavePath As String = System.AppDomain.CurrentDomain.BaseDirectory

            If TempSavePath.Chars(TempSavePath.Length - 1) <> Chr(92) Then
                TempSavePath += Chr(92)
            End If

            strmMyStream = New FileStream(TempSavePath + "propdock.xml", FileMode.Create, FileAccess.ReadWrite, FileShare.ReadWrite)

            Me.dm.SaveAsXML(strmMyStream)
            LastPropertyWidth = Properties.Width
            LastPropertyHeight = Properties.Height
        Catch ex As Exception
        Finally
            If Not strmMyStream Is Nothing Then
                strmMyStream.Close()
            End If
            strmMyStream = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' The layout is applied only when propdock.xml exists, so the first run keeps dm's default
    ''' layout. Read errors are ignored.
    ''' </summary>
    Private Sub LoadPropertyDockingInfo()
        Dim strmMyStream As FileStream
        Try
            Dim LoadFromPath As String = System.AppDomain.CurrentDomain.BaseDirectory
            Dim wasVisible As Boolean
            If LoadFromPath.Chars(LoadFromPath.Length - 1) <> Chr(92) Then
                LoadFromPath += Chr(92)
            End If
            strmMyStream = Nothing
            wasVisible = Me.dm.ControlPanes(0).IsVisible
            If System.IO.File.Exists(LoadFromPath + "propdock.xml") Then
                strmMyStream = New FileStream(LoadFromPath + "propdock.xml", FileMode.OpenOrCreate, FileAccess.ReadWrite, FileShare.ReadWrite)
                Me.dm.LoadFromXML(strmMyStream)
            End If
        Catch ex As Exception

        Finally
            If Not strmMyStream Is Nothing Then
                strmMyStream.Close()
            End If
            strmMyStream = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Raises DesignerActivated first, then refreshes the grid. The panes are brought up only if
    ''' they were up when a design form was last deactivated or closed.
    ''' </summary>
    Private Sub XFormDoc_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Dim Result As String
        Try
            RaiseEvent DesignerActivated(Me)
            If Globals.WasPropertiesUp Then
                FindProperties(True)
            Else
                FindProperties(False)
            End If

        Catch ex As Exception
            Result = ex.Message
        Finally
            Result = ""
        End Try
    End Sub

    ''' <summary>
    ''' Unless the form is closing, it records whether the pane is visible and saves the layout, in
    ''' that order, before hiding the panes. Hiding first would make the record read False.
    ''' </summary>
    Private Sub XFormDoc_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Deactivate
        Try
            If Me.IsClosing = False Then Globals.WasPropertiesUp = Me.dm.ControlPanes(0).IsVisible
            If Me.IsClosing = False Then SavePropertyDockingInfo()
        Catch ex As Exception
            Dim Result As String
            Result = ex.Message
        Finally
            KillProperties()
        End Try
    End Sub

    ''' <summary>
    ''' Saves the layout every time a docked pane loses activation, so propdock.xml follows moves
    ''' and resizes made in the pane.
    ''' </summary>
    Private Sub dm_PaneDeactivate(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinDock.ControlPaneEventArgs) Handles dm.PaneDeactivate
        SavePropertyDockingInfo()
    End Sub
End Class
