' A TextBox for a date that parses and rewrites its text on validation. It cancels the Validating
' event on an unreadable entry, so focus stays in the box. Empty text clears Fecha to the default
' Date, and borrar does the same from code.
Imports System.ComponentModel

Namespace General.Controles
Public Class TextBoxFecha
    Inherits System.Windows.Forms.TextBox

    Private _fecha As Date

    Protected Overrides Sub OnValidating(ByVal e As CancelEventArgs)
        MyBase.OnValidating(e)
        e.Cancel = validar()
    End Sub

    Private Function validar() As Boolean
        If Me.TextLength = 0 Then ' Nothing/cadena vacia
            _fecha = Nothing
            Return False
        Else                      ' hay algo
            Try
                ' Date.Parse follows the current culture, and the parsed date is then rewritten
                ' through Utilidades.fix.
                _fecha = Date.Parse(Me.Text)
                Me.Text = Utilidades.fix(_fecha, False, False)
            Catch ex As System.FormatException
                Me.SelectAll()
                MessageBox.Show("Por favor ingrese una fecha válida, p.ej.: '19/12/06'",
                                Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return True
            Catch ex As System.ArgumentNullException
                ' Esto no deberia suceder, pero lo dejo aqui porque el diseñador lo recomienda.
                _fecha = Nothing
                Return False
            End Try
            Return False
        End If
    End Function

    ''' <summary>
    ''' Setting Fecha also rewrites the text, without running validar.
    ''' </summary>
    Public Property Fecha() As Date
        Get
            Return _fecha
        End Get
        Set(ByVal value As Date)
            _fecha = value
            Me.Text = Utilidades.fix(_fecha, False, False)
        End Set
    End Property

    Public Sub borrar()
        Me._fecha = Nothing
        Me.Text = String.Empty
    End Sub
End Class
End Namespace
