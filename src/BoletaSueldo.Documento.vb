' Maps a salary slip to a row of boletas_sueldos and supplies what the journal-entry,
' bank-association, loan-installment and project-split screens need from it. Every property setter
' writes its value into the shared padmin (PropAdmin) as well as into its field, so loading, later
' edits and insert, update and delete all go through padmin and the shared connection c. insert,
' update and delete refuse an emission date in a closed month. Totals, associations, installments
' and ledger lines are queried by id on each read, so id must be set, by loading or by insert,
' before they are used. generar_lineas turns the slip's line totals into the debit and credit
' lines of its journal entry.
#Region "Imports"
Imports Npgsql
Imports DORSANIA.Dal
Imports DORSANIA.Dal.Pg

#End Region

#Region "Namespace"
#End Region
Partial Public Class BoletaSueldo
#Region "Propiedades"
    Private _id As Integer
    ''' <summary>
    ''' One value serves as the id of four interfaces. The setter also stores it in padmin, which is
    ''' how insert's generated key and the constructor's requested key reach the row.
    ''' </summary>
    <Prop("id", "int4", True, True, "documentos_id_seq")>
    Public Property id As Integer Implements IOperable.id, IPoliza.id, IRepartibleEnProyectos.id, IAsociableConTransaccion.id
        Get
            Return _id
        End Get
        Set(value As Integer)
            padmin("id") = value
            _id = value
        End Set
    End Property
    Private _numero As String
    <Prop("numero", "varchar", False, False)>
    Public Property numero As String Implements IOperable.numero
        Get
            Return _numero
        End Get
        Set(value As String)
            padmin("numero") = value
            _numero = value
        End Set
    End Property
    Private _fecha_emision As Date
    <Prop("fecha_emision", "date", False, False)>
    Public Property fecha_emision As Date Implements IRepartibleEnProyectos.emision, IAsociableConTransaccion.fecha
        Get
            Return _fecha_emision
        End Get
        Set(value As Date)
            padmin("fecha_emision") = value
            _fecha_emision = value
        End Set
    End Property
    Private _fecha_contable As Date
    <Prop("fecha_contable", "date", False, False)>
    Public Property fecha_contable As Date Implements IPoliza.fecha_contable
        Get
            Return _fecha_contable
        End Get
        Set(value As Date)
            padmin("fecha_contable") = value
            _fecha_contable = value
        End Set
    End Property
    Private _anticipo As Integer
    <Prop("anticipo", "int4", False, False)>
    Public Property anticipo As Integer
        Get
            Return _anticipo
        End Get
        Set(value As Integer)
            ' anticipo_anterior keeps the value held before the first change since the slip was
            ' loaded or updated (EditarBoletaSueldo.guardar also sets it on each save), so that
            ' saving can release that advance however many times it was changed in between. It
            ' must be read before _anticipo is overwritten.
            If Not padmin.modificado("anticipo") Then anticipo_anterior = anticipo
            padmin("anticipo") = value
            _anticipo = value
        End Set
    End Property
    ''' <summary>
    ''' Always reports the slip as not printed, and assignments are discarded, so IPoliza callers
    ''' cannot mark it as printed.
    ''' </summary>
    Public Property impresa As Boolean Implements IPoliza.impresa
        Get
            Return False
        End Get
        Set(value As Boolean)
        End Set
    End Property
    Private _monto As Decimal
    <Prop("monto", "numeric", False, False)>
    Public Property monto As Decimal Implements IPoliza.monto, IRepartibleEnProyectos.monto
        Get
            Return _monto
        End Get
        Set(value As Decimal)
            padmin("monto") = value
            _monto = value
        End Set
    End Property
    Private _pago_hasta As Date
    <Prop("pago_hasta", "date", False, False)>
    Public Property hasta As Date Implements IPagoPrestamoTerceros.hasta
        Get
            Return _pago_hasta
        End Get
        Set(value As Date)
            padmin("hasta") = value
            _pago_hasta = value
        End Set
    End Property
    Private _rubro_proyecto As Integer
    <Prop("rubro_proyecto", "int4", False, False)>
    Public Property rubro As Integer Implements IRepartibleEnProyectos.rubro
        Get
            Return _rubro_proyecto
        End Get
        Set(value As Integer)
            padmin("rubro") = value
            _rubro_proyecto = value
        End Set
    End Property
#End Region
#Region "Otras propiedades"

    ''' <summary>
    ''' nuevo picks the caption for an unsaved slip. For example, numero "00042" gives "Boleta de
    ''' Pago de Sueldo: 00042" when nuevo is False.
    ''' </summary>
    ReadOnly Property titulo(ByVal nuevo As Boolean) As String Implements IPagoPrestamoTerceros.titulo
        Get
            If nuevo Then
                Return String.Format("< nueva boleta de pago de sueldo >: {0}", numero)
            Else
                Return "Boleta de Pago de Sueldo: " & numero
            End If
        End Get
    End Property

    ''' <summary>
    ''' Integer.MinValue marks a slip with no employee and yields Nothing. Otherwise a new Contacto
    ''' is built from empleado on every read, so two reads give two objects.
    ''' </summary>
    ReadOnly Property ref_contacto As Contacto Implements IPagoPrestamoTerceros.ref_contacto
        Get
            Return If(empleado = Integer.MinValue, Nothing, New Contacto(empleado))
        End Get
    End Property

    ''' <summary>
    ''' Same Integer.MinValue rule as ref_contacto. generar_lineas only reads it when anticipo is
    ''' greater than 0.
    ''' </summary>
    ReadOnly Property ref_anticipo As BoletaSueldoAnticipo
        Get
            Return If(anticipo = Integer.MinValue, Nothing, New BoletaSueldoAnticipo(anticipo))
        End Get
    End Property

    ReadOnly Property singular As String Implements IOperable.singular
        Get
            Return "la boleta de pago de sueldo"
        End Get
    End Property

    ReadOnly Property tipo As String Implements IAsociableConTransaccion.tipodoc_nombre
        Get
            Return "Boleta de Pago de Sueldo"
        End Get
    End Property

