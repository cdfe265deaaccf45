' Stores DevExpress print layout options (headers, footers, margins, orientation, paper kind,
' fit-to-width and scale) in an XML file, and copies them onto or off a PrintableComponentLink.
' ReportPrintSettingsFile holds one ReportPrintSettings object and a single FileStream field that
' reading, writing and Cleanup all share. Each read or write first releases that stream, then
' opens the file exclusively with timed retries, runs XmlSerializer, and releases the stream
' again. The constructor loads an existing file or writes defaults to a missing one.
' ReportPrintSettings.Save fills the fields from a link, and Apply pushes them back onto a link.
Option Explicit On


Imports System
Imports System.IO
Imports System.Xml
Imports System.Drawing.Printing
Imports DevExpress.XtraPrinting
Imports System.Threading


Public Class ReportPrintSettingsFile
    Private m_ConfigSettings As ReportPrintSettings

    ''' <summary>
    ''' Opened with FileShare.None, so any other open of the same file fails until Cleanup closes
    ''' this stream.
    ''' </summary>
    Private infile_stream As FileStream

    Private m_Filename As String
    ''' <summary>
    ''' Counts one-second waits after failed opens. The test is Secondspassed &gt; m_Filetimeout, so
    ''' with 3 there are up to 4 attempts and about 4 seconds of sleeping, including a sleep after
    ''' the last failure.
    ''' </summary>
    Private m_Filetimeout As Integer = 3

    ''' <summary>
    ''' Neither path can leave ConfigSettings as Nothing. ReadConfigfile falls back to defaults, and
    ''' a failed WriteConfigFile still leaves the default object in memory, because its result is
    ''' ignored.
    ''' </summary>
    Public Sub New(ByVal FileName As String)
        m_Filename = FileName

        If Not (File.Exists(m_Filename)) Then
            m_ConfigSettings = New ReportPrintSettings
            WriteConfigFile()
        Else
            ReadConfigfile()
        End If

        Cleanup()
    End Sub

    ''' <summary>
    ''' Can be called any number of times. Close and Dispose errors are swallowed, and the field is
    ''' always reset to Nothing, which the read code tests for.
    ''' </summary>
    Public Sub Cleanup()

        If (Not (infile_stream) Is Nothing) Then
            Try
                infile_stream.Close()
                Try
                    infile_stream.Dispose()
                Catch ex As Exception

                End Try

            Catch ex As Exception

            Finally
                infile_stream = Nothing
            End Try
        End If
    End Sub

    Public Property ConfigSettings() As ReportPrintSettings
        Get
            Return m_ConfigSettings
        End Get
        Set(ByVal Value As ReportPrintSettings)
            m_ConfigSettings = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns True only when a non-null object was deserialized. Otherwise ConfigSettings becomes
    ''' a fresh default object and the result is False.
    ''' </summary>
    Public Function ReadConfigfile() As Boolean
        Dim ret As Boolean = True

        ' Clearing first means a failed lock or a bad file ends with defaults rather than values
        ' from an earlier read.
        m_ConfigSettings = Nothing

        Cleanup()
        Try

            ' If the lock times out, neither branch runs, and the Finally block alone decides the
            ' result.
            If (GetLockedFileHandle(FileMode.Open, FileAccess.Read)) Then
                If (Not (infile_stream) Is Nothing) Then
                    Dim serializer As New System.Xml.Serialization.XmlSerializer(GetType(ReportPrintSettings))
                    m_ConfigSettings = CType(serializer.Deserialize(infile_stream), ReportPrintSettings)
                    ret = True
                Else
                    ret = False
                End If
            End If
        Catch ex As Exception
            ret = False
            m_ConfigSettings = Nothing
            Cleanup()
        Finally
            ' Overrides whatever the Try body set, judging only by whether a settings object was
            ' obtained.
            If (m_ConfigSettings Is Nothing) Then
                m_ConfigSettings = New ReportPrintSettings
                ret = False
            Else
                ret = True
            End If
            Cleanup()
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' Writes the current m_ConfigSettings to the file and returns False if the lock times out or
    ''' serialization throws.
    ''' </summary>
    Public Function WriteConfigFile() As Boolean
        Dim ret As Boolean = False

        Try
            Cleanup()

            ' FileMode.Create replaces the existing contents as soon as the handle is obtained.
            If (GetLockedFileHandle(FileMode.Create, FileAccess.Write)) Then
                Dim serializer As New System.Xml.Serialization.XmlSerializer(GetType(ReportPrintSettings))
                serializer.Serialize(infile_stream, m_ConfigSettings)
                ret = True
            Else
                ret = False
            End If

        Catch ex As Exception
            ret = False

        Finally
            Cleanup()
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' On success infile_stream holds the open, exclusively locked stream, which the caller must
    ''' release through Cleanup.
    ''' </summary>
    Private Function GetLockedFileHandle(ByVal fm As FileMode, ByVal fa As FileAccess) As Boolean

        Dim retry As Boolean = True
        Dim Secondspassed As Integer
        Dim retValue As Boolean = False

        Secondspassed = 0
        While retry = True
            Try
                infile_stream = New FileStream(m_Filename, fm, fa, FileShare.None)
                retValue = True
                retry = False

            Catch ex As Exception
                infile_stream = Nothing
                retry = True
            Finally
                ' Finally runs after both success and failure, but only a failed attempt counts a
                ' second and sleeps.
                If (retValue = False) Then
                    Secondspassed = Secondspassed + 1
                    System.Threading.Thread.Sleep(1000)        '1000 ms = 1 second

                    If (Secondspassed > m_Filetimeout) Then
                        retry = False       'Quit retrying because we reached the end of the time we wanted to wait
                    End If
                Else
                    retry = False
                End If
            End Try

        End While

        If (infile_stream Is Nothing) Then
            retValue = False
        End If

        Return retValue

    End Function

