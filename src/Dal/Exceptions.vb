Namespace Dal
''' <summary>
''' Base of the data layer's exceptions: inside namespace Dal the bare name Exception means this
''' class. id tells which datum failed (see LoginException). It derives from DORSANIA.Exception, so
''' the forms' Catch ex As Exception (the program's Exception) catches data-layer errors too.
''' </summary>
Public Class Exception
    Inherits DORSANIA.Exception

    Public id As Integer

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub
End Class

''' <summary>
''' A required field is empty or wrong; campo names it. It derives from the program's
''' CampoRequeridoException, so the forms that catch that one catch this one too.
''' </summary>
Public Class CampoRequeridoException
    Inherits DORSANIA.CampoRequeridoException

    Public Sub New(ByVal message As String, ByVal campo As String)
        MyBase.New(message, campo)
    End Sub
End Class

''' <summary>
''' Error que se lanza al tratar de insertar con un id ya existente.
''' </summary>
Public Class LlaveDuplicadaException
    Inherits Exception
    ''' <summary>
    ''' Exepción de postgres
    ''' </summary>
    Public PgException As Npgsql.NpgsqlException

    ''' <summary>
    ''' The Npgsql error is kept in PgException, not as InnerException, which stays Nothing. The
    ''' message-only constructor leaves PgException as Nothing.
    ''' </summary>
    Public Sub New(ByVal inner As Npgsql.NpgsqlException)
        MyBase.New("Llave primaria duplicada.")
        Me.PgException = inner
    End Sub

    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub
End Class

''' <summary>
''' Error que se lanza al tratar de insertar o actualizar con un id que no existe en la tabla padre.
''' </summary>
Public Class LlaveForaneaException : Inherits Exception
    ''' <summary>
    ''' Neither constructor keeps the database error.
    ''' </summary>
    Public Sub New()
        MyBase.New("Violación de llave foránea.")
    End Sub

    Public Sub New(ByVal mensaje As String)
        MyBase.New(mensaje)
    End Sub
End Class

''' <summary>
''' Se lanza cuando falta una llave primaria en una operación que la requiere.
''' </summary>
Public Class SinLlavePrimariaException : Inherits Exception
    Public Sub New()
        MyBase.New("No se encontró llave primaria.")
    End Sub

    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub
End Class

''' <summary>
''' Se usa para atrapar errores de llave primaria, columna nula, o violación de check constraint.
''' </summary>
Public Class CheckException : Inherits Exception
    Public PgException As Npgsql.NpgsqlException

    ''' <summary>
    ''' As in LlaveDuplicadaException, the Npgsql error is kept only in PgException.
    ''' </summary>
    Public Sub New(ByVal inner As Npgsql.NpgsqlException)
        MyBase.New("Error al validar datos.")
        Me.PgException = inner
    End Sub

    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub
End Class

''' <summary>
''' Error que se lanza al no poder conectar con el servidor.
''' </summary>
Public Class ConexionException : Inherits Exception
    ''' <summary>
    ''' Uses the default Exception message.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub
End Class

''' <summary>
''' Se lanza cuando el usuario no tiene privilegios para la acción.
''' </summary>
Public Class SinPrivilegiosException : Inherits Exception
    Private Const mensaje As String = "No tiene privilegios para llevar a cabo la acción."

    Public Sub New()
        MyBase.New(mensaje)
    End Sub

    ''' <summary>
    ''' The fixed text always comes first. Example: New("x") gives the fixed text, a blank line,
    ''' then x.
    ''' </summary>
    Public Sub New(ByVal message As String)
        MyBase.New(mensaje & vbCrLf & vbCrLf & message)
    End Sub
End Class

''' <summary>
''' Se lanza cuando no se encuentra el id especificado.
''' </summary>
Public Class IdNoEncontradoException : Inherits Exception
    Private Const mensaje As String = "No se encontró el id especificado."

    Public Sub New()
        MyBase.New(mensaje)
    End Sub

    ''' <summary>
    ''' Same message layout as SinPrivilegiosException.
    ''' </summary>
    Public Sub New(ByVal message As String)
        MyBase.New(mensaje & vbCrLf & vbCrLf & message)
    End Sub
End Class

End Namespace
