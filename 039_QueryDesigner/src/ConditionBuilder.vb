' Holds the disposal logic and private state of a DevExpress XtraForm partial class; the fields
' and constants here are only declared, and the shown code neither reads nor assigns any of them.
Imports BrasaZa
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList
Imports DorbeTo
Imports BrasaZa.DatabaseClasses
Imports QueryDesigner.Documents

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ConditionBuilder
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit dispose call, not during
        ' finalization, and the null check covers a form whose container was never created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs in both cases, so the form's own resources are released after its
        ' components.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

#Region " Variables "
    Dim WorldObject As Documents.WorldTreeObject
    Dim WorldConnectionObject As DBInstance.DatabaseClasses.ConnectionObject
    Dim m_WebServiceDescriptor As String
    Dim m_TblHash As Hashtable
    Dim m_Status As Boolean
    Dim m_WorldsUserHasAccessTo As Hashtable
    Dim m_UserId As Integer
    Dim m_UserName As String
    Dim m_CurrentBackColor As Color
#End Region

#Region " Constants "
    ''' <summary>
    ''' The four condition constants take consecutive values 0 to 3, while the field constants below
    ''' run from 9 to 17 without gaps.
    ''' </summary>
    Private Const WHERE_ICON = 0
    Private Const AND_ICON = 1
    Private Const OR_ICON = 2
    Private Const HAVING_ICON = 3
    Private Const BOOL_FIELD As Integer = 9
    Private Const BINARY_FIELD As Integer = 10
    Private Const CALENDAR_FIELD As Integer = 11
    Private Const GENERIC_FIELD As Integer = 12
    Private Const IMAGE_FIELD As Integer = 13
    Private Const NUMBER_FIELD As Integer = 14
    Private Const TEXT_FIELD As Integer = 15
    Private Const CALC_FIELD As Integer = 16
    Private Const SQL_AGGR_FIELD As Integer = 17


#End Region

#Region " Property Variables "

    Private m_ParentDocument As ERDocument
    Private m_ParentQuery As QueryDocument

    Private m_Conditions As Conditions
    Private m_ReadOnly As Boolean


    ''' <summary>
    ''' Both strings stay Nothing until assigned.
    ''' </summary>
    Dim m_SQLCode, m_MetaSQLCode As String


#End Region

End Class
