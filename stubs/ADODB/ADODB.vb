' Sustituto de la biblioteca ADODB (no hay COM ni motor Jet en esta máquina): solo lo que
' Form1 usa. Abre como base de datos SQLite, a través de Mono.Data.Sqlite, el archivo que
' nombra el "Data Source" de la cadena de conexión, y ejecuta el SQL tal como se le da.
Imports System.Collections.Generic
Imports System.Data
Imports System.Data.Common
Imports System.IO
Imports Mono.Data.Sqlite

Namespace ADODB

    Public Enum DataTypeEnum
        adVarWChar = 202
    End Enum

    Public Enum ParameterDirectionEnum
        adParamInput = 1
    End Enum

    Public Class Connection
        Public ConnectionString As String
        Friend Conexion As SqliteConnection

        Public Sub Open()
            Dim cadena As New DbConnectionStringBuilder With {.ConnectionString = ConnectionString}
            Dim ruta As String = CStr(cadena("Data Source")).Replace("\"c, Path.DirectorySeparatorChar)
            ' Como Jet, falla si el archivo no existe en vez de crear una base vacía.
            Conexion = New SqliteConnection("Data Source=" & ruta & ";FailIfMissing=True")
            Conexion.Open()
        End Sub

        Public Function Execute(ByVal sql As String) As Recordset
            Return New Recordset(New SqliteCommand(sql, Conexion))
        End Function

        Public Sub Close()
            Conexion.Close()
        End Sub
    End Class

    Public Class Field
        Public Value As Object
    End Class

    Public Class Recordset
        Private ReadOnly Tabla As New DataTable
        Private Posicion As Integer

        Friend Sub New(ByVal comando As SqliteCommand)
            Using lector As SqliteDataReader = comando.ExecuteReader()
                Tabla.Load(lector)
            End Using
            comando.Dispose()
        End Sub

        Public ReadOnly Property EOF() As Boolean
            Get
                Return Posicion >= Tabla.Rows.Count
            End Get
        End Property

        Public ReadOnly Property Fields(ByVal nombre As String) As Field
            Get
                Return New Field With {.Value = Tabla.Rows(Posicion)(nombre)}
            End Get
        End Property

        Public Sub MoveNext()
            Posicion += 1
        End Sub
    End Class

    Public Class Parameter
        Public Value As Object
    End Class

    Public Class Parameters
        Inherits List(Of Parameter)

        Public Sub Append(ByVal parametro As Parameter)
            Add(parametro)
        End Sub
    End Class

    Public Class Command
        Public ActiveConnection As Connection
        Public CommandText As String
        Public ReadOnly Parameters As New Parameters

        ' El tipo, la dirección y el tamaño no cambian nada en SQLite: solo cuenta el valor.
        Public Function CreateParameter(ByVal nombre As String, ByVal tipo As DataTypeEnum, ByVal direccion As ParameterDirectionEnum, ByVal tamano As Integer, ByVal valor As Object) As Parameter
            Return New Parameter With {.Value = valor}
        End Function

        ' Los ? se enlazan por posición, en el orden en que se añadieron los parámetros.
        Public Function Execute() As Recordset
            Dim comando As New SqliteCommand(CommandText, ActiveConnection.Conexion)
            For Each parametro As Parameter In Parameters
                comando.Parameters.Add(New SqliteParameter With {.Value = parametro.Value})
            Next
            Return New Recordset(comando)
        End Function
    End Class
End Namespace