#End Region
#Region "Métodos"
#Region "Aprobar"
#End Region

    ''' <summary>
    ''' Refuses an emission date in a closed month before touching the database. It opens the shared
    ''' connection c, so c must not already be open. The generated key is read back from padmin and
    ''' stored through the id setter, and Finally closes c even when the insert throws.
    ''' </summary>
    Public Sub insert()
        If Not MesAbierto.permitido(fecha_emision) Then
            Throw New MesCerradoException
        End If
        Try
            c.Open()
            padmin.insert(c, True)
            id = padmin("id")
        Finally
            c.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Works on a connection the caller owns: it neither opens nor closes it, skips the
    ''' closed-month check, and passes False where the parameterless insert passes True.
    ''' </summary>
    Public Sub insert(c As NpgsqlConnection)
        padmin.insert(c, False)
        id = padmin("id")
    End Sub

    ''' <summary>
    ''' When padmin has no pending changes it does nothing, not even the closed-month check.
    ''' Otherwise it saves the changes on the shared connection, which it opens and always closes.
    ''' </summary>
    Public Sub update()
        If padmin.dirty Then
            If Not MesAbierto.permitido(fecha_emision) Then
                Throw New MesCerradoException
            End If
            Try
                c.Open()
                padmin.update(c)
            Finally
                c.Close()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Blocked by the same closed-month rule on fecha_emision as insert and update.
    ''' </summary>
    Public Sub delete() Implements IOperable.delete
        If Not MesAbierto.permitido(fecha_emision) Then
            Throw New MesCerradoException
        End If
        Try
            c.Open()
            padmin.delete(c)
        Finally
            c.Close()
        End Try
    End Sub