End Class


''' <summary>
''' XmlSerializer builds instances through the public parameterless constructor and sets only the
''' elements it finds, so fields missing from an older file keep the defaults below.
''' </summary>
<Serializable()> _
Public Class ReportPrintSettings
    Public HeaderLeft As String
    Public HeaderCenter As String
    Public HeaderRight As String
    Public FooterLeft As String
    Public FooterCenter As String
    Public FooterRight As String

    Public MarginLeft As Integer
    Public MarginRight As Integer
    Public MarginTop As Integer
    Public MarginBottom As Integer

    Public Landscape As Boolean
    Public PaperKindType As PaperKind

    Public AutoFitToPagesWidth As Integer
    Public ScaleFactor As Single
    Public Sub New()
        Me.HeaderLeft = ""
        Me.HeaderCenter = ""
        Me.HeaderRight = ""
        Me.FooterLeft = ""
        Me.FooterCenter = ""
        Me.FooterRight = ""
        Me.Landscape = False
        Me.PaperKindType = PaperKind.Letter

        Me.MarginLeft = 100
        Me.MarginRight = 100
        Me.MarginTop = 100
        Me.MarginBottom = 100

        Me.AutoFitToPagesWidth = 0
        Me.ScaleFactor = 1.0
    End Sub

    ''' <summary>
    ''' Copies field by field, so any new field must be added here too. Strings are immutable, so
    ''' the copy shares no changeable state with the original.
    ''' </summary>
    Public Function Clone() As ReportPrintSettings
        Dim Settings As New ReportPrintSettings


        Settings.HeaderLeft = Me.HeaderLeft
        Settings.HeaderCenter = Me.HeaderCenter
        Settings.HeaderRight = Me.HeaderRight
        Settings.FooterLeft = Me.FooterLeft
        Settings.FooterCenter = Me.FooterCenter
        Settings.FooterRight = Me.FooterRight
        Settings.MarginLeft = Me.MarginLeft
        Settings.MarginRight = Me.MarginRight
        Settings.MarginTop = Me.MarginTop
        Settings.MarginBottom = Me.MarginBottom
        Settings.Landscape = Me.Landscape
        Settings.PaperKindType = Me.PaperKindType
        Settings.AutoFitToPagesWidth = Me.AutoFitToPagesWidth
        Settings.ScaleFactor = Me.ScaleFactor

        Return Settings
    End Function

    ''' <summary>
    ''' Maps Nothing to "" so that the checks in Apply treat null and empty text the same way.
    ''' </summary>
    Public Function NVL(ByVal Attr As String) As String
        If (Attr Is Nothing) Then
            Return ""
        End If
        Return Attr
    End Function

    ''' <summary>
    ''' Fills the left, center and right slots of the header and footer, then sets orientation,
    ''' paper, margins and document scaling. Exceptions are swallowed, so a failure part way leaves
    ''' the link partly updated.
    ''' </summary>
    Public Sub Apply(ByRef PrintComponentLink As PrintableComponentLink, ByVal DefaultTitleIfEmpty As String)
        Try
            'Clear the header and footer so we dont duplicate settings.
            PrintComponentLink.PageHeaderFooter.Footer.Content.Clear()
            PrintComponentLink.PageHeaderFooter.Header.Content.Clear()

            ' Three placeholder entries make Item(0) to Item(2) valid, so empty settings leave ""
            ' in their slot instead of shifting later entries.
            PrintComponentLink.PageHeaderFooter.Footer.Content.Add("")
            PrintComponentLink.PageHeaderFooter.Footer.Content.Add("")
            PrintComponentLink.PageHeaderFooter.Footer.Content.Add("")

            PrintComponentLink.PageHeaderFooter.Header.Content.Add("")
            PrintComponentLink.PageHeaderFooter.Header.Content.Add("")
            PrintComponentLink.PageHeaderFooter.Header.Content.Add("")

            If (Not (NVL(FooterLeft) = "")) Then
                PrintComponentLink.PageHeaderFooter.Footer.Content.Item(0) = FixNewlines(FooterLeft)
            End If

            If (Not (NVL(FooterCenter) = "")) Then
                PrintComponentLink.PageHeaderFooter.Footer.Content.Item(1) = FixNewlines(FooterCenter)
            End If

            If (Not (NVL(FooterRight) = "")) Then
                PrintComponentLink.PageHeaderFooter.Footer.Content.Item(2) = FixNewlines(FooterRight)
            End If


            If (Not (NVL(HeaderLeft) = "")) Then
                PrintComponentLink.PageHeaderFooter.Header.Content.Item(0) = FixNewlines(HeaderLeft)
            End If

            ' This changes the object's own field. With HeaderCenter "  " and DefaultTitleIfEmpty
            ' "Sales", the field and the center slot both become "Sales". If the default is also
            ' empty, the field becomes "" and the slot stays "".
            If (HeaderCenter Is Nothing) Then
                HeaderCenter = ""
            End If

            If (DefaultTitleIfEmpty Is Nothing) Then
                DefaultTitleIfEmpty = ""
            End If
            If (HeaderCenter.Trim() = "") Then
                HeaderCenter = DefaultTitleIfEmpty
            End If

            If (Not (NVL(HeaderCenter) = "")) Then
                PrintComponentLink.PageHeaderFooter.Header.Content.Item(1) = FixNewlines(HeaderCenter)
            End If

            If (Not (NVL(HeaderRight) = "")) Then
                PrintComponentLink.PageHeaderFooter.Header.Content.Item(2) = FixNewlines(Me.HeaderRight)
            End If

            ' These values are copied as stored, with no range check.
            PrintComponentLink.Landscape = Me.Landscape
            PrintComponentLink.PaperKind = Me.PaperKindType

            PrintComponentLink.Margins.Left = Me.MarginLeft
            PrintComponentLink.Margins.Right = Me.MarginRight
            PrintComponentLink.Margins.Top = Me.MarginTop
            PrintComponentLink.Margins.Bottom = Me.MarginBottom

            ' These are set on the printing system's document, not on the link itself.
            PrintComponentLink.PrintingSystem.Document.AutoFitToPagesWidth = Me.AutoFitToPagesWidth
            PrintComponentLink.PrintingSystem.Document.ScaleFactor = Me.ScaleFactor

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Reverses Apply by reading the link back into this object. Footer and header each have their
    ''' own Try, so an error in one does not skip the other.
    ''' </summary>
    Public Sub Save(ByVal PrintComponentLink As PrintableComponentLink)


        Try
            Try
                If ((Not (PrintComponentLink.PageHeaderFooter) Is Nothing)) Then
                    If ((Not (PrintComponentLink.PageHeaderFooter.Footer) Is Nothing) AndAlso _
                        (Not (PrintComponentLink.PageHeaderFooter.Footer.Content) Is Nothing)) Then
                        ' If Content has fewer than three entries, the first missing Item throws.
                        ' Fields already assigned keep their new values and the rest keep their
                        ' old ones.
                        Me.FooterLeft = CType(PrintComponentLink.PageHeaderFooter.Footer.Content.Item(0), String)
                        Me.FooterCenter = CType(PrintComponentLink.PageHeaderFooter.Footer.Content.Item(1), String)
                        Me.FooterRight = CType(PrintComponentLink.PageHeaderFooter.Footer.Content.Item(2), String)
                    End If
                End If
            Catch ex As Exception

            End Try

            Try
                If ((Not (PrintComponentLink.PageHeaderFooter) Is Nothing)) Then
                    If ((Not (PrintComponentLink.PageHeaderFooter.Header) Is Nothing) AndAlso _
                        (Not (PrintComponentLink.PageHeaderFooter.Header.Content) Is Nothing)) Then
                        Me.HeaderLeft = CType(PrintComponentLink.PageHeaderFooter.Header.Content.Item(0), String)
                        Me.HeaderCenter = CType(PrintComponentLink.PageHeaderFooter.Header.Content.Item(1), String)
                        Me.HeaderRight = CType(PrintComponentLink.PageHeaderFooter.Header.Content.Item(2), String)
                    End If
                End If

            Catch ex As Exception

            End Try

            ' Guarded only by the outer Try. If this line throws (for example, a null link), this
            ' field and every later one keep their previous values.
            Me.Landscape = PrintComponentLink.Landscape
            Me.PaperKindType = PrintComponentLink.PaperKind
            Me.MarginLeft = PrintComponentLink.Margins.Left
            Me.MarginRight = PrintComponentLink.Margins.Right
            Me.MarginTop = PrintComponentLink.Margins.Top
            Me.MarginBottom = PrintComponentLink.Margins.Bottom

            Me.AutoFitToPagesWidth = PrintComponentLink.PrintingSystem.Document.AutoFitToPagesWidth
            Me.ScaleFactor = PrintComponentLink.PrintingSystem.Document.ScaleFactor
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Normalizes every line break to CR LF. "a" CRLF "b" LF "c" first becomes "a" LF "b" LF "c"
    ''' and then "a" CRLF "b" CRLF "c". A lone CR is left unchanged, and Nothing is returned
    ''' unchanged because the caught exception skips both replacements.
    ''' </summary>
    Public Function FixNewlines(ByVal Attr As String) As String
        Dim Newline As String
        Dim Newline2 As String
        Newline = ControlChars.Cr + ControlChars.Lf
        Newline2 = ControlChars.Lf

        Try
            ' Collapsing CR LF first stops the next replacement from turning an existing CR LF
            ' into CR CR LF.
            Attr = Attr.Replace(Newline, Newline2)
            Attr = Attr.Replace(Newline2, Newline)
        Catch ex As Exception

        End Try

        Return Attr
    End Function


End Class
