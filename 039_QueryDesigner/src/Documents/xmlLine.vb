' Stores a line's endpoints, arrow and grab-handle flags, arrow length, icon offset, width and
' colours, and serializes itself through ISerializable. GetObjectData writes each public field
' under a key equal to the field's name. The deserializing constructor reads those same keys back,
' so any renamed key must change in both places. Each read has its own Try, so a missing or
' unreadable entry falls back to a default for that field alone while the other fields still load.
Imports System.Runtime.Serialization

Namespace Documents
<Serializable()> Public Class xmlLine
    Implements ISerializable
    Public m_X1 As Int32
    Public m_X2 As Int32
    Public m_Y1 As Int32
    Public m_Y2 As Int32
    Public m_ShowArrow As Boolean
    Public m_ShowGrabHandles As Boolean
    Public m_ArrowLength As Int32
    Public m_LineToIconOffset As Int32
    Public m_Width As Int32
    Public m_Color As Drawing.Color
    Public m_ArgBColor As Int32
    ''' <summary>
    ''' Leaves every field at its type default, so m_ArgBColor is 0 here, unlike the Blue fallback a
    ''' deserialized line gets when that key is absent.
    ''' </summary>
    Sub New()
    End Sub

    ''' <summary>
    ''' Used by the binary formatter in place of normal construction; it fills the fields from the
    ''' entries that GetObjectData wrote.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)

        Try
            m_X1 = CType(info.GetValue("m_X1", GetType(Int32)), Int32)
        Catch ex As Exception
            m_X1 = 0
        End Try
        Try
            m_X2 = CType(info.GetValue("m_X2", GetType(Int32)), Int32)
        Catch ex As Exception
            m_X2 = 0
        End Try
        Try
            m_Y1 = CType(info.GetValue("m_Y1", GetType(Int32)), Int32)
        Catch ex As Exception
            m_Y1 = 0
        End Try
        Try
            m_Y2 = CType(info.GetValue("m_Y2", GetType(Int32)), Int32)
        Catch ex As Exception
            m_Y2 = 0
        End Try
        Try
            m_ShowArrow = CType(info.GetValue("m_ShowArrow", GetType(Boolean)), Boolean)
        Catch ex As Exception
            m_ShowArrow = False
        End Try
        Try
            m_ShowGrabHandles = CType(info.GetValue("m_ShowGrabHandles", GetType(Boolean)), Boolean)
        Catch ex As Exception
            m_ShowGrabHandles = False
        End Try
        Try
            m_ArrowLength = CType(info.GetValue("m_ArrowLength", GetType(Int32)), Int32)
        Catch ex As Exception
            m_ArrowLength = 0
        End Try
        Try
            m_LineToIconOffset = CType(info.GetValue("m_LineToIconOffset", GetType(Int32)), Int32)
        Catch ex As Exception
            m_LineToIconOffset = 0
        End Try
        Try
            m_Width = CType(info.GetValue("m_Width", GetType(Int32)), Int32)
        Catch ex As Exception
            m_Width = 0
        End Try
        Try
            m_Color = New Drawing.Color()
            m_Color = CType(info.GetValue("m_Color", GetType(System.Drawing.Color)), Drawing.Color)
        Catch ex As Exception
            m_Color = New Drawing.Color()
        End Try
        Try
            m_ArgBColor = CType(info.GetValue("m_ArgBColor", GetType(Int32)), Int32)
        Catch ex As Exception
            ' A missing or bad entry yields the ARGB value of Blue rather than 0, so the two
            ' colour fields can disagree after loading.
            m_ArgBColor = (Drawing.Color.Blue).ToArgb
        End Try
    End Sub
    Public Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements ISerializable.GetObjectData
        info.AddValue("m_X1", m_X1)
        info.AddValue("m_X2", m_X2)
        info.AddValue("m_Y1", m_Y1)
        info.AddValue("m_Y2", m_Y2)
        info.AddValue("m_ShowArrow", m_ShowArrow)
        info.AddValue("m_ShowGrabHandles", m_ShowGrabHandles)
        info.AddValue("m_ArrowLength", m_ArrowLength)
        info.AddValue("m_LineToIconOffset", m_LineToIconOffset)
        info.AddValue("m_Width", m_Width)
        info.AddValue("m_Color", m_Color)
        info.AddValue("m_ArgBColor", m_ArgBColor)
    End Sub
End Class
End Namespace