#End Region
#Region "Shared"

    ''' <summary>
    ''' Each total selects one column from totales_boletas_sueldos() for this id, using the
    ''' LineaBoletaSueldo subtotal constant or a literal as the column name. For example,
    ''' "monto_a_pagar" with id 7 runs SELECT monto_a_pagar FROM totales_boletas_sueldos() WHERE id
    ''' = 7.
    ''' </summary>
    Public Function total_percepciones() As Decimal
        Return nz_decimal(Query.scalar(String.Format(comandoTotales, LineaBoletaSueldo.Subtotales.Percepciones, id)))
    End Function

    Public Function total_deducciones() As Decimal
        Return nz_decimal(Query.scalar(String.Format(comandoTotales, LineaBoletaSueldo.Subtotales.Deducciones, id)))
    End Function

    Public Function total_retenciones() As Decimal
        Return nz_decimal(Query.scalar(String.Format(comandoTotales, LineaBoletaSueldo.Subtotales.Retenciones, id)))
    End Function

    Public Function total_gastos() As Decimal
        Return nz_decimal(Query.scalar(String.Format(comandoTotales, LineaBoletaSueldo.Subtotales.Gastos, id)))
    End Function

    Public Function total_a_pagar() As Decimal
        Return nz_decimal(Query.scalar(String.Format(comandoTotales, "monto_a_pagar", id)))
    End Function

    Public Function total_contable() As Decimal
        Return nz_decimal(Query.scalar(String.Format(comandoTotales, "monto_contable", id)))
    End Function

    ''' <summary>
    ''' Runs the stored update query for a slip given only its id, without loading it.
    ''' actualizarMonto is the instance form of the same call.
    ''' </summary>
    Public Shared Sub actualizar_monto(id As Integer)
        Query.non_query(String.Format(My.Resources.qry_actualizar_monto_boleta_sueldo, fix(id)))
    End Sub

    Public Sub actualizarMonto()
        actualizar_monto(id)
    End Sub

    ''' <summary>
    ''' Max compares numero as text, so it follows character order: "00010" sorts above "00009" only
    ''' while every number has the same width. With no slips yet numbering starts at "00001";
    ''' otherwise inc_correl derives the next number from the highest.
    ''' </summary>
    Public Shared Function siguiente() As String
        Dim ultimo As String = nz_string(Query.scalar("SELECT Max(numero) FROM boletas_sueldos"))
        If String.IsNullOrEmpty(ultimo) Then
            Return "00001"
        Else
            Return inc_correl(ultimo)
        End If
    End Function

    ''' <summary>
    ''' Because of the GROUP BY, a slip with no lines returns no row rather than a zero count, so
    ''' the result then comes from nz_integer applied to an empty scalar.
    ''' </summary>
    Public Function total_lineas() As Integer
        Return nz_integer(Query.scalar("SELECT COUNT(id) FROM lineas_boletas_sueldos " & _
                                        "WHERE boleta_sueldo = " & fix(id) & " " & _
                                        "GROUP BY boleta_sueldo"))
    End Function

    ''' <summary>
    ''' id is the group name and nombre appends its subtotal in parentheses, so group G under
    ''' subtotal S shows as "G (S)". Rows are sorted by subtotal and then by orden.
    ''' </summary>
    Public Shared Function grupos() As DataTable
        Return Query.tabla("SELECT grupo AS id, grupo || ' (' || subtotal || ')' AS nombre " & _
                           "FROM grupos_lineas_boletas_sueldos " & _
                           "ORDER BY subtotal, orden", "tabla")
    End Function

    Public Function lineas() As DataTable
        Return Query.tabla(String.Format(My.Resources.qry_lineas_boletas_sueldos, fix(id)), "tabla")
    End Function

    ''' <summary>
    ''' Proposes a new, unsaved association between this slip and a bank transaction. With esCero
    ''' the slip's whole pending balance is proposed. Otherwise the smaller of the two pending
    ''' amounts is used: slip 1500 against transaction 1000 gives 1000, and slip 800 gives 800.
    ''' por_asociar queries the database on every read, so the second branch reads it twice.
    ''' </summary>
    Public Function nueva_linea(porAsociarTransaccion As Decimal, esCero As Boolean) As AsociacionTransaccion Implements IAsociableConTransaccion.nueva_linea
        Dim trans As New TransaccionBoletaSueldo(Integer.MinValue)
        trans.boleta_sueldo = id
        If esCero Then
            trans.monto = por_asociar
            Return trans
        Else
            If por_asociar > porAsociarTransaccion Then
                trans.monto = porAsociarTransaccion
            Else
                trans.monto = por_asociar
            End If
            Return trans
        End If
    End Function

    Public Function linea(id As Integer) As AsociacionTransaccion Implements IAsociableConTransaccion.linea
        Return New TransaccionBoletaSueldo(id)
    End Function

    ''' <summary>
    ''' Wraps the single id in parentheses, such as "(7)", to fill the same placeholder that the
    ''' shared overload fills with the list of selected ids.
    ''' </summary>
    Public Function impresion() As DataTable
        Return Query.tabla(String.Format(My.Resources.qry_impresion_boletas, "(" & id & ")"), "tabla")
    End Function

    ''' <summary>
    ''' Collects the id cell of each selected grid row; build_criterio joins them between "(" and
    ''' ")" for the print query.
    ''' </summary>
    Shared Function impresion(filas As DataGridViewSelectedRowCollection) As DataTable
        Dim ids As New List(Of Integer)
        For Each f As DataGridViewRow In filas
            ids.Add(nz_integer(f.Cells("id").Value))
        Next
        Return Query.tabla(String.Format(My.Resources.qry_impresion_boletas, _
                                         build_criterio("(", ids, ")")), _
                           "tabla")
    End Function

    ''' <summary>
    ''' Carga la lista de líneas de préstamos a terceros, con el propósito de poder eliminar alguna referencia en préstamos.
    ''' </summary>
    Function cuotasPagadas() As DataTable Implements IPagoPrestamoTerceros.cuotasPagadas
        ' Column order matters, because generar_lineas reads the amount as column 2. The
        ' description is built from the loan's description, installment number and installment
        ' count, reading like "Préstamo X - 3/12".
        Return Query.tabla( _
            String.Format("SELECT lp.id, lp.fecha, lp.monto, 'Préstamo ' || lp.descripcion || ' - ' || lp.cuota || '/' || lp.cuotas AS descripcion " & _
                           "FROM cuotas_prestamos AS lp " & _
                           "WHERE lp.boleta_sueldo={0} " & _
                           "ORDER BY lp.fecha", fix(id)), _
            "tabla")
    End Function

    ''' <summary>
    ''' Links the given installments to this slip. build_criterio gets no prefix or suffix because
    ''' the statement already writes the IN parentheses.
    ''' </summary>
    Sub asociarCuota(ByVal lista As List(Of Integer)) Implements IPagoPrestamoTerceros.asociarCuota
        Dim id_criterio As String = build_criterio("", lista, "")
        Query.non_query(String.Format("UPDATE lineas_prestamos_terceros SET boleta_sueldo={0} WHERE id IN ({1})", _
                                      fix(id), _
                                      id_criterio))
    End Sub

    ''' <summary>
    ''' Unlinks every installment that points at this slip. quitarCuota, by contrast, unlinks one
    ''' installment by its own id, whichever slip holds it.
    ''' </summary>
    Sub quitar_cuotas_prestamos()
        Query.non_query(String.Format("UPDATE lineas_prestamos_terceros SET boleta_sueldo = NULL WHERE boleta_sueldo = {0}", fix(id)))
    End Sub

    Sub quitarCuota(ByVal idCuota As Integer) Implements IPagoPrestamoTerceros.quitarCuota
        Query.non_query(String.Format("UPDATE lineas_prestamos_terceros SET boleta_sueldo = NULL WHERE id = {0}", fix(idCuota)))
    End Sub

    ''' <summary>
    ''' This sum gates the loan credit lines in generar_lineas. The COUNT(*) below always returns a
    ''' row, unlike the grouped count in total_lineas.
    ''' </summary>
    Function total_cuotas_prestamos() As Decimal
        Return nz_decimal(Query.scalar("SELECT SUM(monto) FROM lineas_prestamos_terceros WHERE boleta_sueldo=" & fix(id)))
    End Function

    Function total_lineas_prestamos() As Integer
        Return nz_integer(Query.scalar("SELECT COUNT(*) FROM lineas_prestamos_terceros WHERE boleta_sueldo=" & fix(id)))
    End Function
    ''' <summary>
    ''' Links to this slip every installment that is on no slip yet, is dated on or before the
    ''' pay-period end (hasta), and belongs to a loan of this employee flagged descontar_nomina. It
    ''' runs on the caller's connection, like insert(c). The local c holds the SQL text and hides
    ''' the connection field.
    ''' </summary>
    Sub vincular_cuotas_pendientes(cn As NpgsqlConnection)
        Dim c As String = String.Format("UPDATE lineas_prestamos_terceros " & _
                                        "SET boleta_sueldo = {0} " & _
                                        "FROM prestamos_terceros " & _
                                        "WHERE prestamos_terceros.id=lineas_prestamos_terceros.prestamo_terceros AND " & _
                                               "fecha <= {1} AND " & _
                                               "contacto = {2} AND " & _
                                               "boleta_sueldo IS NULL AND " & _
                                               "prestamos_terceros.descontar_nomina", fix(id), fix(hasta), fix(empleado))
        Using act As New NpgsqlCommand(c, cn)
            act.ExecuteNonQuery()
        End Using
    End Sub

