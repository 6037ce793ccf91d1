' Stand-in for InTheHand.Data.Adoce, the ADOCE wrapper of Windows CE, which can't be had here.
' Only the members the program calls; the real work is handed to SQLite through Mono.Data.Sqlite.

''' <summary>Only the optimistic lock the program asks for (adLockOptimistic = 3).</summary>
Public Enum LockType
    Optimistic = 3
End Enum

''' <summary>A connection to one database file.</summary>
Public Class AdoceConnection
    Implements IDisposable

    Friend Connection As SqliteConnection

    ''' <summary>The program names files the Windows CE way, with "\" between folders.</summary>
    Friend Shared Function LocalPath(ByVal Path As String) As String
        Return Path.Replace("\"c, IO.Path.DirectorySeparatorChar)
    End Function

    Public Sub Open(ByVal Path As String)
        Connection = New SqliteConnection(New SqliteConnectionStringBuilder With {.DataSource = LocalPath(Path)}.ConnectionString)
        Connection.Open()
    End Sub

    Public Sub Close()
        If Connection IsNot Nothing Then Connection.Close()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Close()
    End Sub
End Class

''' <summary>ADOCE writes through to the file at once, so SQLite has nothing to flush.</summary>
Public Class AdoceEngine
    Public Sub Flush()
    End Sub
End Class

''' <summary>One column of the current row, or of the row being added.</summary>
Public Class Field
    Private ReadOnly m_rs As Recordset
    Private ReadOnly m_sName As String

    Friend Sub New(ByVal rs As Recordset, ByVal sName As String)
        m_rs = rs
        m_sName = sName
    End Sub

    Public Property Value() As Object
        Get
            Return m_rs.CurrentRow()(m_sName)
        End Get
        Set(ByVal Value As Object)
            m_rs.CurrentRow()(m_sName) = If(Value, DBNull.Value)
        End Set
    End Property

    ''' <summary>The value's text, as the program uses it; a null column gives "".</summary>
    Public Overrides Function ToString() As String
        Return Convert.ToString(Value)
    End Function
End Class

