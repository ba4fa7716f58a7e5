' A TextBox for a time of day that is parsed on validation and shown in Formato. The Validating
' event is cancelled on unreadable entries. validar is public, so it can also be called directly,
' and it returns True on rejection.
Imports System.ComponentModel

Namespace General.Controles
Public Class TextBoxHora
    Inherits System.Windows.Forms.TextBox

    Private _hora As Date
    Private _Formato As String = "HH:mm"

    Protected Overrides Sub OnValidating(ByVal e As CancelEventArgs)
        MyBase.OnValidating(e)
        e.Cancel = validar()
    End Sub

    Public Function validar() As Boolean
        If Me.TextLength = 0 Then ' Nothing/cadena vacia
            ' Empty text resets Hora to the default Date, which the default format shows as 00:00.
            _hora = Nothing
            Me.Text = _hora.ToString(Me.Formato)
            Return False
        Else                      ' Hay algo
            Try
                ' limpiar_hora rewrites the text before parsing, so the parse sees its output
                ' rather than what was typed.
                Me.Text = limpiar_hora(Me.Text)
                Dim hr As DateTime = Date.Parse(Me.Text)
                ' Only the hour, minute and second are kept, placed on Date.MinValue's day, so
                ' comparisons between hours ignore any date given in the entry.
                Me._hora = New Date(Date.MinValue.Year, Date.MinValue.Month, Date.MinValue.Day, hr.Hour, hr.Minute, hr.Second)
                Me.Text = _hora.ToString(Me.Formato)
            Catch ex As System.FormatException
                Me.SelectAll()

                MessageBox.Show("Por favor ingrese una hora válida, p.ej.: '8:30'",
                                Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)

                Return True
            Catch ex As System.ArgumentNullException
                ' Esto no deberia suceder, pero lo dejo aqui porque el diseñador lo recomienda.
                Me._hora = Nothing
                Return False
            End Try
            Return False
        End If
    End Function

    Public Property Hora() As Date
        Get
            Return _hora
        End Get
        Set(ByVal value As Date)
            _hora = value
            ' The setter keeps the date part of value as given; only validar strips it.
            Me.Text = _hora.ToString(Me.Formato)
        End Set
    End Property

    Public Property Formato() As String
        Get
            Return _Formato
        End Get
        Set(ByVal value As String)
            _Formato = value
        End Set
    End Property
End Class
End Namespace