#End Region
#Region "Propiedades totalizadas"
    ''' <summary>
    ''' Sumatoria de todas las lineas del debe
    ''' </summary>
    Public ReadOnly Property total_debe() As Decimal Implements IPoliza.total_debe
        Get
            ' Sums the debit side of the lines that generar_lineas writes with padre set to this
            ' id.
            Return nz_decimal(Query.scalar("SELECT SUM(debe) FROM lineas_partidas_boletas_sueldos WHERE padre=" & id))
        End Get
    End Property

    ''' <summary>
    ''' Sumatoria de todas las lineas del haber
    ''' </summary>
    Public ReadOnly Property total_haber() As Decimal Implements IPoliza.total_haber
        Get
            Return nz_decimal(Query.scalar("SELECT SUM(haber) FROM lineas_partidas_boletas_sueldos WHERE padre=" & id))
        End Get
    End Property

    ''' <summary>
    ''' Runs both sums, so each read costs two queries. Debit 1200 and credit 1150 give 50.
    ''' </summary>
    Public ReadOnly Property saldo() As Decimal Implements IPoliza.saldo
        Get
            Return total_debe - total_haber
        End Get
    End Property

    Public ReadOnly Property cantidad_lineas() As Integer Implements IPoliza.cantidad_lineas
        Get
            Return nz_integer(Query.scalar("SELECT COUNT(id) FROM lineas_partidas_boletas_sueldos WHERE padre=" & id))
        End Get
    End Property

    ''' <summary>
    ''' How far the debit side falls short of the credit side, never negative. Debit 100 and credit
    ''' 130 give 30; debit 130 and credit 100 give 0.
    ''' </summary>
    Public ReadOnly Property diferencia_debe() As Decimal Implements IPoliza.diferencia_debe
        Get
            Dim d As Decimal = total_debe
            Dim h As Decimal = total_haber

            If d = h Then
                Return 0
            ElseIf d > h Then
                Return 0
            Else
                Return h - d
            End If
        End Get
    End Property

    ''' <summary>
    ''' Mirror of diferencia_debe: debit 130 and credit 100 give 30 here.
    ''' </summary>
    Public ReadOnly Property diferencia_haber() As Decimal Implements IPoliza.diferencia_haber
        Get
            Dim d As Decimal = total_debe
            Dim h As Decimal = total_haber

            If h = d Then
                Return 0
            ElseIf h > d Then
                Return 0
            Else
                Return d - h
            End If
        End Get
    End Property

    Public ReadOnly Property titulo_detalle() As String Implements IPoliza.titulo_detalle
        Get
            Return "Detalle " & titulo(False)
        End Get
    End Property
