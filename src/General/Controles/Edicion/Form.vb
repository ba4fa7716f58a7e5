' Base form for editing records: a fixed-size, non-maximizable window that holds the inicializado,
' modificado, nuevo_registro and permitido_editar flags and the save buttons. Edicion.TextBox
' controls on it read inicializado and, once it is True, enable the save buttons and set
' modificado on each text change. Callers should therefore set inicializado False, load the
' values, then set it True, so loading does not count as an edit. reset returns the form to the
' unmodified state, and setting permitido_editar to False disables the input controls recursively.
Imports DORSANIA.General.Controles.Edicion
Namespace General.Controles.Edicion
Public Class Form

    Inherits Controles.Form

    ''' <summary>
    ''' Shadows hides any base event of the same name; it is raised only through OnActualizado, with
    ''' an id that may be omitted.
    ''' </summary>
    Public Shadows Event Actualizado(ByVal id As Object)

    ''' <summary>
    ''' siempre es mejor hacer esto; inicializado = false, luego cargar, y finalmente inicializado = true
    ''' </summary>
    Private _inicializado As Boolean

    Private _permitido_editar As Boolean
    Private _modificado As Boolean
    Private _nuevo_registro As Boolean
    Private _guardar_button As Button
    Private _guardar_nuevo_button As Button

    Public Sub New()
        Me.MaximizeBox = False
        Me.FormBorderStyle = FormBorderStyle.FixedSingle
    End Sub

    ''' <summary>
    ''' siempre es mejor hacer esto; inicializado = false, luego cargar, y finalmente inicializado = true
    ''' </summary>
    Public Property inicializado() As Boolean
        Get
            Return Me._inicializado
        End Get
        Set(ByVal value As Boolean)
            Me._inicializado = value
        End Set
    End Property

    Public Property nuevo_registro() As Boolean
        Get
            Return Me._nuevo_registro
        End Get
        Set(ByVal value As Boolean)
            Me._nuevo_registro = value
        End Set
    End Property

    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Always)> _
    Public Property GuardarButton() As Button
        Get
            Return Me._guardar_button
        End Get
        Set(ByVal value As Button)
            Me._guardar_button = value
        End Set
    End Property

    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Always)> _
    Public Property GuardarNuevoButton() As Button
        Get
            Return Me._guardar_nuevo_button
        End Get
        Set(ByVal value As Button)
            Me._guardar_nuevo_button = value
        End Set
    End Property


    Public Property modificado() As Boolean
        Get
            Return Me._modificado
        End Get
        Set(ByVal value As Boolean)
            Me._modificado = value
            ' Only True touches the button, and it needs GuardarButton to be assigned; setting
            ' False leaves the buttons to the caller, as reset does.
            If Me._modificado Then
                Me._guardar_button.Enabled = True
            End If
        End Set
    End Property

    Public Property permitido_editar() As Boolean
        Get
            Return Me._permitido_editar
        End Get
        Set(ByVal value As Boolean)
            Me._permitido_editar = value
            ' Only False acts, by disabling the input controls; setting True later does not enable
            ' them again.
            If Not Me._permitido_editar Then
                Me.permitir_edicion()
            End If
        End Set
    End Property

    Protected Overridable Sub OnActualizado(Optional ByVal id As Object = Nothing)
        RaiseEvent Actualizado(id)
    End Sub

    ''' <summary>
    ''' Repaints every input control's background through _reset, turns GuardarButton off (it must
    ''' be assigned), turns GuardarNuevoButton on when it is present, then enables and focuses ctl;
    ''' modificado is cleared last, and assigning False does not touch the buttons.
    ''' </summary>
    Protected Sub reset(ByVal ctl As Control)
        Dim c As Control
        For Each c In Me.Controls
            _reset(c)
        Next
        Me.GuardarButton.Enabled = False
        If Not IsNothing(GuardarNuevoButton) Then Me.GuardarNuevoButton.Enabled = True
        If Not ctl.Enabled Then ctl.Enabled = True
        ctl.Focus()
        Me.modificado = False
    End Sub

    Private Sub _reset(ByVal ctl As Control)
        If ctl.HasChildren Then
            Dim x_ctl As Control
            For Each x_ctl In ctl.Controls
                _reset(x_ctl)
            Next
        Else
            ' TypeName gives the runtime class name without its namespace, so a control of any
            ' other class, including a subclass with its own name, keeps its colour; containers
            ' are never recoloured, only their leaves.
            Select Case TypeName(ctl)
                Case "ComboBox", "ListBox"
                    If ctl.Enabled Then ctl.BackColor = SystemColors.Window
                Case "TextBox", "TextBoxFecha", "TextBoxMoneda", "TextBoxNumero", "TextBoxPorcentaje", "TextBoxHora", "TextBoxDecimal", "TextBoxDescuento"
                    ' Read-only boxes keep their current background; editable ones go back to the
                    ' window colour, which undoes the change colour that TextBox paints.
                    If CType(ctl, System.Windows.Forms.TextBox).ReadOnly Then
                        Exit Sub
                    Else
                        If ctl.Enabled Then ctl.BackColor = SystemColors.Window
                    End If
                Case "CheckBox"
                    If ctl.Enabled Then ctl.BackColor = SystemColors.Control
            End Select
        End If
    End Sub

    Private Sub permitir_edicion()
        Dim ctl As Control
        For Each ctl In Me.Controls
            Me.activar_control(ctl)
        Next
    End Sub

    ''' <summary>
    ''' Recurses into containers and disables every leaf except labels, buttons and menu strips; the
    ''' containers themselves stay enabled.
    ''' </summary>
    Private Sub activar_control(ByVal ctl As Control)
        If ctl.HasChildren Then
            Dim x_ctl As Control
            For Each x_ctl In ctl.Controls
                Me.activar_control(x_ctl)
            Next
        Else
            Select Case TypeName(ctl)
                Case "Label", "Button", "MenuStrip"
                Case Else
                    ctl.Enabled = False
            End Select
        End If
    End Sub

End Class
End Namespace
