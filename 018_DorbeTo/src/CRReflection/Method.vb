' Holds reflected type members as Method records in a serializable, XML-ready collection, and
' answers lookups on them by namespace, class, name, canonical name or short name. Each query
' scans the whole list in stored order and returns a new ArrayList, so callers never get a live
' view of the collection. The TriggerList variants dedupe by a Hashtable and wrap each distinct
' name in a CREditors.PopUpTypesList.TriggerListItem carrying the icon of its first match. The
' removal methods use the VISTYPE constants on Method to tell logic-defined entries from ones
' added later, and all removals go through RemoveRange.
Imports DorbeTo.CREditors

Namespace CRReflection

    ''' <summary>
    ''' XmlInclude lets XmlSerializer know about the Method element type held in the untyped inner
    ''' list.
    ''' </summary>
    <Serializable(), _
       Xml.Serialization.XmlInclude(GetType(CRReflection.Method))> _
Public Class Methods
        Inherits System.Collections.CollectionBase

        ''' <summary>
        ''' Thread handle that AbortRemoveThreads checks and aborts if it is running.
        ''' </summary>
        Dim m_RemoveThread As System.Threading.Thread
        ''' <summary>
        ''' Set to True by AbortRemoveThreads before any abort is attempted.
        ''' </summary>
        Dim m_AbortThread As Boolean

        ''' <summary>
        ''' Writes straight to InnerList, so CollectionBase's OnInsert hooks do not run.
        ''' </summary>
        Public Sub Add(ByVal Value As CRReflection.Method)
            InnerList.Add(Value)
        End Sub

        ''' <summary>
        ''' Appends every item of the other collection, in order, by enumerating it as an
        ''' ICollection.
        ''' </summary>
        Public Sub AddRange(ByVal MethodArray As Methods)
            InnerList.AddRange(MethodArray)
        End Sub

        Public Function ItemCount() As Integer
            ItemCount = InnerList.Count
        End Function

        ''' <summary>
        ''' Index outside 0 to Count - 1 throws ArgumentOutOfRangeException from the inner
        ''' ArrayList.
        ''' </summary>
        Default Public Property Item(ByVal Index As Integer) As CRReflection.Method
            Get
                Return CType(InnerList(Index), CRReflection.Method)
            End Get
            Set(ByVal Value As Method)
                InnerList(Index) = Value
            End Set
        End Property

        ''' <summary>
        ''' Returns every entry whose asmClass and Name both match exactly; entries with a Nothing
        ''' class or name are skipped before comparing.
        ''' </summary>
        Public Function ItemArray(ByVal asmClass As String, ByVal methodName As String) As ArrayList
            Dim nextItem As Method
            Dim returnValue As ArrayList = New ArrayList

            For Each nextItem In InnerList
                If Not nextItem.asmClass Is Nothing AndAlso Not nextItem.Name Is Nothing AndAlso (nextItem.asmClass = asmClass And nextItem.Name = methodName) Then
                    returnValue.Add(nextItem)
                End If
            Next

            Return returnValue
        End Function

        ''' <summary>
        ''' Returns each distinct Namespace once, in order of first appearance; the Hashtable exists
        ''' only to test whether a namespace was already seen.
        ''' </summary>
        Public Function GetNamespaces() As ArrayList
            Dim Names As ArrayList = New ArrayList()
            Dim h1 As System.Collections.Hashtable

            Try

                h1 = New Hashtable()

                For Each Meth As Method In InnerList
                    ' A Method whose Namespace is Nothing is skipped, because the Hashtable
                    ' does not accept a Nothing key.
                    If Not Meth.Namespace Is Nothing AndAlso h1.Item(Meth.Namespace) Is Nothing Then
                        h1.Add(Meth.Namespace, 1)
                        Names.Add(Meth.Namespace)
                    End If
                Next
            Catch ex As Exception

            Finally
                h1 = Nothing
            End Try

            Return Names
        End Function

        ''' <summary>
        ''' Uses the same filter as ItemArray and returns the same result.
        ''' </summary>
        Public Function ByClassMethod(ByVal asmClass As String, ByVal methodName As String) As ArrayList
            Dim nextItem As Method
            Dim returnValue As ArrayList = New ArrayList

            For Each nextItem In InnerList
                If Not nextItem.asmClass Is Nothing AndAlso Not nextItem.Name Is Nothing AndAlso (nextItem.asmClass = asmClass And nextItem.Name = methodName) Then
                    returnValue.Add(nextItem)
                End If
            Next

            Return returnValue
        End Function

        Public Function ByNamespaceMethod(ByVal ns As String, ByVal methodName As String) As ArrayList
            Dim nextItem As Method
            Dim returnValue As ArrayList = New ArrayList

            For Each nextItem In InnerList
                If Not nextItem.Namespace Is Nothing AndAlso Not nextItem.Name Is Nothing AndAlso (nextItem.Namespace = ns And nextItem.Name = methodName) Then
                    returnValue.Add(nextItem)
                End If
            Next

            Return returnValue
        End Function

        ''' <summary>
        ''' Returns every method of one class inside one namespace, duplicates and overloads
        ''' included.
        ''' </summary>
        Public Function ByNamespaceClass(ByVal ns As String, ByVal c As String) As ArrayList
            Dim nextItem As Method
            Dim returnValue As ArrayList = New ArrayList

            For Each nextItem In InnerList
                If Not nextItem.Namespace Is Nothing AndAlso Not nextItem.asmClass Is Nothing AndAlso (nextItem.Namespace = ns And nextItem.asmClass = c) Then
                    returnValue.Add(nextItem)
                End If
            Next

            Return returnValue
        End Function

        ''' <summary>
        ''' Like ByNamespaceClass, but overloads collapse to one item per distinct Name, and that
        ''' item takes its TriggerIcon from the first overload found.
        ''' </summary>
        Public Function ByNamespaceClassTriggerList(ByVal ns As String, ByVal c As String) As ArrayList
            Dim returnValue As ArrayList = New ArrayList
            Dim h1 As System.Collections.Hashtable

            Try
                h1 = New Hashtable()

                For Each nextItem As Method In InnerList
                    If Not nextItem.Namespace Is Nothing AndAlso Not nextItem.asmClass Is Nothing AndAlso (nextItem.Namespace = ns And nextItem.asmClass = c) AndAlso h1.Item(nextItem.Name) Is Nothing Then
                        h1.Add(nextItem.Name, 1)
                        returnValue.Add(BuildTriggerListItem(nextItem.Name, nextItem.TriggerIcon))
                    End If
                Next
            Catch ex As Exception


            Finally
                h1 = Nothing
            End Try

            Return returnValue
        End Function

        Public Function ByNamespaceClassMethod(ByVal ns As String, ByVal asmClass As String, ByVal methodName As String) As ArrayList
            Dim nextItem As Method
            Dim returnValue As ArrayList = New ArrayList

            For Each nextItem In InnerList
                If Not nextItem.Namespace Is Nothing AndAlso Not nextItem.asmClass Is Nothing AndAlso (nextItem.Namespace = ns And nextItem.asmClass = asmClass And nextItem.Name = methodName) Then
                    returnValue.Add(nextItem)
                End If
            Next

            Return returnValue
        End Function

        ''' <summary>
        ''' Matches on class name alone, so same-named classes in different namespaces are merged.
        ''' </summary>
        Public Function ClassArray(ByVal asmClass As String) As ArrayList
            Dim nextItem As Method
            Dim returnValue As ArrayList = New ArrayList

            For Each nextItem In InnerList
                If Not nextItem.asmClass Is Nothing AndAlso nextItem.asmClass = asmClass Then
                    returnValue.Add(nextItem)
                End If
            Next

            Return returnValue
        End Function

        ''' <summary>
        ''' Single point where popup list items are built from a display name and icon.
        ''' </summary>
        Private Function BuildTriggerListItem(ByVal DisplayName As String, ByVal TriggerIcon As Short) As PopUpTypesList.TriggerListItem
            Dim o As New CREditors.PopUpTypesList.TriggerListItem(DisplayName, TriggerIcon)
            Return o
        End Function

        ''' <summary>
        ''' Dedupes by Name, as ByNamespaceClassTriggerList does, but ignores the namespace.
        ''' </summary>
        Public Function ClassArrayTriggerList(ByVal asmClass As String) As ArrayList
            Dim returnValue As ArrayList = New ArrayList
            Dim h1 As System.Collections.Hashtable
            Try

                h1 = New Hashtable()
                For Each nextItem As Method In InnerList
                    If Not nextItem.asmClass Is Nothing AndAlso nextItem.asmClass = asmClass AndAlso h1.Item(nextItem.Name) Is Nothing Then
                        h1.Add(nextItem.Name, 1)
                        returnValue.Add(BuildTriggerListItem(nextItem.Name, nextItem.TriggerIcon))
                    End If
                Next
            Catch ex As Exception
                ' Returns the partial list; the Finally block still runs before the method exits.
                Return returnValue
            Finally
                h1 = Nothing
            End Try
            Return returnValue
        End Function

        Public Function ClassArrayConstructorsOnly(ByVal asmClass As String) As ArrayList
            Dim nextItem As Method
            Dim returnValue As ArrayList = New ArrayList

            For Each nextItem In InnerList
                If Not nextItem.asmClass Is Nothing AndAlso nextItem.asmClass = asmClass AndAlso nextItem.IsConstructor = True Then
                    returnValue.Add(nextItem)
                End If
            Next

            Return returnValue
        End Function

        ''' <summary>
        ''' Scans all entries and keeps overwriting ret, so the last matching constructor's
        ''' ReturnType wins; "" means no constructor matched.
        ''' </summary>
        Public Function GetReturnTypeByClass(ByVal asmClass As String) As String
            Dim nextItem As Method
            Dim ret As String = ""

            For Each nextItem In InnerList
                If Not nextItem.asmClass Is Nothing AndAlso nextItem.asmClass = asmClass AndAlso nextItem.IsConstructor = True Then
                    ret = nextItem.ReturnType
                End If
            Next

            Return ret
        End Function

        ''' <summary>
        ''' Matches on Name only among constructors; as above, the last match wins.
        ''' </summary>
        Public Function GetReturnTypeByMethod(ByVal Meth As String) As String
            Dim nextItem As Method
            Dim ret As String = ""

            For Each nextItem In InnerList
                If Not nextItem.Name Is Nothing AndAlso nextItem.Name = Meth AndAlso nextItem.IsConstructor = True Then
                    ret = nextItem.ReturnType
                End If
            Next

            Return ret
        End Function

        ''' <summary>
        ''' Unlike the two methods above, this one matches any member, not only constructors, and
        ''' again the last match wins.
        ''' </summary>
        Public Function GetReturnTypeByClassMethod(ByVal asmClass As String, ByVal Meth As String) As String
            Dim nextItem As Method
            Dim ret As String = ""

            Try


                ' A dotted class name is cut to its last segment, e.g. "System.Text.Encoding"
                ' becomes "Encoding", since matching is on the bare class name.
                If InStr(asmClass, ".") > 0 Then
                    Dim cList() As String
                    cList = asmClass.Split(CChar("."))
                    asmClass = cList(cList.GetUpperBound(0))
                End If

                For Each nextItem In InnerList
                    If Not nextItem.asmClass Is Nothing AndAlso (nextItem.asmClass = asmClass And nextItem.Name = Meth) Then
                        ret = nextItem.ReturnType
                    End If
                Next

            Catch ex As Exception
                ret = ""

            End Try
            Return ret
        End Function

        Public Function NamespaceArray(ByVal ns As String) As ArrayList
            Dim nextItem As Method
            Dim returnValue As ArrayList = New ArrayList

            For Each nextItem In InnerList
                If Not nextItem.Namespace Is Nothing AndAlso nextItem.Namespace = ns Then
                    returnValue.Add(nextItem)
                End If
            Next

            Return returnValue
        End Function

        ''' <summary>
        ''' Prefix match on CanonicalName; an entry with a Nothing CanonicalName throws, and the
        ''' Catch then returns an empty list rather than a partial one.
        ''' </summary>
        Public Function StartsWith(ByVal Code As String) As ArrayList
            Dim m As Method
            Dim returnValue As ArrayList = New ArrayList

            Try
                For Each m In InnerList
                    If (m.CanonicalName.StartsWith(Code)) Then returnValue.Add(m)
                Next

            Catch ex As Exception
                returnValue = Nothing
                returnValue = New ArrayList
            Finally
            End Try

            Return returnValue
        End Function

        ''' <summary>
        ''' Lists the distinct next dotted segment after the prefix, e.g. Code "System" with
        ''' "System.IO.File" yields "IO"; segments longer than two characters that start with "__"
        ''' are dropped.
        ''' </summary>
        Public Function StartsWithTriggerList(ByVal Code As String) As ArrayList
            Dim m As Method
            Dim returnValue As ArrayList = New ArrayList
            Dim sx() As String
            Dim str As String
            Dim h1 As System.Collections.Hashtable
            Dim s As String = Nothing
            h1 = New Hashtable()

            Try

                For Each m In InnerList
                    ' The length test keeps an exact match out, because it would have no segment
                    ' after the prefix.
                    If (m.CanonicalName.StartsWith(Code)) AndAlso m.CanonicalName.Length > Code.Length Then
                        str = m.CanonicalName
                        ' The + 1 skips the separator after the prefix. A CanonicalName exactly
                        ' equal to Code is skipped, as it has no next segment.
                        s = str.Substring(Code.Length + 1)
                        sx = s.Split("."c)
                        If sx.Length > 0 Then
                            s = sx(0)
                            If s.Length > 2 AndAlso s.StartsWith("__") Then
                                s = ""
                            End If
                        End If
                        ' Empty or blank segments are skipped, and each segment is added once with
                        ' the icon of its first entry.
                        If s.Trim.Length > 0 AndAlso h1.Item(s) Is Nothing Then
                            h1.Add(s, 1)
                            returnValue.Add(BuildTriggerListItem(s, m.TriggerIcon))
                        End If
                    End If
                Next

            Catch ex As Exception
                returnValue = Nothing
                returnValue = New ArrayList
            Finally
                ' h1 is created before the Try, so it is never Nothing here when Clear runs.
                h1.Clear()
                h1 = Nothing
            End Try

            Return returnValue
        End Function

        ''' <summary>
        ''' Exact, case-sensitive match on the full CanonicalName, returning every overload.
        ''' </summary>
        Public Function CanonicalName(ByVal cn As String) As ArrayList
            Dim nextItem As Method
            Dim returnValue As ArrayList = New ArrayList

            For Each nextItem In InnerList
                If Not nextItem.CanonicalName Is Nothing AndAlso nextItem.CanonicalName = cn Then
                    returnValue.Add(nextItem)
                End If
            Next

            Return returnValue
        End Function

        ''' <summary>
        ''' Same filter as CanonicalName, collapsed to one list item per distinct Name.
        ''' </summary>
        Public Function CanonicalNameTriggerList(ByVal cn As String) As ArrayList
            Dim returnValue As ArrayList = New ArrayList
            Dim h1 As System.Collections.Hashtable

            Try
                h1 = New Hashtable()

                For Each nextItem As Method In InnerList
                    If Not nextItem.CanonicalName Is Nothing AndAlso nextItem.CanonicalName = cn AndAlso h1.Item(nextItem.Name) Is Nothing Then
                        h1.Add(nextItem.Name, 1)
                        returnValue.Add(BuildTriggerListItem(nextItem.Name, nextItem.TriggerIcon))
                    End If
                Next

            Catch ex As Exception

            Finally
                h1 = Nothing
            End Try

            Return returnValue
        End Function

        ''' <summary>
        ''' Keeps only constructor entries of an exact CanonicalName, such as when listing the
        ''' overloads available for object creation.
        ''' </summary>
        Public Function CanonicalNameConstructorsOnly(ByVal cn As String) As ArrayList
            Dim nextItem As Method
            Dim returnValue As ArrayList = New ArrayList

            For Each nextItem In InnerList
                If Not nextItem.CanonicalName Is Nothing AndAlso nextItem.CanonicalName = cn AndAlso nextItem.IsConstructor = True Then
                    returnValue.Add(nextItem)
                End If
            Next

            Return returnValue
        End Function

        ''' <summary>
        ''' Exact match on ShortName, returning every entry, duplicates included.
        ''' </summary>
        Public Function ShortName(ByVal sn As String) As ArrayList
            Dim nextItem As Method
            Dim returnValue As ArrayList = New ArrayList

            For Each nextItem In InnerList
                If Not nextItem.ShortName Is Nothing AndAlso nextItem.ShortName = sn Then
                    returnValue.Add(nextItem)
                End If
            Next

            Return returnValue
        End Function

        ''' <summary>
        ''' Same filter as ShortName, collapsed to one list item per distinct Name.
        ''' </summary>
        Public Function ShortNameTriggerList(ByVal sn As String) As ArrayList
            Dim returnValue As ArrayList = New ArrayList
            Dim h1 As System.Collections.Hashtable

            Try

                h1 = New Hashtable()

                For Each nextItem As Method In InnerList
                    If Not nextItem.ShortName Is Nothing AndAlso nextItem.ShortName = sn AndAlso h1.Item(nextItem.Name) Is Nothing Then
                        h1.Add(nextItem.Name, 1)
                        returnValue.Add(BuildTriggerListItem(nextItem.Name, nextItem.TriggerIcon))
                    End If

                Next
            Catch ex As Exception

            Finally
                h1 = Nothing
            End Try

            Return returnValue
        End Function

        ''' <summary>
        ''' Returns -1 when the item is absent; matching uses Equals, which for Method is reference
        ''' equality.
        ''' </summary>
        Public Function IndexOf(ByVal str As Method) As Integer
            Dim returnCode As Integer = InnerList.IndexOf(str)

            IndexOf = returnCode
        End Function

        ''' <summary>
        ''' Removes entries whose VISType is above VISTYPE_KEEP but not VISTYPE_GLOBAL. With
        ''' RemoveDynamic, CODEVAR (10) and FIELD (20) both go; without it, only CODEVAR (10). KEEP
        ''' (0) and GLOBAL (30) always stay.
        ''' </summary>
        Public Sub RemoveCodeVars(ByVal RemoveDynamic As Boolean)
            Dim arR As New ArrayList
            Dim m As Method

            Try

                ' Items are collected first and removed afterwards, because removing inside this
                ' For Each would break the enumerator.
                For Each m In InnerList
                    If m.VISType > Method.VISTYPE_KEEP AndAlso m.VISType <> Method.VISTYPE_GLOBAL Then
                        If RemoveDynamic Then
                            arR.Add(m)
                        Else
                            If m.VISType = Method.VISTYPE_CODEVAR Then
                                arR.Add(m)
                            End If
                        End If
                    End If
                Next
                If Not arR Is Nothing AndAlso arR.Count > 0 Then
                    RemoveRange(arR)
                End If
            Catch ex As Exception

            End Try
        End Sub

        ''' <summary>
        ''' The flag is set before the thread check, so it is True even when no running thread is
        ''' found.
        ''' </summary>
        Public Sub AbortRemoveThreads()
            Try

                m_AbortThread = True
                ' Abort is called only on a live thread whose state is exactly Running; a sleeping
                ' or waiting thread is left alone.
                If Not m_RemoveThread Is Nothing AndAlso m_RemoveThread.IsAlive AndAlso m_RemoveThread.ThreadState = Threading.ThreadState.Running Then
                    m_RemoveThread.Abort()
                End If

            Catch ex As Exception

            End Try
        End Sub

        ''' <summary>
        ''' Wrapper that swallows any exception from _RemoveVISDefined.
        ''' </summary>
        Public Sub RemoveVISDefined()

            Try
                _RemoveVISDefined()
            Catch ex As Exception

            End Try

        End Sub

        ''' <summary>
        ''' Despite its name, keeps only the VISTYPE_KEEP entries and drops all others, GLOBAL ones
        ''' included.
        ''' </summary>
        Private Sub _RemoveVISDefined()
            Dim m As Method
            Dim mDefined As New ArrayList
            Try
                For Each m In InnerList
                    If (m.VISType = Method.VISTYPE_KEEP) Then mDefined.Add(m)
                Next
                ' Clear comes before AddRange so the list is rebuilt holding just the kept items,
                ' in their original order.
                InnerList.Clear()
                InnerList.AddRange(mDefined)
                Return
            Catch ex As Exception
                Return
            Finally
                mDefined = Nothing
            End Try
        End Sub

        ''' <summary>
        ''' Removes every entry whose Namespace equals ns exactly; entries with no namespace are
        ''' kept.
        ''' </summary>
        Public Sub RemoveByNamespace(ByVal ns As String)
            Dim arR As New ArrayList
            Dim nextItem As Method

            For Each nextItem In InnerList
                If Not nextItem.Namespace Is Nothing AndAlso nextItem.Namespace = ns Then
                    arR.Add(nextItem)
                End If
            Next

            RemoveRange(arR)
        End Sub

        ''' <summary>
        ''' Each Remove takes out only the first reference-equal occurrence; items not in the list
        ''' are ignored.
        ''' </summary>
        Public Sub RemoveRange(ByVal al As ArrayList)
            Dim nextItem As Method

            For Each nextItem In al
                InnerList.Remove(nextItem)
            Next
        End Sub

    End Class

    ''' <summary>
    ''' Record for one reflected member, written by XmlSerializer as attributes for most fields.
    ''' </summary>
    <Serializable()> _
    Public Class Method
        ''' <summary>
        ''' VISType values are compared by size in RemoveCodeVars, so their order matters:
        ''' everything above KEEP except GLOBAL counts as removable.
        ''' </summary>
        Public Const VISTYPE_KEEP As Short = 0 'Logic defined 
        Public Const VISTYPE_CODEVAR As Short = 10 'Added by ICodePopup
        Public Const VISTYPE_FIELD As Short = 20
        Public Const VISTYPE_GLOBAL As Short = 30

        <Xml.Serialization.XmlAttribute("VISType")> Public VISType As Short
        <Xml.Serialization.XmlAttribute("Namespace")> Public [Namespace] As String
        <Xml.Serialization.XmlAttribute("asmClass")> Public asmClass As String
        <Xml.Serialization.XmlAttribute("Name")> Public Name As String
        <Xml.Serialization.XmlAttribute("CanonicalName")> Public CanonicalName As String
        <Xml.Serialization.XmlAttribute("ShortName")> Public ShortName As String
        <Xml.Serialization.XmlAttribute("IsConstructor")> Public IsConstructor As Boolean = False
        <Xml.Serialization.XmlAttribute("ReturnType")> Public ReturnType As String
        ''' <summary>
        ''' TriggerIcon and pParams have no XmlAttribute, so XmlSerializer writes them as child
        ''' elements.
        ''' </summary>
        Public TriggerIcon As Short
        ''' <summary>
        ''' Each Method starts with its own empty parameter list, so pParams is never Nothing after
        ''' construction.
        ''' </summary>
        Public pParams As New ParameterArray()

    End Class

    ''' <summary>
    ''' Name and type of one parameter, kept as strings and serialized as XML attributes.
    ''' </summary>
    <Serializable()> Public Class CRParameterInfo
        <Xml.Serialization.XmlAttribute("Name")> Public Name As String
        <Xml.Serialization.XmlAttribute("ParameterType")> Public ParameterType As String
    End Class

    ''' <summary>
    ''' Typed wrapper over CollectionBase for a method's parameters; its XmlInclude tells
    ''' XmlSerializer about the element type.
    ''' </summary>
    <Serializable(), _
   Xml.Serialization.XmlInclude(GetType(CRReflection.CRParameterInfo))> _
    Public Class ParameterArray
        Inherits System.Collections.CollectionBase

        Public Sub Add(ByVal Value As CRReflection.CRParameterInfo)
            InnerList.Add(Value)
        End Sub

        Public Function ItemCount() As Integer
            ItemCount = InnerList.Count
        End Function

        ''' <summary>
        ''' An out-of-range Index throws from the inner ArrayList.
        ''' </summary>
        Default Public Property Item(ByVal Index As Integer) As CRReflection.CRParameterInfo
            Get
                Return CType(InnerList(Index), CRReflection.CRParameterInfo)
            End Get
            Set(ByVal Value As CRParameterInfo)
                InnerList(Index) = Value
            End Set
        End Property

        ''' <summary>
        ''' Returns -1 when the parameter is not in the list; the lookup is by reference.
        ''' </summary>
        Public Function IndexOf(ByVal str As CRParameterInfo) As Integer
            Dim returnCode As Integer = InnerList.IndexOf(str)

            IndexOf = returnCode
        End Function

    End Class

End Namespace