#End Region
#Region "IPoliza"
    ''' <summary>
    ''' Devuelve un reader de línea de partida
    ''' </summary>
    Public Function reader_lineas() As NpgsqlDataReader Implements IPoliza.reader_lineas
        Return Query.reader(String.Format(My.Resources.qry_lineas_partida_boleta_sueldo, fix(id)))
    End Function

    ''' <summary>
    ''' Devuelve una nueva instancia de línea de partida de poliza
    ''' </summary>
    ''' <param name="id">Optionalmente el número de identificador de la línea a cargar</param>
    Public Function new_linea(Optional id As Integer = Integer.MinValue) As ILineaPoliza Implements IPoliza.new_linea
        Return New LineaPartidaBoletaSueldo(id)
    End Function

    ''' <summary>
    ''' Genera las lineas de poliza para el pago de la boleta de sueldo por parte de una transacción de banco
    ''' </summary>
    Public Sub generar_lineas_banco(id_transaccion As Integer, id_asociacion As Integer) Implements IPoliza.generar_lineas_banco
        ' The amount of this association, the part of the slip that the bank transaction pays, is
        ' debited to sueldos_por_pagar on the bank transaction's entry. Only that debit line is
        ' written here.
        Dim trans As New Transaccion(id_transaccion)
        Dim lp_d As New LineaPartidaTransaccion(Integer.MinValue)
        lp_d.padre = id_transaccion
        Dim panel As New TransaccionBoletaSueldo(id_asociacion)

        Dim aso As New AsociacionGeneral

        ' The debit goes on the bank transaction's entry, because padre is the transaction id, for
        ' the association's amount. Nothing is written when the sueldos_por_pagar account is
        ' Integer.MinValue, since insertar_linea skips it.
        insertar_linea(lp_d, aso.sueldos_por_pagar, panel.monto, 0)
    End Sub


    ''' <summary>
    ''' subtotal names the amount column of lineas_boletas_sueldos to sum, and grupo is quoted by
    ''' fix. COALESCE inside SUM counts NULL amounts as 0, but a group with no lines still makes SUM
    ''' return NULL.
    ''' </summary>
    Function total_grupo(subtotal As String, grupo As String) As Decimal
        Return nz_decimal(Query.scalar(String.Format(comandoGrupo, subtotal, fix(grupo), id)))
    End Function

    ''' <summary>
    ''' Writes one debit line with the group's total, or none when the total is zero. The total is
    ''' returned even when insertar_linea skipped an unset account, so callers can add it to the
    ''' matching credit.
    ''' </summary>
    Private Function insertarDebe(linea As ILineaPoliza, cuenta As Integer, subtotal As String, grupo As String) As Decimal
        Dim total As Decimal = nz_decimal(total_grupo(subtotal, grupo))
        If total = 0 Then Return 0
        insertar_linea(linea, cuenta, total)
        Return total
    End Function

    ''' <summary>
    ''' Credit-side counterpart of insertarDebe, with the same zero rule and return value.
    ''' </summary>
    Private Function insertarHaber(linea As ILineaPoliza, cuenta As Integer, subtotal As String, grupo As String) As Decimal
        Dim total As Decimal = nz_decimal(total_grupo(subtotal, grupo))
        If total = 0 Then Return 0
        insertar_linea(linea, cuenta, 0, total)
        Return total
    End Function

    ''' <summary>
    ''' Genera las líneas de póliza para la boleta de sueldo.
    ''' </summary>
    Public Sub generar_lineas() Implements IPoliza.generar_lineas
        ' One line object is reused for the whole entry. insertar_linea overwrites debe, haber and
        ' cuenta_contable and then calls insert for each line, so every line carries padre = id.
        Dim linea As New LineaPartidaBoletaSueldo(Integer.MinValue)
        linea.padre = id

        Dim aso As New AsociacionGeneral

        'Insertando ingresos
        If total_percepciones() <> 0 Then
            ' Each earnings group is debited to its own account, and a group with a zero total
            ' adds no line. The whole block is skipped when total earnings are zero.
            insertarDebe(linea, aso.sueldos, LineaBoletaSueldo.Subtotales.Percepciones, LineaBoletaSueldo.Grupos.Sueldo)
            insertarDebe(linea, aso.bonificaciones, LineaBoletaSueldo.Subtotales.Percepciones, LineaBoletaSueldo.Grupos.Bonificacion)
            insertarDebe(linea, aso.comisiones, LineaBoletaSueldo.Subtotales.Percepciones, LineaBoletaSueldo.Grupos.Comisiones)
            insertarDebe(linea, aso.horas_extra, LineaBoletaSueldo.Subtotales.Percepciones, LineaBoletaSueldo.Grupos.HorasExtra)
            insertarDebe(linea, aso.horas_dobles, LineaBoletaSueldo.Subtotales.Percepciones, LineaBoletaSueldo.Grupos.HorasDobles)
            insertarDebe(linea, aso.aguinaldo, LineaBoletaSueldo.Subtotales.Percepciones, LineaBoletaSueldo.Grupos.Aguinaldo)
            insertarDebe(linea, aso.bono14, LineaBoletaSueldo.Subtotales.Percepciones, LineaBoletaSueldo.Grupos.Bono14)
            insertarDebe(linea, aso.otros_ingresos, LineaBoletaSueldo.Subtotales.Percepciones, LineaBoletaSueldo.Grupos.OtrosIngresos)
        End If
        'Insertando descuentos de préstamos
        If total_cuotas_prestamos() <> 0 Then
            ' One credit to descuentos per linked installment, using column 2 (monto) of
            ' cuotasPagadas.
            For Each r As DataRow In cuotasPagadas.Rows
                insertar_linea(linea, aso.descuentos, 0, nz_decimal(r(2)))
            Next
        End If
        'Insertando el anticipo, descontado del total a pagar como las cuotas de préstamos
        If anticipo > 0 Then insertar_linea(linea, aso.descuentos, 0, ref_anticipo.monto)
        'Insertando deducciones
        If total_deducciones() <> 0 Then
            ' Deduction groups, and the withholding groups below, are credited to their own
            ' accounts. Each block is gated by its subtotal being non-zero.
            insertarHaber(linea, aso.descuentos, LineaBoletaSueldo.Subtotales.Deducciones, LineaBoletaSueldo.Grupos.Descuento)
            insertarHaber(linea, aso.otros_descuentos, LineaBoletaSueldo.Subtotales.Deducciones, LineaBoletaSueldo.Grupos.OtrosDescuentos)
        End If

        'Insertando retenciones
        If total_retenciones() <> 0 Then
            insertarHaber(linea, aso.igss, LineaBoletaSueldo.Subtotales.Retenciones, LineaBoletaSueldo.Grupos.IGSS)
            insertarHaber(linea, aso.isr, LineaBoletaSueldo.Subtotales.Retenciones, LineaBoletaSueldo.Grupos.ISR)
            insertarHaber(linea, aso.otras_retenciones, LineaBoletaSueldo.Subtotales.Retenciones, LineaBoletaSueldo.Grupos.OtrasRetenciones)
        End If

        'Insertando total a pagar
        insertar_linea(linea, aso.sueldos_por_pagar, 0, total_a_pagar)

        'POLIZAS DE IGSS PATRONAL
        'Gastos
        If total_gastos() <> 0 Then
            ' Each employer cost is debited by group and offset by a credit to its liability
            ' account. For example, IGSS patronal 100, IRTRA 10 and INTECAP 10 give three debits
            ' and one credit of 120 to cuotas_patronales_por_pagar. The net-pay credit just above
            ' runs unconditionally, so a zero net pay still writes a 0/0 line when that account is
            ' set.
            Dim total_cuotas_patronales As Decimal = 0D
            'Cuotas Patronales
            total_cuotas_patronales += insertarDebe(linea, aso.igss_patronal, LineaBoletaSueldo.Subtotales.Gastos, LineaBoletaSueldo.Grupos.IGSSPatronal)
            'Total a IRTRA
            total_cuotas_patronales += insertarDebe(linea, aso.irtra, LineaBoletaSueldo.Subtotales.Gastos, LineaBoletaSueldo.Grupos.IRTRA)
            'Total a Intecap
            total_cuotas_patronales += insertarDebe(linea, aso.intecap, LineaBoletaSueldo.Subtotales.Gastos, LineaBoletaSueldo.Grupos.INTECAP)
            If total_cuotas_patronales <> 0 Then _
                insertar_linea(linea, aso.cuotas_patronales_por_pagar, 0, total_cuotas_patronales)

            'POLIZAS DE PASIVO LABORAL
            Dim pasivo_laboral As Decimal = insertarDebe(linea, aso.pasivo_laboral, LineaBoletaSueldo.Subtotales.Gastos, LineaBoletaSueldo.Grupos.PasivoLaboral)

            ' Each provision pairs its expense debit with a credit of the same amount to its
            ' provision account. The credit is skipped when the debit total was zero.
            If pasivo_laboral <> 0 Then _
                insertar_linea(linea, aso.provision_pasivo_laboral, 0, pasivo_laboral)

            'POLIZAS DE AGUINALDOS
            Dim total_aguinaldo As Decimal = insertarDebe(linea, aso.provision_aguinaldo, LineaBoletaSueldo.Subtotales.Gastos, LineaBoletaSueldo.Grupos.ProvisionAguinaldo)

            If total_aguinaldo <> 0 Then
                insertar_linea(linea, aso.provisiones_aguinaldo, 0, total_aguinaldo)
            End If

            'POLIZAS DE BONOS 14
            Dim total_bono14 As Decimal = insertarDebe(linea, aso.provision_bono14, LineaBoletaSueldo.Subtotales.Gastos, LineaBoletaSueldo.Grupos.ProvisionBono14)

            If total_bono14 <> 0 Then
                insertar_linea(linea, aso.provisiones_bono14, 0, total_bono14)
            End If
        End If
    End Sub

