' Shows a forecasting log as a styled HTML page inside a popup form that fades in. The constructor
' stores the skin colour and the log text. WriteTempHTML then turns each log line into a table
' row, wraps the rows in the markup from BuildHeaderHTML, writes the page to Temp\info.html under
' the application folder and points WebBrowser1 at that file. On load the form starts fully
' transparent, and FadeTimer raises its opacity until it reaches 1.0. Paint fills the background
' with a vertical gradient that ends in the skin colour. A caller reads ManageModelClicked after
' the form closes to learn whether the change-model link closed it.
Imports System.Drawing.Drawing2D

Public Class ForecastInfoPopup
	''' <summary>
	''' Bottom colour of the background gradient drawn in Paint, set once in the constructor.
	''' </summary>
	Private m_SkinColor As Color

    ''' <summary>
    ''' Stays False unless the change-model link closed the form, so a caller can tell that case
    ''' apart from Escape or the close button by checking it after the form has closed.
    ''' </summary>
    Public ManageModelClicked As Boolean
    Public ManageEventsClicked As Boolean
    ''' <summary>
    ''' Raw log text, read by WriteTempHTML during construction; only CR LF pairs separate its
    ''' lines.
    ''' </summary>
    Public m_LogText As String


    Public Sub New(ByVal SkinColor As Color, ByVal LogText As String)

        'This call is required by the designer
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Try
            ManageModelClicked = False
            ManageEventsClicked = False
            m_SkinColor = SkinColor
            m_LogText = LogText
            WriteTempHTML()
            llChangeModel.BackColor = Color.FromKnownColor(KnownColor.Transparent)

        Catch ex As Exception

        End Try

    End Sub

    Private Sub WriteTempHTML()
        Dim bFirstTime As Boolean
        Dim sHTML As String = ""
        Dim I As Integer
        Dim LineOfText As String
        Dim CR As String = vbCrLf
        Dim row() As String
        Dim delim() As String = {CR}

        I = 0
        LineOfText = ""
        bFirstTime = True
        sHTML = ""

        sHTML = sHTML & BuildHeaderHTML()

        ' Empty entries are dropped, so consecutive line breaks produce no blank rows. A line made
        ' only of spaces survives the split, trims to an empty string and becomes a blank row
        ' below. An empty log gives an upper bound of -1, so the loop adds no rows.
        row = m_LogText.Split(delim, StringSplitOptions.RemoveEmptyEntries)

        For I = 0 To row.GetUpperBound(0)

            LineOfText = row(I)
            LineOfText = LineOfText.Trim()
            Select Case LineOfText
                Case ""
                    sHTML = sHTML & "        <tr>" & CR
                    sHTML = sHTML & "            <td class=""style2"">" & CR
                    sHTML = sHTML & "                &nbsp;</td>" & CR
                    sHTML = sHTML & "        </tr>" & CR
                Case "Model Log"
                    ' The first Model Log header gets no spacer, so the page does not open with a
                    ' blank row. Each later Model Log header gets a blank row before it, which
                    ' separates repeated logs.
                    If bFirstTime Then
                        bFirstTime = False
                    Else
                        ' Add a blank line before this header if it is not the first header
                        sHTML = sHTML & "        <tr>" & CR
                        sHTML = sHTML & "            <td class=""style2"">" & CR
                        sHTML = sHTML & "                &nbsp;</td>" & CR
                        sHTML = sHTML & "        </tr>" & CR
                    End If

                    sHTML = sHTML & "        <tr>" & CR
                    sHTML = sHTML & "            <td class=""style2"">" & CR
                    sHTML = sHTML & "                <p class=""style4"">" & CR
                    sHTML = sHTML & "                    <span class=""style5"">Model Log</span>" & CR
                    sHTML = sHTML & "                </p>" & CR
                    sHTML = sHTML & "            </td>" & CR
                    sHTML = sHTML & "        </tr>" & CR
                ' This header and the two after it always get a spacer row first and use the bold
                ' sans-serif style3 class, not the larger coloured styling of Model Log.
                Case "Model Implemented"
                    ' Add a blank line before this header
                    sHTML = sHTML & "        <tr>" & CR
                    sHTML = sHTML & "            <td class=""style2"">" & CR
                    sHTML = sHTML & "                &nbsp;</td>" & CR
                    sHTML = sHTML & "        </tr>" & CR
                    sHTML = sHTML & "        <tr>" & CR
                    sHTML = sHTML & "            <td class=""style3"">" & CR
                    sHTML = sHTML & "                Model Implemented             </td>" & CR
                    sHTML = sHTML & "        </tr>" & CR
                Case "Smoothing Results"
                    sHTML = sHTML & "        <tr>" & CR
                    sHTML = sHTML & "            <td class=""style2"">" & CR
                    sHTML = sHTML & "                &nbsp;</td>" & CR
                    sHTML = sHTML & "        </tr>" & CR
                    sHTML = sHTML & "        <tr>" & CR
                    sHTML = sHTML & "            <td class=""style3"">" & CR
                    sHTML = sHTML & "                Smoothing Results" & CR
                    sHTML = sHTML & "            </td>" & CR
                    sHTML = sHTML & "        </tr>" & CR
                Case "Standard Statistics"
                    sHTML = sHTML & "        <tr>" & CR
                    sHTML = sHTML & "            <td class=""style2"">" & CR
                    sHTML = sHTML & "                &nbsp;</td>" & CR
                    sHTML = sHTML & "        </tr>" & CR
                    sHTML = sHTML & "        <tr>" & CR
                    sHTML = sHTML & "            <td class=""style3"">" & CR
                    sHTML = sHTML & "                Standard Statistics" & CR
                    sHTML = sHTML & "            </td>" & CR
                    sHTML = sHTML & "        </tr>" & CR
                ' Any line that is not a known header becomes one monospace row, with the text
                ' encoded so that it shows as plain text in the markup.
                Case Else
                    sHTML = sHTML & "        <tr>" & CR
                    sHTML = sHTML & "            <td class=""style2"">" & CR
                    sHTML = sHTML & "                " & System.Net.WebUtility.HtmlEncode(LineOfText) & CR
                    sHTML = sHTML & "            </td>" & CR
                    sHTML = sHTML & "        </tr>" & CR
            End Select
        Next

        ' Closes the table, body and html elements that BuildHeaderHTML opened, so the two methods
        ' only produce a complete page when used together.
        sHTML = sHTML & "    </table>" & CR
        sHTML = sHTML & "" & CR
        sHTML = sHTML & "</body>" & CR
        sHTML = sHTML & "</html>"

        Dim sFileName As String
        sFileName = System.AppDomain.CurrentDomain.BaseDirectory
        ' Adds a trailing backslash only when BaseDirectory lacks one, so the Temp folder name
        ' joins correctly in either case.
        If sFileName.Chars(sFileName.Length - 1) <> "\" Then
            sFileName = sFileName & "\"
        End If
        sFileName = sFileName & "Temp\info.html"

        ' The page is written before the browser is pointed at it, so the file the browser loads
        ' holds the markup for this log.
        Globals.DumpToTextFile(sFileName, sHTML)

        WebBrowser1.Url = New System.Uri("file:\\" & sFileName)

    End Sub


    ''' <summary>
    ''' Returns the start of the page: the head with the style classes the rows refer to, the
    ''' opening body tag and the opening table tag. The result is an unfinished document, and
    ''' WriteTempHTML appends rows to it and closes it.
    ''' </summary>
    Private Function BuildHeaderHTML() As String
        Dim sHTML As String = ""
        Dim CR As String = vbCrLf

        sHTML = sHTML & "<html xmlns=""http://www.w3.org/1999/xhtml"" >" & CR
        sHTML = sHTML & "<head>" & CR
        sHTML = sHTML & "    <title>Untitled Page</title>" & CR
        sHTML = sHTML & "    <style type=""text/css"">" & CR
        sHTML = sHTML & "        .style1" & CR
        sHTML = sHTML & "        {" & CR
        sHTML = sHTML & "            width: 100%;" & CR
        sHTML = sHTML & "        }" & CR
        sHTML = sHTML & "        .style2" & CR
        sHTML = sHTML & "        {" & CR
        sHTML = sHTML & "            font-family: ""Courier New"", Courier, monospace;" & CR
        sHTML = sHTML & "            font-size: smaller;" & CR
        sHTML = sHTML & "        }" & CR
        sHTML = sHTML & "        .style3" & CR
        sHTML = sHTML & "        {" & CR
        sHTML = sHTML & "            font-family: Arial, Helvetica, sans-serif;" & CR
        sHTML = sHTML & "            font-size: smaller;" & CR
        sHTML = sHTML & "            font-weight: bold;" & CR
        sHTML = sHTML & "        }" & CR
        sHTML = sHTML & "        .style4" & CR
        sHTML = sHTML & "        {" & CR
        sHTML = sHTML & "            font-family: Arial, Helvetica, sans-serif;" & CR
        sHTML = sHTML & "            font-size: small;" & CR
        sHTML = sHTML & "            font-weight: bold;" & CR
        sHTML = sHTML & "            color: #0099CC;" & CR
        sHTML = sHTML & "            border-top-style: solid;" & CR
        sHTML = sHTML & "        }" & CR
        sHTML = sHTML & "        .style5" & CR
        sHTML = sHTML & "        {" & CR
        sHTML = sHTML & "            font-size: large;" & CR
        sHTML = sHTML & "        }" & CR
        sHTML = sHTML & "        .style6" & CR
        sHTML = sHTML & "        {" & CR
        sHTML = sHTML & "            font-family: Arial, Helvetica, sans-serif;" & CR
        sHTML = sHTML & "            font-size: small;" & CR
        sHTML = sHTML & "            font-weight: bold;" & CR
        sHTML = sHTML & "            color: #003366;" & CR
        sHTML = sHTML & "        }" & CR
        sHTML = sHTML & "    </style>" & CR
        sHTML = sHTML & "</head>" & CR
        sHTML = sHTML & "<body>" & CR
        sHTML = sHTML & "" & CR
        sHTML = sHTML & "    <table cellpadding=""0"" cellspacing=""0"" class=""style1"">" & CR


        Return sHTML

    End Function

    Private Sub ForecastInfoPopup_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        ' If ESC pressed, close this form
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    Private Sub ForecastInfoPopup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Opacity starts at 0, so the form stays invisible until FadeTimer raises it.
        Opacity = 100.0 * 0.0F
        FadeTimer.Enabled = True

        llChangeModel.BackColor = Color.FromKnownColor(KnownColor.Transparent)
    End Sub

    Private Sub ForecastInfoPopup_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        With Me
            Dim Canvas As Graphics = e.Graphics
            Dim br As LinearGradientBrush
            Dim Rect As New Rectangle(0, 0, .Width, .Height)
            ' The gradient runs top to bottom from white to the skin colour across the form's full
            ' width and height. The brush is disposed as soon as the fill is done, because it is
            ' only needed for this paint.
            br = New LinearGradientBrush(Rect, Color.White, m_SkinColor, LinearGradientMode.Vertical)
            Canvas.FillRectangle(br, Rect)
            br.Dispose()
            'Draw a nice border around the form so it is noticeable
            ControlPaint.DrawBorder3D(Canvas, Rect, Border3DStyle.Sunken)
        End With
    End Sub

    Private Sub FadeTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles FadeTimer.Tick
        ' Increment 
        Opacity = Opacity + ((FadeTimer.Interval / 1000) * 2)

        ' The timer switches itself off once opacity reaches 1.0. The form keeps its opacity
        ' between 0 and 1, so a final step that overshoots does no harm.
        FadeTimer.Enabled = Opacity < 1.0
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub llChangeModel_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llChangeModel.LinkClicked
        ' The flag is set before Close, so it is already True when the code that showed the form
        ' reads it.
        Me.ManageModelClicked = True
        Me.Close()
    End Sub

End Class