''' <summary>
''' The rows of a query, read into memory, with a cursor. It is also a bindable list: the row the
''' binding reads becomes the current one, so Fields follows the binding position.
''' </summary>
Public Class Recordset
    Implements IList, ITypedList, IDisposable

    Private m_cn As AdoceConnection
    Private m_Table As New DataTable
    Private m_NewRow As DataRow
    Private m_iPos As Integer

    ''' <summary>
    ''' Runs Source. "CREATE DATABASE 'path'" creates an empty database file; a SELECT reads its
    ''' rows; any other statement is executed on the connection.
    ''' </summary>
    Public Sub Open(ByVal Source As String, Optional ByVal ActiveConnection As AdoceConnection = Nothing, Optional ByVal Lock As LockType = LockType.Optimistic, Optional ByVal Options As CommandType = CommandType.Text)
        Close()
        Dim m As Text.RegularExpressions.Match = Text.RegularExpressions.Regex.Match(Source, "^\s*CREATE\s+DATABASE\s+'(.*)'\s*$", Text.RegularExpressions.RegexOptions.IgnoreCase)
        If m.Success Then
            SqliteConnection.CreateFile(AdoceConnection.LocalPath(m.Groups(1).Value.Replace("''", "'")))
            Return
        End If
        m_cn = ActiveConnection
        Using cmd As New SqliteCommand(Source, m_cn.Connection)
            If Not Text.RegularExpressions.Regex.IsMatch(Source, "^\s*SELECT\b", Text.RegularExpressions.RegexOptions.IgnoreCase) Then
                cmd.ExecuteNonQuery()
                Return
            End If
            m_Table = New DataTable(Text.RegularExpressions.Regex.Match(Source, "\bFROM\s+(\w+)", Text.RegularExpressions.RegexOptions.IgnoreCase).Groups(1).Value)
            Using rd As SqliteDataReader = cmd.ExecuteReader()
                m_Table.Load(rd)
            End Using
        End Using
    End Sub

    Public Sub Close()
        m_Table.Clear()
        m_NewRow = Nothing
        m_iPos = 0
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Close()
    End Sub

    Public ReadOnly Property Count() As Integer Implements ICollection.Count
        Get
            Return m_Table.Rows.Count
        End Get
    End Property

    Public ReadOnly Property EOF() As Boolean
        Get
            Return m_iPos >= Count
        End Get
    End Property

    ''' <summary>The 1-based number of the current row.</summary>
    Public ReadOnly Property AbsolutePosition() As Integer
        Get
            Return m_iPos + 1
        End Get
    End Property

    Public Sub MoveFirst()
        m_iPos = 0
    End Sub

    Public Sub MoveNext()
        m_iPos += 1
    End Sub

    Public Sub MoveLast()
        m_iPos = Count - 1
    End Sub

    Public ReadOnly Property Fields(ByVal Name As String) As Field
        Get
            If Not m_Table.Columns.Contains(Name) Then Throw New ArgumentException("No column " & Name & " in " & m_Table.TableName & ".")
            Return New Field(Me, Name)
        End Get
    End Property

    Friend Function CurrentRow() As DataRow
        If m_NewRow IsNot Nothing Then Return m_NewRow
        If m_iPos < 0 OrElse m_iPos >= Count Then Throw New InvalidOperationException("There is no current row.")
        Return m_Table.Rows(m_iPos)
    End Function

    ''' <summary>Starts a new row; its fields are set through Fields and written by Update.</summary>
    Public Sub AddNew()
        m_NewRow = m_Table.NewRow()
    End Sub

    ''' <summary>Inserts the new row into the table, with its values as parameters.</summary>
    Public Sub Update()
        Dim sNames As New List(Of String), sParams As New List(Of String)
        Using cmd As New SqliteCommand(m_cn.Connection)
            For Each col As DataColumn In m_Table.Columns
                If Not IsDBNull(m_NewRow(col)) Then
                    sNames.Add(col.ColumnName)
                    sParams.Add("@p" & sParams.Count)
                    cmd.Parameters.AddWithValue(sParams.Last, m_NewRow(col))
                End If
            Next
            cmd.CommandText = "INSERT INTO " & m_Table.TableName & " (" & String.Join(", ", sNames) & ") VALUES (" & String.Join(", ", sParams) & ")"
            cmd.ExecuteNonQuery()
        End Using
        m_Table.Rows.Add(m_NewRow)
        m_iPos = Count - 1
        m_NewRow = Nothing
    End Sub

#Region " Binding "

    ''' <summary>Reading a row for a binding makes it the current row.</summary>
    Default Public Property Item(ByVal Index As Integer) As Object Implements IList.Item
        Get
            m_iPos = Index
            Return m_Table.DefaultView(Index)
        End Get
        Set(ByVal Value As Object)
            Throw New NotSupportedException()
        End Set
    End Property

    Public Function GetItemProperties(ByVal ListAccessors() As PropertyDescriptor) As PropertyDescriptorCollection Implements ITypedList.GetItemProperties
        Return CType(m_Table.DefaultView, ITypedList).GetItemProperties(ListAccessors)
    End Function

    Public Function GetListName(ByVal ListAccessors() As PropertyDescriptor) As String Implements ITypedList.GetListName
        Return m_Table.TableName
    End Function

    Public ReadOnly Property IsReadOnly() As Boolean Implements IList.IsReadOnly
        Get
            Return True
        End Get
    End Property

    Public ReadOnly Property IsFixedSize() As Boolean Implements IList.IsFixedSize
        Get
            Return True
        End Get
    End Property

    Public ReadOnly Property SyncRoot() As Object Implements ICollection.SyncRoot
        Get
            Return m_Table
        End Get
    End Property

    Public ReadOnly Property IsSynchronized() As Boolean Implements ICollection.IsSynchronized
        Get
            Return False
        End Get
    End Property

    Public Function Contains(ByVal Value As Object) As Boolean Implements IList.Contains
        Return CType(m_Table.DefaultView, IList).Contains(Value)
    End Function

    Public Function IndexOf(ByVal Value As Object) As Integer Implements IList.IndexOf
        Return CType(m_Table.DefaultView, IList).IndexOf(Value)
    End Function

    Public Sub CopyTo(ByVal Dest As Array, ByVal Index As Integer) Implements ICollection.CopyTo
        m_Table.DefaultView.CopyTo(Dest, Index)
    End Sub

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return m_Table.DefaultView.GetEnumerator()
    End Function

    Public Function Add(ByVal Value As Object) As Integer Implements IList.Add
        Throw New NotSupportedException()
    End Function

    Public Sub Insert(ByVal Index As Integer, ByVal Value As Object) Implements IList.Insert
        Throw New NotSupportedException()
    End Sub

    Public Sub Remove(ByVal Value As Object) Implements IList.Remove
        Throw New NotSupportedException()
    End Sub

    Public Sub RemoveAt(ByVal Index As Integer) Implements IList.RemoveAt
        Throw New NotSupportedException()
    End Sub

    Public Sub Clear() Implements IList.Clear
        Throw New NotSupportedException()
    End Sub

#End Region

End Class