#Region "Propiedades para el asociador en transacciones"
    ''' <summary>
    ''' Sum of every amount already associated with bank transactions. por_asociar subtracts it from
    ''' monto_pago, so 2000 minus 1500 leaves 500. Association works on monto_pago, while the
    ''' project split below uses monto.
    ''' </summary>
    ReadOnly Property asociado As Decimal Implements IAsociableConTransaccion.asociado
        Get
            Return nz_decimal(Query.scalar(String.Format( _
                "SELECT   SUM(monto) " & _
                  "FROM     transacciones_boletas_sueldos " & _
                  "WHERE    boleta_sueldo = {0} ", fix(id))))
        End Get
    End Property

    Public ReadOnly Property por_asociar As Decimal Implements IAsociableConTransaccion.por_asociar
        Get
            Return monto_pago - asociado
        End Get
    End Property

    Private ReadOnly Property titulo_asociacion As String Implements IAsociableConTransaccion.titulo
        Get
            ' Needs an employee: ref_contacto is Nothing when empleado is Integer.MinValue, and
            ' nombre_completo is read from it.
            Return String.Format("{0} {1} - {2}", titulo(False), ref_contacto.nombre_completo, concepto)
        End Get
    End Property

    ReadOnly Property tiene_transacciones As Boolean Implements IAsociableConTransaccion.tiene_transacciones
        Get
            ' The scalar is this slip's id when at least one association exists and empty
            ' otherwise; nz_boolean turns it into the flag.
            Return nz_boolean(Query.scalar(String.Format("SELECT boleta_sueldo FROM transacciones_boletas_sueldos WHERE boleta_sueldo = {0} LIMIT 1", id)))
        End Get
    End Property

    ReadOnly Property transacciones_asociadas As DataTable Implements IAsociableConTransaccion.transacciones_asociadas
        Get
            Return Query.tabla(String.Format(My.Resources.qry_transacciones_asociadas_boleta_sueldo, _
                                             fix(id)), _
                               "tabla")


        End Get

    End Property

    ReadOnly Property mensaje_transacciones_asociadas As String Implements IAsociableConTransaccion.mensaje_transacciones_asociadas
        Get
            'Aquí vamos a ir concatenando los mensajes del query
            Dim mensaje As String = String.Empty
            ' transacciones_asociadas is queried once for the loop. Each row adds column 0 and
            ' then column 1 as a dd/MM/yyyy date on its own line, and Date.Parse reads column 1 in
            ' the current culture.
            For Each r As DataRow In transacciones_asociadas.Rows
                Dim t As String = nz_string(r(0))
                Dim f As Date = Date.Parse(r(1))
                mensaje &= t & " (" & f.ToString("dd/MM/yyyy") & ")" & vbNewLine
            Next
            'retornamos los mensajes:
            Return mensaje
        End Get
    End Property

    ''' <summary>
    ''' The tipos_documento id under which asociar_con_transaccion knows this document (Nothing
    ''' where the kind has none and it is found by its name, IAsociableConTransaccion.tipodoc_nombre).
    ''' </summary>
    Private ReadOnly Property tipodoc_asociable As Integer? Implements IAsociableConTransaccion.tipodoc
        Get
            ' This implementation always yields a value, the slip's tipo_documento, and never
            ' Nothing.
            Return tipo_documento
        End Get
    End Property
#End Region

#End Region

    Public Overloads Function editar(id As Integer) As Gui.FormEdicion Implements IAsociableConTransaccion.editar
        ' Requires the BoletasSueldos task permission and throws otherwise. The form opens the
        ' slip given by the id argument, which hides this object's id.
        If Not Sesion.permitidos.tareaPermitida(Tarea.Tareas.BoletasSueldos) Then _
            Throw New Exception("No tiene permitido editar Boletas de Sueldo.")
        Return New Gui.EditarBoletaSueldo(id)
    End Function

    ReadOnly Property dolarizado As Boolean Implements IRepartibleEnProyectos.dolarizado
        Get
            Return False
        End Get

    End Property

    Public ReadOnly Property titulo() As String Implements IRepartibleEnProyectos.titulo
        Get
            Return titulo(False)
        End Get
    End Property

#Region "Proyectos"
    ReadOnly Property por_asignar_a_proyectos As Decimal Implements IRepartibleEnProyectos.por_asignar_a_proyectos
        Get
            ' Amount still to spread over projects, based on monto rather than monto_pago: monto
            ' 3000 with 2500 assigned leaves 500.
            Return monto - total_asignado_a_proyectos
        End Get
    End Property

    ReadOnly Property total_asignado_a_proyectos() As Decimal Implements IRepartibleEnProyectos.total_asignado_a_proyectos
        Get
            Return nz_decimal(Query.scalar("SELECT SUM(monto) FROM boletas_sueldos_proyectos WHERE boleta_sueldo = " & id))
        End Get
    End Property

    Public ReadOnly Property cantidad_lineas_proyectos() As Integer Implements IRepartibleEnProyectos.cantidad_lineas_proyectos
        Get
            Return nz_integer(Query.scalar("SELECT COUNT(id) FROM boletas_sueldos_proyectos WHERE boleta_sueldo =" & id))
        End Get
    End Property
    ReadOnly Property rubro_proyecto_default As Integer Implements IRepartibleEnProyectos.rubro_proyecto_default
        Get
            Return Sesion.parametros.rubro_boletas_sueldos
        End Get
    End Property

    ReadOnly Property mostrar_rubros As Boolean Implements IRepartibleEnProyectos.mostrar_rubros
        Get
            Return True
        End Get
    End Property
    ReadOnly Property validar_contra_total As Boolean Implements IRepartibleEnProyectos.validar_contra_total
        Get
            Return True
        End Get
    End Property

    Public Function nueva_linea() As ILineaRepartibleEnProyectos Implements IRepartibleEnProyectos.nueva_linea
        Return New BoletaSueldoProyecto(Integer.MinValue)
    End Function

    Public Function lineaProyecto(id_linea As Integer) As ILineaRepartibleEnProyectos
        Return New BoletaSueldoProyecto(id_linea)
    End Function

    Private Function linea_repartible(id_linea As Integer) As ILineaRepartibleEnProyectos Implements IRepartibleEnProyectos.linea
        Return lineaProyecto(id_linea)
    End Function

    Public Function lista_proyectos() As DataTable Implements IRepartibleEnProyectos.lineas
        Return Query.tabla(String.Format(My.Resources.qry_boletas_sueldos_proyectos, _
                                         id), "tabla")
    End Function

    Sub updateProyecto()
        ' Saves on a connection of its own instead of the shared c, and runs no dirty or
        ' closed-month check, unlike update.
        Using c As New NpgsqlConnection(DORSANIA.Dal.Pg.ConnString.ConString)
            c.Open()
            padmin.update(c)
            c.Close()
        End Using
    End Sub

    Private Sub update_repartible() Implements IRepartibleEnProyectos.update
        updateProyecto()
    End Sub
#End Region


    ''' <summary>
    ''' Crea la tabla con el reporte de nómina.
    ''' </summary>
    Public Shared Function reporteNomina(seleccion_categorias As List(Of String), del As Date, al As Date, seleccion_ids As List(Of Integer)) As DataTable
        ' With no categories the third placeholder stays empty. Otherwise it becomes a WHERE
        ' nomina IN (...) clause built from the selected names.
        If IsNothing(seleccion_categorias) OrElse seleccion_categorias.Count = 0 Then
            Return Dal.Pg.Query.tabla(String.Format( _
                My.Resources.qry_nomina, fix(del), fix(al), ""), _
                "tabla")
        Else
            Dim categorias As String = build_criterio("WHERE nomina IN (", seleccion_categorias, ")", True)
            Return Dal.Pg.Query.tabla(String.Format( _
                My.Resources.qry_nomina, fix(del), fix(al), categorias), _
                "tabla")
        End If
    End Function

    Public Shared Function categorias() As DataTable
        ' Lists each distinct non-null nomina value, sorted.
        Return DORSANIA.Dal.Pg.Query.tabla("SELECT DISTINCT nomina AS id FROM boletas_sueldos WHERE nomina IS NOT NULL ORDER BY nomina", "tabla")
    End Function

    Public Shared Function reporteLibroSalarios(seleccion_categorias As List(Of String), del As Date, al As Date, seleccion_ids As List(Of Integer)) As DataTable
        ' Rows come from the database function libro_salarios for the del to al range.
        Return Dal.Pg.Query.tabla(String.Format("SELECT * FROM libro_salarios({0}, {1})", fix(del), fix(al)), "tabla")
    End Function

    Public Shared Function reporteEstadoProvisiones(seleccion_categorias As List(Of String), del As Date, al As Date, seleccion_ids As List(Of Integer)) As DataTable
        Return Dal.Pg.Query.tabla(String.Format("SELECT * FROM estado_provisiones_prestaciones({0}, {1})", _
                                                fix(del), _
                                                fix(al)), "tabla")
    End Function

    Public Shared Function reportePorPagar(seleccion_categorias As List(Of String), del As Date, al As Date, seleccion_ids As List(Of Integer)) As DataTable
        ' Only the al date reaches the pending-pay query, as its cut-off.
        Return Dal.Pg.Query.tabla(String.Format(My.Resources.qry_sueldos_por_pagar, fix(al)), "tabla")
    End Function
