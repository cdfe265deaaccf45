' Wraps shell32, user32 and gdi32 calls to get icons out of files and turn icon handles into
' bitmaps. ExtractIconEx supplies the icon count and icons by index, and SHGetFileInfo supplies
' the icon the shell shows for a file name. ConvertToBitmap reads the icon's colour bitmap through
' GetIconInfo and keeps its alpha when the OS is version 5.1 or later and the display is 32-bit;
' otherwise it uses Bitmap.FromHicon. It then deletes both bitmaps from GetIconInfo and destroys
' the icon handle, so the handle must not be used after that call.
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Drawing.Imaging

Public Class IconExtraction
    Public Sub New()
    End Sub
    <DllImport("shell32.dll", CharSet:=CharSet.Auto)> _
    Private Shared Function ExtractIconEx(ByVal Filename As String, ByVal IconIndex As Int32, ByRef hIconLarge As IntPtr, ByRef hIconSmall As IntPtr, ByVal IconCount As Int32) As IntPtr
    End Function
    <DllImport("shell32.dll", CharSet:=CharSet.Auto)> _
    Private Shared Function SHGetFileInfo(ByVal FileName As String, _
                                          ByVal FileAttributes As Int32, _
                                          ByRef Buffer As SHFileInfo, _
                                          ByVal FileInfo As Int32, _
                                          ByVal Flags As Int32) As IntPtr
    End Function
    <DllImport("user32", CharSet:=CharSet.Auto)> _
    Private Shared Function GetIconInfo(ByVal hIcon As IntPtr, _
                                        ByRef piconinfo As ICONINFO) As IntPtr
    End Function
    <DllImport("Gdi32", CharSet:=CharSet.Auto)> _
    Private Shared Function CreateDC(ByVal Driver As String, _
                                     ByVal DeviceName As String, _
                                     ByVal Output As String, _
                                     ByVal Mode As IntPtr) As IntPtr
    End Function
    <DllImport("Gdi32", CharSet:=CharSet.Auto)> _
    Private Shared Function GetDeviceCaps(ByVal hDC As IntPtr, _
                                          ByVal Index As Int32) As Integer
    End Function
    <DllImport("Gdi32", CharSet:=CharSet.Auto)> _
    Private Shared Function DeleteDC(ByVal hDC As IntPtr) As Boolean
    End Function
    <DllImport("Gdi32")> _
    Private Shared Function DeleteObject(ByVal hObject As IntPtr) As Boolean
    End Function
    <DllImport("user32", CharSet:=CharSet.Auto)> _
    Private Shared Function DestroyIcon(ByVal hIcon As IntPtr) As IntPtr
    End Function
    Private Structure ICONINFO
        Public fIcon As Boolean
        Public xHotspot As Int32
        Public yHotspot As Int32
        Public hbmMask As IntPtr
        Public hbmColor As IntPtr
    End Structure
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Auto)> _
    Private Structure SHFileInfo
        Public hIcon As IntPtr
        Public iIcon As Int32
        Public dwAttributes As Int32
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=260)> _
        Public szDisplayName As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=80)> _
        Public szTypeName As String
    End Structure
    ''' <summary>
    ''' Large is zero, so a large-icon request differs from a small one only by leaving out the
    ''' SMALLICON bit.
    ''' </summary>
    Private Const SHGFI_ICON As Int32 = &H100
    Private Const SHGFI_SMALLICON As Int32 = &H1
    Private Const SHGFI_LARGEICON As Int32 = &H0
    Private Const SHGFI_USEFILEATTRIBUTES As Int32 = &H10
    ''' <summary>
    ''' GetDeviceCaps indexes for bits per pixel and number of colour planes.
    ''' </summary>
    Private Const BITSPIXEL As Int32 = 12
    Private Const PLANES As Int32 = 14
    ''' <summary>
    ''' Multiplies bits per pixel by the plane count of a display DC; for example, 32 bits times 1
    ''' plane gives 32, which is the value ConvertToBitmap checks for.
    ''' </summary>
    Private Shared Function GetColorDepth() As Int32
        Dim hDC As IntPtr = CreateDC("DISPLAY", Nothing, Nothing, IntPtr.Zero)
        GetColorDepth = GetDeviceCaps(hDC, BITSPIXEL)
        GetColorDepth *= GetDeviceCaps(hDC, PLANES)
        DeleteDC(hDC)
    End Function
    Private Shared Function FixAlphaBitmap(ByVal bmSource As Bitmap) As Bitmap
        Dim bmdata As BitmapData
        Dim bmcopy As Bitmap
        Dim P As Color
        Dim X, Y As Int32
        Dim HasAlphaChannel As Boolean
        ' Builds a 32bpp ARGB bitmap over the source's own Scan0 and stride, so alpha bytes that
        ' the source pixel format ignores become readable.
        bmdata = bmSource.LockBits(New Rectangle(0, 0, bmSource.Width, bmSource.Height), _
                                   ImageLockMode.ReadOnly, bmSource.PixelFormat)
        bmcopy = New Bitmap(bmdata.Width, bmdata.Height, bmdata.Stride, _
                            Imaging.PixelFormat.Format32bppArgb, bmdata.Scan0)
        bmSource.UnlockBits(bmdata)
        bmdata = Nothing
        ' Scans row by row and stops at the first pixel whose alpha is not zero. If every alpha
        ' byte is zero, Nothing is returned; Clone on Nothing then throws in ConvertToBitmap, and
        ' the Catch falls back to FromHicon.
        For Y = 0 To bmcopy.Height - 1
            For X = 0 To bmcopy.Width - 1
                P = bmcopy.GetPixel(X, Y)
                If P.A <> 0 Then
                    HasAlphaChannel = True
                    Exit For
                End If
            Next
            If HasAlphaChannel = True Then Exit For
        Next
        If HasAlphaChannel = False Then bmcopy = Nothing
        Return bmcopy
    End Function
    Public Shared Function GetIconCount(ByVal FileName As String) As Int32
        ' An index of -1 makes ExtractIconEx return the number of icons in the file instead of
        ' extracting one.
        Return ExtractIconEx(FileName, -1, Nothing, Nothing, 1).ToInt32
    End Function
    Public Shared Function ExtractLargeIcon(ByVal FileName As String, ByVal Index As Int32) As Icon
        Dim hIcon As IntPtr
        ' Only the large-icon slot is filled, and a count of one extracts just the icon at Index.
        ExtractIconEx(FileName, Index, hIcon, Nothing, 1)
        Return Icon.FromHandle(hIcon)
    End Function
    Public Shared Function ExtractSmallIcon(ByVal FileName As String, ByVal Index As Int32) As Icon
        Dim hIcon As IntPtr
        ExtractIconEx(FileName, Index, Nothing, hIcon, 1)
        Return Icon.FromHandle(hIcon)
    End Function
    Public Shared Function ExtractLargeAssociatedIcon(ByVal FileName As String) As Icon
        Dim FI As New SHFileInfo
        ' With USEFILEATTRIBUTES the file need not exist, because the shell chooses the icon from
        ' the name alone, such as its extension.
        SHGetFileInfo(FileName, Nothing, FI, Marshal.SizeOf(FI), _
                      SHGFI_ICON Or SHGFI_LARGEICON Or SHGFI_USEFILEATTRIBUTES)
        GC.Collect()
        Return Icon.FromHandle(FI.hIcon)
    End Function
    Public Shared Function ExtractSmallAssociatedIcon(ByVal FileName As String) As Icon
        Dim FI As New SHFileInfo
        SHGetFileInfo(FileName, Nothing, FI, Marshal.SizeOf(FI), _
                      SHGFI_ICON Or SHGFI_SMALLICON Or SHGFI_USEFILEATTRIBUTES)
        GC.Collect()
        Return Icon.FromHandle(FI.hIcon)
    End Function
    Public Shared Function ConvertToBitmap(ByVal hIcon As IntPtr) As Bitmap
        Dim B As Bitmap = Nothing
        Dim I As Bitmap, H As IntPtr
        Dim II As New ICONINFO
        ' GetIconInfo creates new colour and mask bitmaps that belong to the caller, which is why
        ' both are deleted below.
        GetIconInfo(hIcon, II)
        H = II.hbmColor
        I = Image.FromHbitmap(H)
        With Environment.OSVersion.Version
            ' On version 5.1 or later with a 32-bit display, the colour bitmap may carry per-pixel
            ' alpha, so that bitmap is tried first.
            If (.Major > 5 OrElse (.Major = 5 AndAlso .Minor >= 1)) AndAlso GetColorDepth() = 32 Then
                Try
                    B = FixAlphaBitmap(I).Clone
                Catch
                    If B Is Nothing Then B = Bitmap.FromHicon(hIcon)
                End Try
            Else
                B = Bitmap.FromHicon(hIcon)
            End If
        End With
        ' From here on, hIcon and both GetIconInfo bitmaps are released, so the caller must not
        ' reuse the handle it passed in.
        DeleteObject(H)
        DeleteObject(II.hbmMask)
        DestroyIcon(hIcon)
        GC.Collect()
        H = Nothing
        I = Nothing
        II = Nothing
        Return B
    End Function
End Class
