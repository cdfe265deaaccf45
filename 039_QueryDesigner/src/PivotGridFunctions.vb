Imports System.Xml.Serialization

<Serializable()> Public Class PivotGridFunction

	Private m_FunctionName As String = ""
	Private m_StrippedFunctionName As String
	Private m_OriginalCode As String = ""
	Private m_CleanCode As String = ""
	Private m_SummaryType As String = ""
	''' <summary>
	''' With this default, 1234.5 shows as "1234.50" and 0.5 as "0.50". The "0" before the point
	''' keeps a leading zero.
	''' </summary>
	Private m_FormatString As String = "######0.00"
	Private m_ReturnType As String = ""
	''' <summary>
	''' The assembly is reached only through GetCompiledCode and SetCompiledCode, not through a
	''' property. XML serialization therefore leaves it out, and after loading it is Nothing until
	''' it is set again.
	''' </summary>
	Private m_CompiledCode As System.Reflection.Assembly = Nothing
	Private m_FunctionType As FunctionTypes = FunctionTypes.DataLevel
	Private m_Parameters As PivotGridFunctionParameters = New PivotGridFunctionParameters()
	Private m_LastRuntimeError As String = ""

	Public Enum FunctionTypes
		DataLevel = 0
		CellLevel = 1
		PercentOfRow = 2
		PercentOfColumn = 3
		PercentOfGrandTotal = 4
		PercentGrowth = 5
	End Enum

	Public Sub New()
		Me.m_StrippedFunctionName = ""
	End Sub

	Public Sub New(ByVal FuncName As String)
		Me.m_FunctionName = FuncName
		Me.m_StrippedFunctionName = StripSpecialCharsVBNET(FuncName)
	End Sub

	Public Sub New(ByVal FuncName As String, ByVal OrigCode As String, ByVal ClnCode As String, ByVal SumType As String, ByVal RetType As String)
		Me.m_FunctionName = FuncName
		Me.m_OriginalCode = OrigCode
		Me.m_CleanCode = ClnCode
		Me.m_SummaryType = SumType
		Me.m_ReturnType = RetType
		Me.m_StrippedFunctionName = StripSpecialCharsVBNET(FuncName)

	End Sub

	''' <summary>
	''' Removes every listed character wherever it occurs, so "Net Sales (%)" becomes "NetSales".
	''' Characters not in the list, such as ";" or "'", are kept, and an empty name stays empty.
	''' </summary>
	Private Function StripSpecialCharsVBNET(ByVal str As String) As String
		'Strip all the Special Chars out so that you have good scalar function names
		'Most chars that are not allowed in VB.NET are not allowed in SQL either
		Dim SpecChar As String() = New String() {".", ",", "<", ">", ":", "?", Chr(34), "/", "{", "[", "}", "]", "`", "~", "!", "@", "#", "$", "%", "^", "&", _
													"*", "(", ")", "-", "+", "=", "|", " ", "\"}

		Dim strRet, str1 As String
		Dim idx As Integer
		str1 = str

		' Each pass only deletes characters, so the order of SpecChar does not change the result.
		For idx = 0 To SpecChar.Length - 1
			strRet = Replace(str1, SpecChar(idx), "")
			str1 = strRet
		Next idx

		StripSpecialCharsVBNET = str1
	End Function

	Public Property FunctionName() As String
		Get
			Return m_FunctionName
		End Get
		Set(ByVal Value As String)
			' Setting FunctionName always recomputes the stripped name, which overwrites any value
			' given to StrippedFunctionName earlier.
			m_FunctionName = Value
			m_StrippedFunctionName = StripSpecialCharsVBNET(Value)
		End Set
	End Property

	''' <summary>
	''' This can differ from the stripped FunctionName. Set it after FunctionName, or it will be
	''' overwritten.
	''' </summary>
	Public Property StrippedFunctionName() As String
		Get
			Return m_StrippedFunctionName
		End Get
		Set(ByVal Value As String)
			m_StrippedFunctionName = Value
		End Set
	End Property

	Public Property Parameters() As PivotGridFunctionParameters
		Get
			Return m_Parameters
		End Get
		Set(ByVal Value As PivotGridFunctionParameters)
			m_Parameters = Value
		End Set
	End Property

	Public Property OriginalCode() As String
		Get
			Return m_OriginalCode
		End Get
		Set(ByVal Value As String)
			m_OriginalCode = Value
		End Set
	End Property

	Public Property CleanCode() As String
		Get
			Return m_CleanCode
		End Get
		Set(ByVal Value As String)
			m_CleanCode = Value
		End Set
	End Property

	Public Property SummaryType() As String
		Get
			Return m_SummaryType
		End Get
		Set(ByVal Value As String)
			m_SummaryType = Value
		End Set
	End Property

	Public Property FormatString() As String
		Get
			Return m_FormatString
		End Get
		Set(ByVal Value As String)
			m_FormatString = Value
		End Set
	End Property

	Public Property ReturnType() As String
		Get
			Return m_ReturnType
		End Get
		Set(ByVal Value As String)
			m_ReturnType = Value
		End Set
	End Property

	Public Property FunctionType() As FunctionTypes
		Get
			Return m_FunctionType
		End Get
		Set(ByVal Value As FunctionTypes)
			m_FunctionType = Value
		End Set
	End Property

	Public Property LastRunTimeError() As String
		Get
			Return m_LastRuntimeError
		End Get
		Set(ByVal Value As String)
			m_LastRuntimeError = Value
		End Set
	End Property

	Public Sub SetCompiledCode(ByVal ass As System.Reflection.Assembly)
		'Sets the compiled ass in memory
		m_CompiledCode = ass
	End Sub

	Public Function GetCompiledCode() As System.Reflection.Assembly
		Return m_CompiledCode
	End Function

	End Class 'end class

	<Serializable(), XmlInclude(GetType(PivotGridFunction))> _
	Public Class PivotGridFunctions
	Inherits CollectionBase

	''' <summary>
	''' Any value that is not a PivotGridFunction throws InvalidCastException. Nothing is stored as
	''' a null entry.
	''' </summary>
	Public Sub Add(ByVal Value As Object)
		'Add new PivotGridFunction Object to collection
		'Here we can cast Value as PivotGridFunction
		InnerList.Add(CType(Value, PivotGridFunction))
	End Sub

	Public Function Add(ByVal Value As PivotGridFunction) As PivotGridFunction

		InnerList.Add(Value)
		Return Value

	End Function

	Public Sub Insert(ByVal InsertAtIndex As Integer, ByVal Value As PivotGridFunction)
		'This function overload is used to insert a new PivotGridFunction
		'into the collection at a specified index
		InnerList.Insert(InsertAtIndex, Value)
	End Sub

	Public Function Clone() As PivotGridFunctions
		Dim cpy As New PivotGridFunctions()
		Dim fc As PivotGridFunction

		' Null entries are copied as Nothing, so the copy keeps the same indexes as the source.
		For Each fx As PivotGridFunction In InnerList
			fc = Nothing
			If Not fx Is Nothing Then
				fc = New PivotGridFunction(fx.FunctionName, fx.OriginalCode, fx.CleanCode, fx.SummaryType, fx.ReturnType)
				' This must come after the constructor, because the constructor recomputes the
				' stripped name from FunctionName.
				fc.StrippedFunctionName = fx.StrippedFunctionName
				fc.FormatString = fx.FormatString
				fc.FunctionType = fx.FunctionType
				fc.LastRunTimeError = fx.LastRunTimeError
				If fx.Parameters Is Nothing Then
					fc.Parameters = Nothing
				Else
					' Parameters get new objects, so editing the copy's parameters leaves the
					' source unchanged.
					fc.Parameters = fx.Parameters.Clone()
				End If
				' Both functions refer to the same compiled assembly.
				fc.SetCompiledCode(fx.GetCompiledCode())
			End If
			cpy.Add(fc)
		Next

		Return cpy

	End Function

	Public Function FunctionCount() As Integer

		Return InnerList.Count

	End Function

	Default Public Property Item(ByVal idx As Integer) As PivotGridFunction
		Get
			'Simply pass back the
			'PivotGridFunction for display at the specified index
			Return CType(InnerList(idx), PivotGridFunction)
		End Get
		Set(ByVal Value As PivotGridFunction)

			InnerList(idx) = Value
		End Set
	End Property

	Public Function ItemData(ByVal FunctionName As String) As PivotGridFunction
		'Pass in a function name and function will return the PivotGridFunction
		Dim fx As PivotGridFunction = Nothing
		Dim k As Integer = -1

		' The name match is case-sensitive, and the first match wins. When there is no match,
		' Nothing is returned.
		For Each fx In InnerList
			If fx.FunctionName = FunctionName Then
				k = InnerList.IndexOf(fx)
				Exit For
			End If
		Next

		fx = Nothing

		If k >= 0 Then
			fx = InnerList(k)
		End If

		Return (fx)

	End Function

	Public Sub AddOrUpdateFunction(ByVal FunctionName As String, ByVal NewFunctionName As String, ByVal fn As PivotGridFunction)
		'If the function exists, then update it. If it does not, add it
		Dim fx As PivotGridFunction
		Dim blnFound As Boolean = False

		If fn Is Nothing Then Exit Sub

		For Each fx In InnerList
			' This match ignores case. ItemData and Remove by name are case-sensitive, so "Total"
			' and "TOTAL" count as one function here but as two there.
			If fx.FunctionName.ToUpper() = FunctionName.ToUpper() Then
				blnFound = True
				' Only the name, code, summary type and return type are updated. FormatString,
				' FunctionType, Parameters, LastRunTimeError and the compiled assembly keep their
				' old values. The new name also recomputes the stripped name.
				fx.FunctionName = NewFunctionName
				fx.OriginalCode = fn.OriginalCode
				fx.CleanCode = fn.CleanCode
				fx.SummaryType = fn.SummaryType
				fx.ReturnType = fn.ReturnType
				Exit For
			End If
		Next

		If blnFound = False Then
			' The fn object itself is stored, and NewFunctionName is not applied to it.
			InnerList.Add(fn)
		End If

	End Sub 'end sub

	Public Function DoesFunctionExist(ByVal FunctionName As String) As Boolean
		Dim fx As PivotGridFunction
		Dim blnFound As Boolean = False

		' A Nothing name skips the search, and the function returns the default False.
		If Not FunctionName Is Nothing Then
			For Each fx In InnerList
				If fx.FunctionName.ToUpper() = FunctionName.ToUpper() Then
					blnFound = True
					Exit For
				End If
			Next
			Return blnFound
		End If

	End Function

	Public Function GetCompiledCode(ByVal FunctionName As String) As System.Reflection.Assembly
		'Pass in a function name and return the assembly
		Dim ass As System.Reflection.Assembly = Nothing
		Dim fx As PivotGridFunction = ItemData(FunctionName)
		If Not fx Is Nothing Then
			ass = fx.GetCompiledCode()
		End If
		Return ass
	End Function

	Public Sub SetCompiledCode(ByVal FunctionName As String, ByVal ass As System.Reflection.Assembly)
		'Pass in a function name and the assembly
		Dim fx As PivotGridFunction = ItemData(FunctionName)
		If Not fx Is Nothing Then
			fx.SetCompiledCode(ass)
		End If
	End Sub

	Public Function ItemData(ByVal fx As PivotGridFunction) As PivotGridFunction
		' fx must already be in the list. Otherwise IndexOf gives -1 and the indexer throws
		' ArgumentOutOfRangeException.
		Dim Idx As Integer = InnerList.IndexOf(fx)
		Return (CType(InnerList(Idx), PivotGridFunction))
	End Function

	Public Function IndexOf(ByVal fx As PivotGridFunction) As Integer
		Return (InnerList.IndexOf(fx))
	End Function

	Public Sub Remove(ByVal fx As PivotGridFunction)
		InnerList.Remove(fx)
	End Sub

	Public Sub Remove(ByVal FunctionName As String)
		Dim fx As PivotGridFunction
		Dim Idx As Integer = -1
		' The loop does not exit early, so when names repeat, the last match is the one removed.
		For Each fx In InnerList
			'Locate FunctionName based on FunctionName
			If fx.FunctionName = FunctionName Then
				'Once found, get the
				'index of the specified FunctionName item
				Idx = InnerList.IndexOf(fx)
			End If

		Next

		If Idx >= 0 Then
			fx = CType(InnerList(Idx), PivotGridFunction)

			If Not (fx Is Nothing) Then
				'Once index is obtained, simply remove the item at the found index
				InnerList.Remove(fx)
			End If
		End If

	End Sub

	Public Sub Remove(ByVal Index As Integer)
		' Index must be within 0 to Count - 1. A null entry at that index is left in place.
		Dim fx As PivotGridFunction = CType(InnerList(Index), PivotGridFunction)

		If Not (fx Is Nothing) Then
			'Once index is obtained, simply remove the item at the found index
			InnerList.Remove(fx)
		End If
	End Sub

End Class 'end class

<Serializable()> Public Class PivotGridFunctionParameter

	Public FieldName As String
	Public FieldType As String
	'Usually no functions except for Constructors are in
	'a collection class
	Public Sub New()
		'Default constructor
		Me.FieldName = ""
		Me.FieldType = ""
	End Sub

	Public Sub New(ByVal ParameterName As String, ByVal ParameterType As String)

		Me.FieldName = ParameterName
		Me.FieldType = ParameterType

	End Sub

End Class 'end class

<Serializable(), XmlInclude(GetType(PivotGridFunctionParameter))> _
Public Class PivotGridFunctionParameters
	Inherits CollectionBase

	Public Sub Add(ByVal Value As Object)
		'Add new PivotGridFunctionParameter Object to collection
		'Here we can cast Value as PivotGridFunctionParameter
		InnerList.Add(CType(Value, PivotGridFunctionParameter))
	End Sub

	Public Function Add(ByVal Value As PivotGridFunctionParameter) As PivotGridFunctionParameter

		InnerList.Add(Value)
		Return Value

	End Function

	Public Sub Insert(ByVal InsertAtIndex As Integer, ByVal Value As PivotGridFunctionParameter)
		'This function overload is used to insert a new PivotGridFunctionParameter
		'into the collection at a specified index
		InnerList.Insert(InsertAtIndex, Value)
	End Sub

	''' <summary>
	''' Each parameter is a new object with the same name and type. Null entries stay Nothing, so
	''' positions line up with the source.
	''' </summary>
	Public Function Clone() As PivotGridFunctionParameters
		Dim cpy As New PivotGridFunctionParameters()
		Dim fc As PivotGridFunctionParameter

		For Each fxp As PivotGridFunctionParameter In InnerList
			fc = Nothing
			If Not fxp Is Nothing Then
				fc = New PivotGridFunctionParameter(fxp.FieldName, fxp.FieldType)
			End If
			cpy.Add(fc)
		Next

		Return cpy

	End Function

	'This property allows integer indexing when accessing this
	'collection class instance. Since it is the "default" property
	'of this class it also allows the class instance
	'to act like an integer-indexed array. This also allows
	'useful iteration using For Each.
	Public Function ParameterCount() As Integer

		Return InnerList.Count

	End Function

	Default Public Property Item(ByVal idx As Integer) As PivotGridFunctionParameter
		Get
			'Simply pass back the
			'PivotGridFunctionParameter for display at the specified index
			Return CType(InnerList(idx), PivotGridFunctionParameter)
		End Get
		Set(ByVal Value As PivotGridFunctionParameter)

			InnerList(idx) = Value
		End Set
	End Property

	Public Function ItemData(ByVal ParameterName As String) As PivotGridFunctionParameter
		'Pass in a parameter name and function will return the PivotGridFunctionParameter
		Dim fxp As PivotGridFunctionParameter = Nothing
		Dim k As Integer = -1

		' The loop does not exit early, so this returns the last parameter with the name, while
		' the function lookup returns the first. The match is case-sensitive.
		For Each fxp In InnerList
			If fxp.FieldName = ParameterName Then
				k = InnerList.IndexOf(fxp)
			End If
		Next

		fxp = Nothing

		If k >= 0 Then
			fxp = InnerList(k)
		End If

		Return (fxp)

	End Function

	Public Sub AddOrUpdateParameter(ByVal ParameterName As String, ByVal NewParameterName As String, ByVal fnp As PivotGridFunctionParameter)
		'If the parameter exists, then update it. If it does not, add it
		Dim fxp As PivotGridFunctionParameter
		Dim blnFound As Boolean = False

		If fnp Is Nothing Then Exit Sub

		For Each fxp In InnerList
			' This match ignores case, unlike ItemData and Remove by name.
			If fxp.FieldName.ToUpper() = ParameterName.ToUpper() Then
				blnFound = True
				' Only the name and type change. The existing object stays at its position in the
				' list.
				fxp.FieldName = NewParameterName
				fxp.FieldType = fnp.FieldType
				Exit For
			End If
		Next

		If blnFound = False Then
			' fnp is stored as given, and NewParameterName is not applied to it.
			InnerList.Add(fnp)
		End If

	End Sub 'end sub

	Public Function DoesParameterExist(ByVal ParameterName As String) As Boolean
		Dim fxp As PivotGridFunctionParameter
		Dim blnFound As Boolean = False

		' A Nothing name skips the search, and the function returns the default False.
		If Not ParameterName Is Nothing Then
			For Each fxp In InnerList
				If fxp.FieldName.ToUpper() = ParameterName.ToUpper() Then
					blnFound = True
					Exit For
				End If
			Next
			Return blnFound
		End If

	End Function

	Public Function ItemData(ByVal fxp As PivotGridFunctionParameter) As PivotGridFunctionParameter
		Dim Idx As Integer = InnerList.IndexOf(fxp)
		' fxp must already be in the list. Otherwise the index is -1 and the lookup throws
		' ArgumentOutOfRangeException.
		Return (CType(InnerList(Idx), PivotGridFunctionParameter))
	End Function

	Public Function IndexOf(ByVal fxp As PivotGridFunctionParameter) As Integer
		Return (InnerList.IndexOf(fxp))
	End Function

	Public Sub Remove(ByVal fxp As PivotGridFunctionParameter)
		InnerList.Remove(fxp)
	End Sub

	Public Sub Remove(ByVal ParameterName As String)
		Dim fxp As PivotGridFunctionParameter
		Dim Idx As Integer = -1
		' The last parameter with this exact, case-sensitive name is the one removed.
		For Each fxp In InnerList
			'Locate ParameterName based on ParameterName
			If fxp.FieldName = ParameterName Then
				'Once found, get the
				'index of the specified ParameterName item
				Idx = InnerList.IndexOf(fxp)
			End If

		Next

		If Idx >= 0 Then
			fxp = CType(InnerList(Idx), PivotGridFunctionParameter)

			If Not (fxp Is Nothing) Then
				'Once index is obtained, simply remove the item at the found index
				InnerList.Remove(fxp)
			End If
		End If

	End Sub

	Public Sub Remove(ByVal Index As Integer)
		' Index must be within 0 to Count - 1. A null entry at that index is not removed.
		Dim fxp As PivotGridFunctionParameter = CType(InnerList(Index), PivotGridFunctionParameter)

		If Not (fxp Is Nothing) Then
			'Once index is obtained, simply remove the item at the found index
			InnerList.Remove(fxp)
		End If
	End Sub

End Class 'end class