#Region "Propiedades generadas del objeto"
    ''' <summary>
    ''' The setters below follow the same pattern as those above: the value goes into padmin under
    ''' its column name and then into the field, so both loading and editing write to padmin.
    ''' </summary>
    <Prop("anulado", "bool", False, False)>
    Property anulado As Boolean
        Get
            Return _anulado
        End Get
        Set(value As Boolean)
            padmin("anulado") = value
            _anulado = value
        End Set
    End Property
    Private _anulado As Boolean

    <Prop("apertura", "bool", False, False)>
    Property apertura As Boolean
        Get
            Return _apertura
        End Get
        Set(value As Boolean)
            padmin("apertura") = value
            _apertura = value
        End Set
    End Property
    Private _apertura As Boolean

    <Prop("concepto", "varchar", False, False)>
    Property concepto As String
        Get
            Return _concepto
        End Get
        Set(value As String)
            padmin("concepto") = value
            _concepto = value
        End Set
    End Property
    Private _concepto As String

    <Prop("contrato", "int4", False, False)>
    Property contrato As Integer
        Get
            Return _contrato
        End Get
        Set(value As Integer)
            padmin("contrato") = value
            _contrato = value
        End Set
    End Property
    Private _contrato As Integer

    <Prop("dias_trabajados", "int4", False, False)>
    Property dias_trabajados As Integer
        Get
            Return _dias_trabajados
        End Get
        Set(value As Integer)
            padmin("dias_trabajados") = value
            _dias_trabajados = value
        End Set
    End Property
    Private _dias_trabajados As Integer

    <Prop("dias_vacaciones", "int4", False, False)>
    Property dias_vacaciones As Integer
        Get
            Return _dias_vacaciones
        End Get
        Set(value As Integer)
            padmin("dias_vacaciones") = value
            _dias_vacaciones = value
        End Set
    End Property
    Private _dias_vacaciones As Integer

    <Prop("empleado", "int4", False, False)>
    Property empleado As Integer
        Get
            Return _empleado
        End Get
        Set(value As Integer)
            padmin("empleado") = value
            _empleado = value
        End Set
    End Property
    Private _empleado As Integer

    <Prop("escenario", "varchar", False, False)>
    Property escenario As String
        Get
            Return _escenario
        End Get
        Set(value As String)
            padmin("escenario") = value
            _escenario = value
        End Set
    End Property
    Private _escenario As String

    <Prop("fecha_operacion", "date", False, False)>
    Property fecha_operacion As Date
        Get
            Return _fecha_operacion
        End Get
        Set(value As Date)
            padmin("fecha_operacion") = value
            _fecha_operacion = value
        End Set
    End Property
    Private _fecha_operacion As Date

    <Prop("fiscal", "bool", False, False)>
    Property fiscal As Boolean
        Get
            Return _fiscal
        End Get
        Set(value As Boolean)
            padmin("fiscal") = value
            _fiscal = value
        End Set
    End Property
    Private _fiscal As Boolean

    <Prop("horas_dobles", "numeric", False, False)>
    Property horas_dobles As Decimal
        Get
            Return _horas_dobles
        End Get
        Set(value As Decimal)
            padmin("horas_dobles") = value
            _horas_dobles = value
        End Set
    End Property
    Private _horas_dobles As Decimal

    <Prop("horas_extra", "numeric", False, False)>
    Property horas_extra As Decimal
        Get
            Return _horas_extra
        End Get
        Set(value As Decimal)
            padmin("horas_extra") = value
            _horas_extra = value
        End Set
    End Property
    Private _horas_extra As Decimal

    <Prop("horas_ordinarias", "numeric", False, False)>
    Property horas_ordinarias As Decimal
        Get
            Return _horas_ordinarias
        End Get
        Set(value As Decimal)
            padmin("horas_ordinarias") = value
            _horas_ordinarias = value
        End Set
    End Property
    Private _horas_ordinarias As Decimal

    <Prop("monto_pago", "numeric", False, False)>
    Property monto_pago As Decimal
        Get
            Return _monto_pago
        End Get
        Set(value As Decimal)
            padmin("monto_pago") = value
            _monto_pago = value
        End Set
    End Property
    Private _monto_pago As Decimal

    <Prop("nombre", "varchar", False, False)>
    Property nombre As String
        Get
            Return _nombre
        End Get
        Set(value As String)
            padmin("nombre") = value
            _nombre = value
        End Set
    End Property
    Private _nombre As String

    <Prop("nomina", "varchar", False, False)>
    Property nomina As String
        Get
            Return _nomina
        End Get
        Set(value As String)
            padmin("nomina") = value
            _nomina = value
        End Set
    End Property
    Private _nomina As String

    <Prop("pago_desde", "date", False, False)>
    Property pago_desde As Date
        Get
            Return _pago_desde
        End Get
        Set(value As Date)
            padmin("pago_desde") = value
            _pago_desde = value
        End Set
    End Property
    Private _pago_desde As Date

    <Prop("serie", "varchar", False, False)>
    Property serie As String
        Get
            Return _serie
        End Get
        Set(value As String)
            padmin("serie") = value
            _serie = value
        End Set
    End Property
    Private _serie As String

    <Prop("tipo_documento", "int4", False, False)>
    Property tipo_documento As Integer
        Get
            Return _tipo_documento
        End Get
        Set(value As Integer)
            padmin("tipo_documento") = value
            _tipo_documento = value
        End Set
    End Property
    Private _tipo_documento As Integer

    <Prop("usuario", "varchar", False, False)>
    Property usuario As String
        Get
            Return _usuario
        End Get
        Set(value As String)
            padmin("usuario") = value
            _usuario = value
        End Set
    End Property
    Private _usuario As String




