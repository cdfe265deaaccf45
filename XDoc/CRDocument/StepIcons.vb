Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace CRDocument

    ''' <summary>Runs SQL statements against a database through its ADO.NET provider.</summary>
    Public Class RunSQLCRObjectIcon
        Inherits CRObjectIcon
        Public Enum RunSQLRuntimes
            Before = 0
            After = 1
        End Enum
        <Category("Run"), Description("Before or after the job's data moves; a sequence runs its steps in connector order")>
        Public Property Execute() As RunSQLRuntimes
        <Category("Run")> Public Property ExecutionOrder() As Integer
        <Category("Connection"), Description("Provider invariant name: System.Data.SQLite, MySql.Data.MySqlClient, Npgsql, System.Data.Odbc")>
        Public Property DatabaseType() As String = "System.Data.SQLite"
        <Category("Connection")> Public Property ConnectString() As String = ""
        <Category("Statements"), Description("Statements, one per line or separated by ';'")>
        Public Property SQL() As String = ""
        Friend Overrides ReadOnly Property RunsAfter() As Boolean
            Get
                Return Execute = RunSQLRuntimes.After
            End Get
        End Property
    End Class

    ''' <summary>Runs a program, waiting for it or not.</summary>
    Public Class ExecCRObjectIcon
        Inherits CRObjectIcon
        Public Enum ExecRuntimes
            Before = 0
            After = 1
        End Enum
        Public Enum WaitTypes
            WaitForExit
            NoWait
        End Enum
        <Category("Run")> Public Property Execute() As ExecRuntimes
        <Category("Run")> Public Property ExecutionOrder() As Integer
        <Category("Program")> Public Property Command() As String = ""
        <Category("Program")> Public Property CommandLineArguments() As String = ""
        <Category("Program")> Public Property WaitType() As WaitTypes
        <Category("Program"), Description("Seconds to wait for the program; 0 waits as long as it runs")>
        Public Property Timeout() As Integer
        Friend Overrides ReadOnly Property RunsAfter() As Boolean
            Get
                Return Execute = ExecRuntimes.After
            End Get
        End Property
    End Class

    ''' <summary>Sends a mail over SMTP when the job starts, finishes or aborts.</summary>
    Public Class MailCRObjectIcon
        Inherits CRObjectIcon
        Public Enum MailSendWhenTypes
            Before = 0
            After = 1
            OnAbort = 2
        End Enum
        <Category("Run")> Public Property SendWhen() As MailSendWhenTypes
        <Category("Mail")> Public Property SMTPServer() As String = "127.0.0.1"
        <Category("Mail")> Public Property SMTPPort() As Integer = 25
        <Category("Mail")> Public Property MailFrom() As String = ""
        <Category("Mail"), Description("Addresses separated by ';'")> Public Property MailTo() As String = ""
        <Category("Mail")> Public Property Subject() As String = ""
        <Category("Mail")> Public Property Body() As String = ""
        <Category("Mail"), Description("Files to attach, one per line")> Public Property Attachments() As String = ""
        Friend Overrides ReadOnly Property RunsAfter() As Boolean
            Get
                Return SendWhen = MailSendWhenTypes.After
            End Get
        End Property
    End Class

    ''' <summary>Puts files on or gets them from an FTP server.</summary>
    Public Class FTPCRObjectIcon
        Inherits CRObjectIcon
        Public Enum FTPRuntimes
            Before = 0
            After = 1
        End Enum
        Public Enum Directions
            Upload
            Download
        End Enum
        Public Enum TransferTypes
            Binary
            ASCII
        End Enum
        <Category("Run")> Public Property Execute() As FTPRuntimes
        <Category("Run")> Public Property ExecutionOrder() As Integer
        <Category("FTP")> Public Property Direction() As Directions
        <Category("FTP"), Description("File names, one per line")> Public Property Files() As String = ""
        <Category("FTP")> Public Property LocalPath() As String = ""
        <Category("FTP")> Public Property Server() As String = ""
        <Category("FTP")> Public Property ServerPath() As String = ""
        <Category("FTP")> Public Property TransferType() As TransferTypes
        <Category("FTP")> Public Property UserName() As String = ""
        <Category("FTP"), PasswordPropertyText(True)> Public Property Password() As String = ""
        <Category("FTP"), Description("Commands run before the transfer, one per line")> Public Property PreFTPOpSysCommands() As String = ""
        <Category("FTP"), Description("Commands run after the transfer, one per line")> Public Property PostFTPOpSysCommands() As String = ""
        Friend Overrides ReadOnly Property RunsAfter() As Boolean
            Get
                Return Execute = FTPRuntimes.After
            End Get
        End Property
    End Class

    ''' <summary>VB code the job runs when it starts or when it has finished.</summary>
    Public Class BatchCRObjectIcon
        Inherits CRObjectIcon
        Public Enum BatchSendWhenTypes
            Before = 0
            After = 1
        End Enum
        <Category("Run")> Public Property RunWhen() As BatchSendWhenTypes
        <Category("Code")> Public Property NonVisibleCode() As String = ""
        Friend Overrides ReadOnly Property RunsAfter() As Boolean
            Get
                Return RunWhen = BatchSendWhenTypes.After
            End Get
        End Property
    End Class

    ''' <summary>Runs another compiled job of an application domain and waits for it; NonVisibleCode, where set, is
    ''' a condition (VB code returning a Boolean) that decides whether it runs.</summary>
    Public Class BATCHJobCRObjectIcon
        Inherits CRObjectIcon
        <Category("Job")> Public Property JobName() As String = ""
        <Category("Job")> Public Property ApplicationDomain() As String = ""
        <Category("Job")> Public Property ExecutionOrder() As Integer
        <Category("Code"), Description("Condition: VB code that returns True to run the job")>
        Public Property NonVisibleCode() As String = ""
    End Class

    ''' <summary>A marker that a sequence waits on; stand-alone when nothing leads into it.</summary>
    Public Class DataBeaconCRObjectIcon
        Inherits CRObjectIcon
        Public Enum DataBeaconRuntimes
            Before = 0
            After = 1
        End Enum
        <Category("Run")> Public Property Execute() As DataBeaconRuntimes
        <Category("Run")> Public Property ExecutionOrder() As Integer
        <Category("Run")> Public Property IsStandAlone() As Boolean = True
    End Class

    ''' <summary>A note on the design; its text goes into the job documentation.</summary>
    Public Class CommentCRObjectIcon
        Inherits CRObjectIcon
        <Category("Design")> Public Property Documentation() As String = ""
    End Class

    ''' <summary>The mapping step of an ETL job: rows of its input flow through it into its outputs, each output column
    ''' computed by that column's code.</summary>
    Public Class JoinCRObjectIcon
        Inherits CRObjectIcon
        <Category("Code")> Public Property InternalPreJoinCode() As String = ""
        <Category("Code")> Public Property InternalPostJoinCode() As String = ""
        <Category("Run")> Public Property ExecutionOrder() As Integer
        <Browsable(False), XmlIgnore()> Public Property InMappingWindow() As Boolean
    End Class

    ''' <summary>A table of a database as a source or target of an ETL job.</summary>
    Public Class DatabaseCRObjectIcon
        Inherits CRObjectIcon
        Public Enum ActionTypes
            Insert
            DeleteInsert
        End Enum
        <Category("Connection"), Description("Provider invariant name")> Public Property DatabaseType() As String = ""
        <Category("Connection")> Public Property ConnectString() As String = ""
        <Category("Connection")> Public Property TableName() As String = ""
        <Category("Connection")> Public Property UserName() As String = ""
        <Category("Connection"), PasswordPropertyText(True)> Public Property Password() As String = ""
        <Category("Connection")> Public Property Catalog() As String = ""
        <Category("Connection")> Public Property Server() As String = ""
        <Category("Source"), Description("SELECT that reads the rows; empty reads the whole table")> Public Property SQLSelect() As String = ""
        <Category("Target")> Public Property Action() As ActionTypes
        <Category("Target")> Public Property RowsPerTransaction() As Integer = 1000
        <Category("Target")> Public Property CreateTable() As String = ""
        <Category("Target")> Public Property PreDML() As String = ""
        <Category("Target")> Public Property PostDML() As String = ""
        <Category("Target")> Public Property PreLoadKeysIntoMemory() As Boolean

        Public Overrides ReadOnly Property DMLExists() As Boolean
            Get
                Return PreDML.Trim <> "" OrElse PostDML.Trim <> ""
            End Get
        End Property

        ''' <summary>The connection settings in the order the documentation prints them.</summary>
        Public Sub GetConnectionInfo(ByRef Table As String, ByRef Connect As String, ByRef User As String, ByRef Pwd As String,
                                     ByRef Cat As String, ByRef Sql As String, ByRef Srvr As String)
            Table = TableName : Connect = ConnectString : User = UserName : Pwd = Password
            Cat = Catalog : Sql = SQLSelect : Srvr = Server
        End Sub
    End Class

    ''' <summary>A target table whose connection the job switches at run time.</summary>
    Public Class DBSwitchCRObjectIcon
        Inherits DatabaseCRObjectIcon
    End Class

    ''' <summary>A source table whose connection the job switches at run time.</summary>
    Public Class DBSwitcherCRObjectIcon
        Inherits DatabaseCRObjectIcon
    End Class

    ''' <summary>An Oracle table read or written through ODP.NET.</summary>
    Public Class ODPNETCRObjectIcon
        Inherits DatabaseCRObjectIcon
    End Class

    ''' <summary>Downloads reports from the RetailLink site, which no server here serves.</summary>
    Public Class WRLCRObjectIcon
        Inherits CRObjectIcon
        Public Enum WRLRuntimes
            Before = 0
            After = 1
        End Enum
        <Category("Run")> Public Property Execute() As WRLRuntimes
        <Category("Run")> Public Property ExecutionOrder() As Integer
        <Category("Site")> Public Property UserName() As String = ""
        <Category("Site"), PasswordPropertyText(True)> Public Property Password() As String = ""
        <Category("Download")> Public Property DeleteZipFile() As Boolean
        <Category("Download")> Public Property DateTimeFormat() As String = "yyyyMMdd"
        <Category("Download")> Public Property IfReportsDontDownload() As Boolean
        <Category("Download")> Public Property RenameFile() As Boolean
        <Category("Download")> Public Property SubmitAndDownloadCheckEvery() As Integer = 60
        <Category("Download")> Public Property SubmitAndDownloadTimeout() As Integer = 3600
        <Browsable(False), XmlIgnore()> Public Property Reports() As ArrayList
        Friend Overrides ReadOnly Property RunsAfter() As Boolean
            Get
                Return Execute = WRLRuntimes.After
            End Get
        End Property
    End Class

    ''' <summary>A vendor load utility run on its own (Teradata FastLoad/MultiLoad, Netezza nzload): the script is
    ''' handed to the utility on its standard input.</summary>
    Public MustInherit Class LoadUtilityCRObjectIcon
        Inherits CRObjectIcon
        Public Enum LoadUtilityRuntimes
            Before = 0
            After = 1
        End Enum
        <Category("Run")> Public Property Execute() As LoadUtilityRuntimes
        <Category("Run")> Public Property ExecutionOrder() As Integer
        <Category("Utility"), Description("The utility program")> Public Property UtilityCommand() As String = ""
        <Category("Utility")> Public Property Arguments() As String = ""
        <Category("Utility")> Public Property ScriptText() As String = ""
        Friend Overrides ReadOnly Property RunsAfter() As Boolean
            Get
                Return Execute = LoadUtilityRuntimes.After
            End Get
        End Property
    End Class

    Public Class TDFLSACRObjectIcon
        Inherits LoadUtilityCRObjectIcon
    End Class

    Public Class TDMLSACRObjectIcon
        Inherits LoadUtilityCRObjectIcon
    End Class

    Public Class NZBULKSACRObjectIcon
        Inherits LoadUtilityCRObjectIcon
    End Class

    ''' <summary>Calls a stored procedure through the vendor's ADO.NET provider (Teradata, Netezza, DB2).</summary>
    Public MustInherit Class StoredProcedureCRObjectIcon
        Inherits CRObjectIcon
        Public Enum ProcedureRuntimes
            Before = 0
            After = 1
        End Enum
        <Category("Run")> Public Property Execute() As ProcedureRuntimes
        <Category("Run")> Public Property ExecutionOrder() As Integer
        <Category("Connection"), Description("Provider invariant name")> Public Property DatabaseType() As String = ""
        <Category("Connection")> Public Property ConnectString() As String = ""
        <Category("Procedure")> Public Property ProcedureName() As String = ""
        <Category("Procedure"), Description("One name=value per line")> Public Property Parameters() As String = ""
        Friend Overrides ReadOnly Property RunsAfter() As Boolean
            Get
                Return Execute = ProcedureRuntimes.After
            End Get
        End Property
    End Class

    Public Class TDSPCRObjectIcon
        Inherits StoredProcedureCRObjectIcon
    End Class

    Public Class NZSPCRObjectIcon
        Inherits StoredProcedureCRObjectIcon
    End Class

    Public Class DB2SPCRObjectIcon
        Inherits StoredProcedureCRObjectIcon
    End Class

    ''' <summary>Where a loader sends its file by FTP before loading it.</summary>
    <Serializable()> Public Class SimpleFTPInfo
        Public Property DoFTP() As Boolean
        Public Property FTPServer() As String = ""
        Public Property FTPUsername() As String = ""
        Public Property FTPPassword() As String = ""
        Public Property FTPServerPath() As String = ""
    End Class

End Namespace
