Imports System.IO

''' <summary>
''' The program's tables. Their rows are kept in data.xml beside the program, in the DataSet's own
''' XML; the table adapters below read and write that file.
''' </summary>
Public Class dataDataSet
    Inherits DataSet

    ''' <summary>
    ''' The rows that Fill copies and the four values that Formuser adds to user are positional
    ''' ItemArrays, so each table's column order here must stay as it is.
    ''' </summary>
    Public Sub New()
        DataSetName = "dataDataSet"
        AddTable("staticrou", "xuhao", "type", "des", "mask", "next", "ad", "time")
        AddTable("interface", "xuhao", "interface", "inputrate:Double", "outputrate:Double", "description", "ipaddress", "stat_boo:Boolean", "admin_boo:Boolean", "setting")
        AddTable("accesslist", "xuhao", "name", "mingming:Boolean")
        AddTable("arp", "xuhao", "Protocol", "Address", "mac", "Age", "Type", "Interface")
        AddTable("policy", "name", "setting")
        AddTable("sroute", "sroute")
        AddTable("history", "host", "usernow", "usernametext", "passwordtext", "enable")
        AddTable("user", "username", "password", "role_admin:Boolean", "readon:Boolean")
        ' log is built with no columns.
        AddTable("log")
    End Sub

    ''' <summary>
    ''' Adds a table whose columns are given as "name" (text) or "name:Type"; xuhao numbers the rows.
    ''' </summary>
    Private Sub AddTable(ByVal name As String, ByVal ParamArray columns As String())
        Dim table As DataTable = Tables.Add(name)
        For Each spec As String In columns
            Dim parts As String() = spec.Split(":"c)
            ' xuhao ignores any type suffix and becomes an Integer column numbered from 1.
            If parts(0) = "xuhao" Then
                With table.Columns.Add("xuhao", GetType(Integer))
                    .AutoIncrement = True
                    .AutoIncrementSeed = 1
                End With
            ElseIf parts.Length = 1 Then
                ' Text columns default to "", so a new row reads "" rather than DBNull, and checks
                ' such as row("username") = "" rely on that.
                table.Columns.Add(parts(0), GetType(String)).DefaultValue = ""
            Else
                ' The type is resolved as "System." plus the suffix; for example
                ' "stat_boo:Boolean" gives a Boolean column defaulting to False, and
                ' "inputrate:Double" gives a Double column defaulting to 0.0.
                table.Columns.Add(parts(0), Type.GetType("System." & parts(1))).DefaultValue = If(parts(1) = "Boolean", CObj(False), CObj(0.0))
            End If
        Next
    End Sub

    Public ReadOnly Property staticrou As DataTable
        Get
            Return Tables("staticrou")
        End Get
    End Property

    ''' <summary>
    ''' Interface is a Visual Basic keyword, so this property is named _interface while the table
    ''' keeps the name "interface".
    ''' </summary>
    Public ReadOnly Property _interface As DataTable
        Get
            Return Tables("interface")
        End Get
    End Property

    Public ReadOnly Property accesslist As DataTable
        Get
            Return Tables("accesslist")
        End Get
    End Property

    Public ReadOnly Property arp As DataTable
        Get
            Return Tables("arp")
        End Get
    End Property

    Public ReadOnly Property policy As DataTable
        Get
            Return Tables("policy")
        End Get
    End Property

    Public ReadOnly Property sroute As DataTable
        Get
            Return Tables("sroute")
        End Get
    End Property

    Public ReadOnly Property history As DataTable
        Get
            Return Tables("history")
        End Get
    End Property

    Public ReadOnly Property user As DataTable
        Get
            Return Tables("user")
        End Get
    End Property

    Public ReadOnly Property log As DataTable
        Get
            Return Tables("log")
        End Get
    End Property
End Class

Namespace dataDataSetTableAdapters

    ''' <summary>
    ''' Fills one table of dataDataSet from data.xml and writes it back there.
    ''' </summary>
    Public Class TableAdapterBase
        Inherits System.ComponentModel.Component

        Private ReadOnly tableName As String

        Protected Sub New(ByVal tableName As String)
            Me.tableName = tableName
        End Sub

        ''' <summary>
        ''' When this is True, Fill replaces the caller's rows; when it is False, the stored rows
        ''' are appended to them.
        ''' </summary>
        Public Property ClearBeforeFill As Boolean = True

        Private Shared ReadOnly Property DataFile As String
            Get
                Return Path.Combine(Application.StartupPath, "data.xml")
            End Get
        End Property

        ''' <summary>
        ''' Each call reads the whole file into a fresh set; a missing file gives empty tables, and
        ''' IgnoreSchema reads rows into the columns built by the constructor.
        ''' </summary>
        Private Shared Function Load() As dataDataSet
            Dim data As New dataDataSet
            If File.Exists(DataFile) Then data.ReadXml(DataFile, XmlReadMode.IgnoreSchema)
            Return data
        End Function

        ''' <summary>
        ''' Rows are copied by position, and LoadDataRow with True marks them Unchanged, so a later
        ''' GetChanges sees only edits made after the fill; the return value is the stored row
        ''' count.
        ''' </summary>
        Public Function Fill(ByVal dataTable As DataTable) As Integer
            If ClearBeforeFill Then dataTable.Clear()
            Dim stored As DataTable = Load().Tables(tableName)
            For Each row As DataRow In stored.Rows
                dataTable.LoadDataRow(row.ItemArray, True)
            Next
            Return stored.Rows.Count
        End Function

        ''' <summary>
        ''' Stores the table's rows as they are now, deleted ones left out, in place of the stored ones.
        ''' </summary>
        Public Function Update(ByVal dataTable As DataTable) As Integer
            ' The whole file is loaded so that every other table is written back unchanged.
            Dim data As dataDataSet = Load()
            Dim stored As DataTable = data.Tables(tableName)
            ' The changes are taken before AcceptChanges clears them; for example, rows A
            ' unchanged, B deleted and C added store A and C and return 2.
            Dim changes As DataTable = dataTable.GetChanges()
            stored.Clear()
            For Each row As DataRow In dataTable.Rows
                ' Deleted rows are skipped because reading ItemArray on a deleted row throws.
                If row.RowState <> DataRowState.Deleted Then stored.LoadDataRow(row.ItemArray, True)
            Next
            data.WriteXml(DataFile)
            ' After AcceptChanges, deleted rows are gone and every other row is Unchanged, so the
            ' next Update counts only newer edits.
            dataTable.AcceptChanges()
            Return If(changes Is Nothing, 0, changes.Rows.Count)
        End Function
    End Class

    ''' <summary>
    ''' Each adapter below only fixes which table of data.xml it reads and writes.
    ''' </summary>
    Public Class staticrouTableAdapter
        Inherits TableAdapterBase
        Public Sub New()
            MyBase.New("staticrou")
        End Sub
    End Class

    Public Class interfaceTableAdapter
        Inherits TableAdapterBase
        Public Sub New()
            MyBase.New("interface")
        End Sub
    End Class

    Public Class accesslistTableAdapter
        Inherits TableAdapterBase
        Public Sub New()
            MyBase.New("accesslist")
        End Sub
    End Class

    Public Class arpTableAdapter
        Inherits TableAdapterBase
        Public Sub New()
            MyBase.New("arp")
        End Sub
    End Class

    Public Class logTableAdapter
        Inherits TableAdapterBase
        Public Sub New()
            MyBase.New("log")
        End Sub
    End Class

    Public Class userTableAdapter
        Inherits TableAdapterBase
        Public Sub New()
            MyBase.New("user")
        End Sub
    End Class

    Public Class historyTableAdapter
        Inherits TableAdapterBase
        Public Sub New()
            MyBase.New("history")
        End Sub
    End Class

    Public Class policyTableAdapter
        Inherits TableAdapterBase
        Public Sub New()
            MyBase.New("policy")
        End Sub
    End Class

    Public Class srouteTableAdapter
        Inherits TableAdapterBase
        Public Sub New()
            MyBase.New("sroute")
        End Sub
    End Class
End Namespace