#End Region

#Region "Constructores"
#Region "New"


    Public Sub New(Optional id As Integer = Integer.MinValue)

        ' padmin is created before anything else because every setter writes to it.
        ' Integer.MinValue gives an empty, unsaved slip without touching the database.
        padmin = New PropAdmin(Me, "boletas_sueldos", "public")

        If id = Integer.MinValue Then Return

        Try
            c.Open()
            ' The requested id is stored in padmin before cargar reads the row on the shared
            ' connection c, which Finally closes even when loading fails.
            Me.id = id
            padmin.cargar(c)

            ' Copies every loaded column back through the setters, which write padmin again; the
            ' id is set once more from the loaded row.
            Me.anticipo = Convert.ToInt32(padmin("anticipo"))
            Me.anulado = Convert.ToBoolean(padmin("anulado"))
            Me.apertura = Convert.ToBoolean(padmin("apertura"))
            Me.concepto = Convert.ToString(padmin("concepto"))
            Me.contrato = Convert.ToInt32(padmin("contrato"))
            Me.dias_trabajados = Convert.ToInt32(padmin("dias_trabajados"))
            Me.dias_vacaciones = Convert.ToInt32(padmin("dias_vacaciones"))
            Me.empleado = Convert.ToInt32(padmin("empleado"))
            Me.escenario = Convert.ToString(padmin("escenario"))
            Me.fecha_contable = Convert.ToDateTime(padmin("fecha_contable"))
            Me.fecha_emision = Convert.ToDateTime(padmin("fecha_emision"))
            Me.fecha_operacion = Convert.ToDateTime(padmin("fecha_operacion"))
            Me.fiscal = Convert.ToBoolean(padmin("fiscal"))
            Me.horas_dobles = Convert.ToDecimal(padmin("horas_dobles"))
            Me.horas_extra = Convert.ToDecimal(padmin("horas_extra"))
            Me.horas_ordinarias = Convert.ToDecimal(padmin("horas_ordinarias"))
            Me.id = Convert.ToInt32(padmin("id"))
            Me.monto = Convert.ToDecimal(padmin("monto"))
            Me.monto_pago = Convert.ToDecimal(padmin("monto_pago"))
            Me.nombre = Convert.ToString(padmin("nombre"))
            Me.nomina = Convert.ToString(padmin("nomina"))
            Me.numero = Convert.ToString(padmin("numero"))
            Me.pago_desde = Convert.ToDateTime(padmin("pago_desde"))
            Me.hasta = Convert.ToDateTime(padmin("hasta"))
            Me.rubro = Convert.ToInt32(padmin("rubro"))
            Me.serie = Convert.ToString(padmin("serie"))
            Me.tipo_documento = Convert.ToInt32(padmin("tipo_documento"))
            Me.usuario = Convert.ToString(padmin("usuario"))

            ' Clears the marks left by the setters above, so the loading assignments don't count
            ' as changes. The anticipo setter relies on this to record anticipo_anterior on its
            ' first real change.
            padmin.reset_modificado()
        Finally
            c.Close()
        End Try

    End Sub
#End Region
#End Region


End Class
#Region "Namespace"
#End Region
