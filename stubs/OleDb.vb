' Stand-in for System.Data.OleDb, which Mono does not provide: only the members that ZaldaRix
' calls, compiled into ZaldaRix where the OS is not Windows. The work is handed to SQLite through
' Mono.Data.Sqlite, on the file that the connection string's Data Source names. The engine is
' taught the Access forms of ZaldaRix's own SQL and nothing more: "?" parameters in order,
' CInt(...), "&" joining strings and LIKE with % and [!a-z].
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Friend Class OleDbConnection
        Public Property ConnectionString As String
        Friend Sqlite As SqliteConnection

        Shared Sub New()
            SqliteFunction.RegisterFunction(GetType(FuncionCInt))
            SqliteFunction.RegisterFunction(GetType(FuncionLike))
        End Sub

        Public ReadOnly Property State As ConnectionState
            Get
                If Sqlite Is Nothing Then Return ConnectionState.Closed
                Return Sqlite.State
            End Get
        End Property

        Public Sub Open()
            Dim Archivo As String = Text.RegularExpressions.Regex.Match(ConnectionString, "Data Source=""?([^"";]*)").Groups(1).Value
            Sqlite = New SqliteConnection("Data Source=" & Archivo & ";FailIfMissing=True")
            Sqlite.Open()
        End Sub

        Public Sub Close()
            If Sqlite IsNot Nothing Then Sqlite.Close()
            Sqlite = Nothing
        End Sub
    End Class

    Friend Class OleDbParameterCollection
        Friend ReadOnly Valores As New List(Of Object)

        ' OleDb binds "?" by position: the names are not used.
        Public Sub AddWithValue(Nombre As String, Valor As Object)
            Valores.Add(Valor)
        End Sub

        Public Sub Clear()
            Valores.Clear()
        End Sub
    End Class

    Friend Class OleDbCommand
        Public Property Connection As OleDbConnection
        Public Property CommandText As String
        Public ReadOnly Property Parameters As New OleDbParameterCollection

        Public Function ExecuteReader() As OleDbDataReader
            ' "&" joins strings in Access and is "||" in SQLite; quoted literals are left alone.
            Dim Partes() As String = CommandText.Split("'"c)
            For I As Integer = 0 To Partes.Length - 1 Step 2
                Partes(I) = Partes(I).Replace("&", "||")
            Next
            Dim Orden As New SqliteCommand(String.Join("'", Partes), Connection.Sqlite)
            For Each Valor As Object In Parameters.Valores
                Orden.Parameters.Add(New SqliteParameter With {.Value = Valor})
            Next
            Return New OleDbDataReader(Orden.ExecuteReader())
        End Function
    End Class

    Friend Class OleDbDataReader
        Friend ReadOnly Lector As SqliteDataReader

        Friend Sub New(Lector As SqliteDataReader)
            Me.Lector = Lector
        End Sub

        Public Function Read() As Boolean
            Return Lector.Read()
        End Function

        Default Public ReadOnly Property Item(Nombre As String) As Object
            Get
                Return Lector(Nombre)
            End Get
        End Property

        Public Sub Close()
            Lector.Close()
        End Sub
    End Class

    Friend Class OleDbDataAdapter
        Public Property SelectCommand As OleDbCommand

        ''' <summary>
        ''' Adds the rows to the table by column name, opening and closing the connection if it
        ''' was closed, as the OleDb adapter does.
        ''' </summary>
        Public Function Fill(Tabla As DataTable) As Integer
            Dim Cerrada As Boolean = SelectCommand.Connection.State = ConnectionState.Closed
            If Cerrada Then SelectCommand.Connection.Open()
            Dim Lector As SqliteDataReader = SelectCommand.ExecuteReader().Lector
            Dim Filas As Integer = 0
            Do While Lector.Read()
                Dim Valores(Tabla.Columns.Count - 1) As Object
                For I As Integer = 0 To Lector.FieldCount - 1
                    Valores(Tabla.Columns(Lector.GetName(I)).Ordinal) = Lector.GetValue(I)
                Next
                Tabla.LoadDataRow(Valores, True)
                Filas += 1
            Loop
            Lector.Close()
            If Cerrada Then SelectCommand.Connection.Close()
            Return Filas
        End Function
    End Class

    ''' <summary>Access's CInt: rounds half to even.</summary>
    <SqliteFunction(Name:="CInt", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Friend Class FuncionCInt
        Inherits SqliteFunction

        Public Overrides Function Invoke(Argumentos() As Object) As Object
            Return CInt(Argumentos(0))
        End Function
    End Class

    ''' <summary>
    ''' Access's LIKE, which SQLite calls as like(pattern, text): case-insensitive, % and _ as
    ''' wildcards and [!a-z] as a class, through Visual Basic's Like.
    ''' </summary>
    <SqliteFunction(Name:="like", Arguments:=2, FuncType:=FunctionType.Scalar)>
    Friend Class FuncionLike
        Inherits SqliteFunction

        Public Overrides Function Invoke(Argumentos() As Object) As Object
            If IsDBNull(Argumentos(0)) Or IsDBNull(Argumentos(1)) Then Return DBNull.Value
            Dim Patron As String = ""
            For Each C As Char In LCase(Argumentos(0))
                Select Case C
                    Case "%"c : Patron &= "*"
                    Case "_"c : Patron &= "?"
                    Case "*"c, "?"c, "#"c : Patron &= "[" & C & "]"
                    Case Else : Patron &= C
                End Select
            Next
            Return LCase(Argumentos(1)) Like Patron
        End Function
    End Class

End Namespace
