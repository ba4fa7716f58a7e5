' Shared functions that return SQL text about users, tasks and permissions for callers to run;
' none of them executes anything. The permission queries join permisos to tareas on the task id
' and filter by user, and the menu variant also drops tasks with no form. Values from callers pass
' through fix before being placed in the text, and the CREATE USER statement quotes its name with
' a private helper.
Namespace Usuarios
Public Class ConstantesSql
    Public Shared Function tareas_permitidas(usuario) As String
        tareas_permitidas = String.Format("SELECT   permisos.tarea, " & _
                                    "         permisos.usuario, " & _
                                    "         tareas.nombre, " & _
                                    "         tareas.form, " & _
                                    "         tareas.descripcion, " & _
                                    "         tareas.imagen " & _
                                    "FROM     permisos " & _
                                    "         JOIN tareas " & _
                                    "           ON permisos.tarea = tareas.id " & _
                                    "WHERE    permisos.usuario = {0} " & _
                                    "ORDER BY tareas.nombre; ", fix(CStr(usuario), True, False))
    End Function

    ''' <summary>
    ''' Lists users by name, leaving out the 'admin' account and the '&lt; no asignado &gt;'
    ''' placeholder row.
    ''' </summary>
    Public Shared Function usuarios() As String
        usuarios = "SELECT   usuarios.usuario, " & _
                   "         usuarios.nombre, " & _
                   "         usuarios.desactivado " & _
                   "FROM     usuarios " & _
                   "WHERE    usuarios.usuario <> 'admin' " & _
                   "         AND usuarios.usuario <> '< no asignado >' " & _
                   "ORDER BY usuarios.nombre; "
    End Function

    ''' <summary>
    ''' Same as tareas_permitidas, but keeps only tasks whose form value is non-empty.
    ''' </summary>
    Public Shared Function tareas_permitidas_menu(usuario) As String
        tareas_permitidas_menu = String.Format("SELECT   permisos.tarea, " & _
                                    "         permisos.usuario, " & _
                                    "         tareas.nombre, " & _
                                    "         tareas.form, " & _
                                    "         tareas.descripcion, " & _
                                    "         tareas.imagen " & _
                                    "FROM     permisos " & _
                                    "         JOIN tareas " & _
                                    "           ON permisos.tarea = tareas.id " & _
                                    "WHERE    tareas.form <> '' " & _
                                    "         AND permisos.usuario = {0} " & _
                                    "ORDER BY tareas.nombre; ", fix(CStr(usuario), True, False))
    End Function

    Public Shared Function tareas() As String
        tareas = "SELECT   tareas.nombre, " & _
                 "         tareas.id, " & _
                 "         tareas.descripcion " & _
                 "FROM     tareas " & _
                 "ORDER BY tareas.nombre; "
    End Function

    ''' <summary>
    ''' Returns a row only when the user holds that task, so callers can test for any row. The task
    ''' is converted with CInt first, which throws on non-numeric input.
    ''' </summary>
    Public Shared Function permitido(usuario, tarea) As String
        permitido = String.Format("SELECT   permisos.tarea, " & _
                                  "         permisos.usuario " & _
                                  "FROM     permisos " & _
                                  "WHERE    permisos.usuario = {0} " & _
                                  "         AND permisos.tarea = {1}; ", fix(CStr(usuario), True, False), fix(CInt(tarea), True, False))
    End Function

    Public Shared Function crear_usuario(ByVal usuario As String, ByVal password As String) As String
        ' Single quotes in the password are doubled for the SQL literal, and Nothing becomes
        ' empty: ab'c is written as 'ab''c'.
        crear_usuario = String.Format("CREATE USER {0} WITH PASSWORD '{1}'; ", identificador(usuario), If(password, "").Replace("'", "''"))
    End Function

    ''' <summary>
    ''' Builds a double-quoted identifier: ASCII capitals are lowercased, embedded double quotes are
    ''' doubled and all other characters are kept, so Ab"C becomes "ab""c".
    ''' </summary>
    Private Shared Function identificador(ByVal nombre As String) As String
        Dim sb As New System.Text.StringBuilder("""")
        For Each c As Char In If(nombre, "")
            If c >= "A"c AndAlso c <= "Z"c Then
                sb.Append(Char.ToLowerInvariant(c))
            ElseIf c = """"c Then
                sb.Append("""""")
            Else
                sb.Append(c)
            End If
        Next
        Return sb.Append("""").ToString()
    End Function
End Class
End Namespace
