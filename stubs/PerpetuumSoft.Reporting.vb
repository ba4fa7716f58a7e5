' STAND-IN for the PerpetuumSoft reporting engine (PerpetuumSoft.Reporting.*), a commercial renderer
' that can't be had here. It keeps only the members DORSANIA calls. It does not interpret layout
' templates (DocumentStream, formatos rows, .rst files): they are kept as data. Preparing a report
' raises GetReportParameter (every parameter asked for exists), lays the parameters and the data
' sources the program handed to the ReportManager out as plain text pages, and raises
' RenderCompleted; PreviewForm shows those pages, prints them, and PdfExportFilter writes them as a
' simple PDF. A data row with a "hyperlink" column is a link: double-clicking its line in the
' preview raises HyperlinkClick with that text.

Namespace PerpetuumSoft.Reporting.DOM
    ''' <summary>A report parameter: the code sets Value while GetReportParameter is raised.</summary>
    Public Class Parameter
        Public Property Name As String
        Public Property Value As Object

        Public Sub New(name As String)
            Me.Name = name
        End Sub
    End Class

    ''' <summary>The parameters of a report, by name. A name asked for that isn't there is added.</summary>
    Public Class ParameterCollection
        Implements IEnumerable(Of Parameter)
        Private ReadOnly lista As New List(Of Parameter)

        Default Public ReadOnly Property Item(name As String) As Parameter
            Get
                Dim p = lista.Find(Function(x) String.Equals(x.Name, name, StringComparison.OrdinalIgnoreCase))
                If p Is Nothing Then
                    p = New Parameter(name)
                    lista.Add(p)
                End If
                Return p
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return lista.Count
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator(Of Parameter) Implements IEnumerable(Of Parameter).GetEnumerator
            Return lista.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return lista.GetEnumerator()
        End Function
    End Class

    ''' <summary>A rendered report: a title and its text, split into pages.</summary>
    Public Class Document
        Public Const LineasPorPagina As Integer = 60
        Public Property Title As String
        Public ReadOnly Property Lines As New List(Of String)
        ''' <summary>The link of a line, by its index in Lines.</summary>
        Public ReadOnly Property Links As New Dictionary(Of Integer, String)

        Public Function Pages() As List(Of List(Of String))
            Dim paginas As New List(Of List(Of String))
            For i = 0 To Math.Max(Lines.Count - 1, 0) Step LineasPorPagina
                paginas.Add(Lines.Skip(i).Take(LineasPorPagina).ToList())
            Next
            Return paginas
        End Function

        Public Overrides Function ToString() As String
            Return String.Join(Environment.NewLine, Lines)
        End Function
    End Class
End Namespace

Namespace PerpetuumSoft.Reporting.Rendering
    ''' <summary>Base type of report scripts; the program only names it.</summary>
    Public Class ReportScriptBase
    End Class
End Namespace

Namespace PerpetuumSoft.Reporting.Components
    Public Interface IReportSource
        ReadOnly Property Document As DOM.Document
        Sub Prepare()
    End Interface

    ''' <summary>Named data sources (DataTable, DataSet, DataView, lists or single values).</summary>
    Public Class ObjectPointerCollection
        Private ReadOnly nombres As New List(Of String)
        Private ReadOnly valores As New List(Of Object)

        Public Sub New()
        End Sub

        Public Sub New(names As String(), values As Object())
            For i = 0 To names.Length - 1
                Add(names(i), values(i))
            Next
        End Sub

        Default Public Property Item(name As String) As Object
            Get
                Dim i = indice(name)
                Return If(i < 0, Nothing, valores(i))
            End Get
            Set(value As Object)
                Dim i = indice(name)
                If i < 0 Then
                    Add(name, value)
                Else
                    valores(i) = value
                End If
            End Set
        End Property

        Public Sub Add(name As String, value As Object)
            nombres.Add(name)
            valores.Add(value)
        End Sub

        Public Sub Clear()
            nombres.Clear()
            valores.Clear()
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return nombres.Count
            End Get
        End Property

        Public Function Names() As List(Of String)
            Return New List(Of String)(nombres)
        End Function

        Private Function indice(name As String) As Integer
            Return nombres.FindIndex(Function(n) String.Equals(n, name, StringComparison.OrdinalIgnoreCase))
        End Function
    End Class

    Public Class GetReportParameterEventArgs
        Inherits EventArgs
        Public ReadOnly Property Parameters As DOM.ParameterCollection

        Public Sub New(parameters As DOM.ParameterCollection)
            Me.Parameters = parameters
        End Sub
    End Class

    Public Class HyperlinkEventArgs
        Inherits EventArgs
        Public Property Hyperlink As String
        Public Property Handled As Boolean

        Public Sub New(hyperlink As String)
            Me.Hyperlink = hyperlink
        End Sub
    End Class

    Public Delegate Sub GetReportParameterEventHandler(sender As Object, e As GetReportParameterEventArgs)
    Public Delegate Sub HyperlinkEventHandler(sender As Object, e As HyperlinkEventArgs)

    ''' <summary>
    ''' A report of a ReportManager. Prepare renders it: GetReportParameter, then the text of the
    ''' parameters and of the manager's data sources, then RenderCompleted.
    ''' </summary>
    Public Class ReportSlot
        Inherits Component
        Implements IReportSource

        Public Property ReportName As String = ""
        Public Property Manager As ReportManager
        Private _document As DOM.Document

        Public Event RenderCompleted As EventHandler
        Public Event GetReportParameter As GetReportParameterEventHandler
        Public Event HyperlinkClick As HyperlinkEventHandler

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub

        Public ReadOnly Property Document As DOM.Document Implements IReportSource.Document
            Get
                Return _document
            End Get
        End Property

        Public Sub Prepare() Implements IReportSource.Prepare
            RenderDocument()
            RaiseEvent RenderCompleted(Me, EventArgs.Empty)
        End Sub

        Public Function RenderDocument() As DOM.Document
            Dim parametros As New DOM.ParameterCollection
            RaiseEvent GetReportParameter(Me, New GetReportParameterEventArgs(parametros))
            Dim d As New DOM.Document With {.Title = If(String.IsNullOrEmpty(ReportName), Site?.Name, ReportName)}
            If Not String.IsNullOrEmpty(d.Title) Then
                d.Lines.Add(d.Title)
                d.Lines.Add(New String("="c, d.Title.Length))
            End If
            For Each p In parametros
                d.Lines.Add(String.Format("{0}: {1}", p.Name, Texto.valor(p.Value)))
            Next
            If Manager IsNot Nothing Then
                For Each nombre In Manager.DataSources.Names()
                    d.Lines.Add("")
                    Texto.agregar(d, nombre, Manager.DataSources(nombre))
                Next
            End If
            _document = d
            Return d
        End Function

        ''' <summary>Raised by the preview when a link is followed.</summary>
        Public Function OnHyperlinkClick(hyperlink As String) As Boolean
            Dim e As New HyperlinkEventArgs(hyperlink)
            RaiseEvent HyperlinkClick(Me, e)
            Return e.Handled
        End Function
    End Class

    ''' <summary>A report whose layout text is held in DocumentStream (kept, not interpreted).</summary>
    Public Class InlineReportSlot
        Inherits ReportSlot
        Public Property DocumentStream As String
        Public Property ReportScriptType As Type
        Public Property StyleSheet As Object

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            MyBase.New(container)
        End Sub
    End Class

    ''' <summary>A report whose layout is a file (kept, not interpreted).</summary>
    Public Class FileReportSlot
        Inherits ReportSlot
        Public Property FilePath As String

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            MyBase.New(container)
        End Sub
    End Class

    Public Class ReportSlotCollection
        Inherits ObjectModel.Collection(Of ReportSlot)
        Private ReadOnly manager As ReportManager

        Public Sub New(manager As ReportManager)
            Me.manager = manager
        End Sub

        Public Sub AddRange(slots As ReportSlot())
            For Each s In slots
                Add(s)
            Next
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As ReportSlot)
            item.Manager = manager
            MyBase.InsertItem(index, item)
        End Sub

        Protected Overrides Sub SetItem(index As Integer, item As ReportSlot)
            item.Manager = manager
            MyBase.SetItem(index, item)
        End Sub
    End Class

    ''' <summary>Holds the reports and the data sources they are laid out from.</summary>
    Public Class ReportManager
        Inherits Component
        Public Property OwnerForm As Form
        ''' <summary>The maker's registration key: kept, never checked.</summary>
        Public Property StringRegKey As String
        Public Property DataSources As New ObjectPointerCollection
        Public ReadOnly Property Reports As ReportSlotCollection

        Public Sub New()
            Reports = New ReportSlotCollection(Me)
        End Sub

        Public Sub New(container As IContainer)
            Me.New()
            container.Add(Me)
        End Sub
    End Class

    ''' <summary>Lays values, tables and lists out as lines of text.</summary>
    Friend Module Texto
        Private Const AnchoMaximo As Integer = 28

        Function valor(v As Object) As String
            If v Is Nothing OrElse IsDBNull(v) Then Return ""
            If TypeOf v Is Date Then
                Dim f = DirectCast(v, Date)
                Return If(f.TimeOfDay = TimeSpan.Zero, f.ToString("dd/MM/yyyy"), f.ToString("dd/MM/yyyy HH:mm"))
            End If
            If TypeOf v Is Decimal OrElse TypeOf v Is Double OrElse TypeOf v Is Single Then Return CDec(v).ToString("#,##0.00##")
            Return v.ToString()
        End Function

        Sub agregar(d As DOM.Document, nombre As String, fuente As Object)
            If TypeOf fuente Is DataSet Then
                For Each t As DataTable In DirectCast(fuente, DataSet).Tables
                    agregar(d, nombre & "." & t.TableName, t)
                Next
                Return
            End If
            d.Lines.Add(nombre)
            If TypeOf fuente Is DataTable Then
                tabla(d, DirectCast(fuente, DataTable).DefaultView)
            ElseIf TypeOf fuente Is DataView Then
                tabla(d, DirectCast(fuente, DataView))
            ElseIf TypeOf fuente Is String OrElse Not TypeOf fuente Is IEnumerable Then
                d.Lines.Add(valor(fuente))
            Else
                objetos(d.Lines, DirectCast(fuente, IEnumerable))
            End If
        End Sub

        Private Sub tabla(d As DOM.Document, vista As DataView)
            Dim columnas = vista.Table.Columns.Cast(Of DataColumn)().Select(Function(c) c.ColumnName).ToList()
            Dim filas = vista.Cast(Of DataRowView)().Select(Function(r) columnas.Select(Function(c) valor(r(c))).ToList()).ToList()
            Dim enlace = columnas.FindIndex(Function(c) String.Equals(c, "hyperlink", StringComparison.OrdinalIgnoreCase))
            ' The rows follow the header and its rule.
            Dim primera = d.Lines.Count + 2
            cuadricula(d.Lines, columnas, filas)
            If enlace < 0 Then Return
            For i = 0 To filas.Count - 1
                If filas(i)(enlace) <> "" Then d.Links(primera + i) = filas(i)(enlace)
            Next
        End Sub

        Private Sub objetos(lineas As List(Of String), lista As IEnumerable)
            Dim columnas As List(Of String) = Nothing
            Dim props As Reflection.PropertyInfo() = Nothing
            Dim filas As New List(Of List(Of String))
            For Each o In lista
                If o Is Nothing Then Continue For
                If props Is Nothing Then
                    props = o.GetType().GetProperties().Where(Function(p) p.GetIndexParameters().Length = 0).ToArray()
                    columnas = props.Select(Function(p) p.Name).ToList()
                End If
                If props.Length = 0 Then
                    filas.Add(New List(Of String) From {valor(o)})
                Else
                    Dim fila As New List(Of String)
                    For Each p In props
                        Try
                            fila.Add(valor(p.GetValue(o, Nothing)))
                        Catch ex As Exception
                            fila.Add("")
                        End Try
                    Next
                    filas.Add(fila)
                End If
            Next
            If columnas Is Nothing OrElse columnas.Count = 0 Then columnas = New List(Of String) From {""}
            cuadricula(lineas, columnas, filas)
        End Sub

        Private Sub cuadricula(lineas As List(Of String), columnas As List(Of String), filas As List(Of List(Of String)))
            Dim anchos = columnas.Select(Function(c, i) Math.Min(AnchoMaximo, Math.Max(c.Length, filas.Select(Function(f) If(i < f.Count, f(i).Length, 0)).DefaultIfEmpty(0).Max()))).ToList()
            Dim linea = Function(celdas As List(Of String)) String.Join(" | ", celdas.Select(Function(c, i) ajustar(c, anchos(i))))
            lineas.Add(linea(columnas))
            lineas.Add(String.Join("-+-", anchos.Select(Function(a) New String("-"c, a))))
            For Each f In filas
                lineas.Add(linea(f))
            Next
            lineas.Add(String.Format("({0} filas)", filas.Count))
        End Sub

        Private Function ajustar(texto As String, ancho As Integer) As String
            texto = texto.Replace(vbCr, " ").Replace(vbLf, " ").Replace(vbTab, " ")
            Return If(texto.Length > ancho, texto.Substring(0, ancho), texto.PadRight(ancho))
        End Function
    End Module
End Namespace

Namespace PerpetuumSoft.Reporting.Export
    Public MustInherit Class ExportFilter
        ''' <summary>Writes the document to the file; showDialog asks for the file name first.</summary>
        Public MustOverride Sub Export(document As DOM.Document, fileName As String, showDialog As Boolean)
    End Class
End Namespace

Namespace PerpetuumSoft.Reporting.Export.Pdf
    ''' <summary>Writes the pages of a document as a plain PDF (Courier, one page per page).</summary>
    Public Class PdfExportFilter
        Inherits ExportFilter

        Public Overrides Sub Export(document As DOM.Document, fileName As String, showDialog As Boolean)
            If document Is Nothing Then Throw New ArgumentNullException(NameOf(document))
            If showDialog Then
                Using d As New SaveFileDialog With {.Filter = "PDF (*.pdf)|*.pdf", .FileName = fileName}
                    If d.ShowDialog() <> DialogResult.OK Then Return
                    fileName = d.FileName
                End Using
            End If
            Dim carpeta = Path.GetDirectoryName(Path.GetFullPath(fileName))
            If Not Directory.Exists(carpeta) Then Directory.CreateDirectory(carpeta)
            File.WriteAllBytes(fileName, crear(document.Pages()))
        End Sub

        Private Shared Function crear(paginas As List(Of List(Of String))) As Byte()
            Dim latin = Encoding.GetEncoding(28591)
            Dim objetos As New List(Of String)
            ' 1 catalog, 2 page tree, 3 font, then a page and its content per page.
            Dim hijos = String.Join(" ", paginas.Select(Function(p, i) (4 + 2 * i) & " 0 R"))
            objetos.Add("<< /Type /Catalog /Pages 2 0 R >>")
            objetos.Add(String.Format("<< /Type /Pages /Kids [{0}] /Count {1} >>", hijos, paginas.Count))
            objetos.Add("<< /Type /Font /Subtype /Type1 /BaseFont /Courier /Encoding /WinAnsiEncoding >>")
            For i = 0 To paginas.Count - 1
                Dim s As New StringBuilder("BT /F1 8 Tf 10 TL 30 812 Td" & vbLf)
                For Each l In paginas(i)
                    s.Append("(").Append(l.Replace("\", "\\").Replace("(", "\(").Replace(")", "\)")).Append(") '").Append(vbLf)
                Next
                s.Append("ET")
                objetos.Add(String.Format("<< /Type /Page /Parent 2 0 R /MediaBox [0 0 595 842] /Resources << /Font << /F1 3 0 R >> >> /Contents {0} 0 R >>", 5 + 2 * i))
                objetos.Add(String.Format("<< /Length {0} >>" & vbLf & "stream" & vbLf & "{1}" & vbLf & "endstream", latin.GetByteCount(s.ToString()), s))
            Next
            Using m As New MemoryStream
                Dim escribir = Sub(t As String)
                                   Dim b = latin.GetBytes(t)
                                   m.Write(b, 0, b.Length)
                               End Sub
                escribir("%PDF-1.4" & vbLf)
                Dim posiciones As New List(Of Long)
                For i = 0 To objetos.Count - 1
                    posiciones.Add(m.Position)
                    escribir(String.Format("{0} 0 obj" & vbLf & "{1}" & vbLf & "endobj" & vbLf, i + 1, objetos(i)))
                Next
                Dim xref = m.Position
                escribir(String.Format("xref" & vbLf & "0 {0}" & vbLf & "0000000000 65535 f " & vbLf, objetos.Count + 1))
                For Each p In posiciones
                    escribir(p.ToString("0000000000") & " 00000 n " & vbLf)
                Next
                escribir(String.Format("trailer" & vbLf & "<< /Size {0} /Root 1 0 R >>" & vbLf & "startxref" & vbLf & "{1}" & vbLf & "%%EOF" & vbLf, objetos.Count + 1, xref))
                Return m.ToArray()
            End Using
        End Function
    End Class
End Namespace

Namespace PerpetuumSoft.Reporting.Windows.Forms
    Public Class ExecutingEventArgs
        Inherits EventArgs
        Public Property Handled As Boolean
    End Class

    ''' <summary>A command of the viewer; Executing lets the program replace what it does.</summary>
    Public Class Action
        Public Delegate Sub ExecutingEventHandler(sender As Object, e As ExecutingEventArgs)
        Public Event Executing As ExecutingEventHandler
        Public ReadOnly Property Name As String
        Private ReadOnly hacer As System.Action

        Public Sub New(name As String, hacer As System.Action)
            Me.Name = name
            Me.hacer = hacer
        End Sub

        Public Sub ExecuteAction()
            Dim e As New ExecutingEventArgs
            RaiseEvent Executing(Me, e)
            If Not e.Handled AndAlso hacer IsNot Nothing Then hacer()
        End Sub
    End Class

    Public Class ActionCollection
        Private ReadOnly acciones As New Dictionary(Of String, Action)(StringComparer.OrdinalIgnoreCase)

        Default Public ReadOnly Property Item(name As String) As Action
            Get
                Dim a As Action = Nothing
                If Not acciones.TryGetValue(name, a) Then
                    a = New Action(name, Nothing)
                    acciones.Add(name, a)
                End If
                Return a
            End Get
        End Property

        Friend Sub Add(a As Action)
            acciones(a.Name) = a
        End Sub
    End Class

    ''' <summary>Shows the pages of a report source and runs its commands (print, export).</summary>
    Public Class ReportViewer
        Inherits UserControl
        Public Property Source As Components.IReportSource
        Public Property ShowExport As Boolean = True
        ''' <summary>
        ''' Of the Show flags, only ShowExport is ever read, by RefreshReport. ShowOpen,
        ''' ShowRefresh, ShowSave and ShowDesigner are stored but change nothing in this stub,
        ''' unlike the PerpetuumSoft viewer, where they show or hide toolbar buttons.
        ''' </summary>
        Public Property ShowOpen As Boolean = True
        Public Property ShowRefresh As Boolean = True
        Public Property ShowSave As Boolean = True
        Public Property ShowDesigner As Boolean = True
        Public ReadOnly Property Actions As New ActionCollection
        ''' <summary>
        ''' The report is shown as monospaced text in a read-only text box, not drawn as graphic
        ''' pages as the PerpetuumSoft viewer does. Paging is only the dash line that RefreshReport
        ''' inserts every LineasPorPagina lines.
        ''' </summary>
        Private ReadOnly texto As New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both,
            .WordWrap = False, .Dock = DockStyle.Fill, .Font = New Font(FontFamily.GenericMonospace, 9)}
        Private WithEvents barra As New ToolStrip With {.Dock = DockStyle.Top}
        Private unaPagina As Boolean
        ''' <summary>The document line shown on each line of the text box (-1 between pages).</summary>
        Private ReadOnly lineasMostradas As New List(Of Integer)

        Public Sub New()
            Controls.Add(texto)
            Controls.Add(barra)
            AddHandler texto.DoubleClick, AddressOf seguirEnlace
            Actions.Add(New Action("Print", AddressOf PrintReport))
            Actions.Add(New Action("Export", AddressOf exportar))
            Actions.Add(New Action("SinglePage", Sub() unaPagina = True))
            barra.Items.Add("Imprimir", Nothing, Sub() Actions("Print").ExecuteAction())
            barra.Items.Add("Exportar", Nothing, Sub() Actions("Export").ExecuteAction()).Name = "Exportar"
        End Sub

        Public ReadOnly Property Document As DOM.Document
            Get
                If Source Is Nothing Then Return Nothing
                If Source.Document Is Nothing AndAlso TypeOf Source Is Components.ReportSlot Then
                    DirectCast(Source, Components.ReportSlot).RenderDocument()
                End If
                Return Source.Document
            End Get
        End Property

        ''' <summary>The text shown: the pages one after another, a form feed line between them.</summary>
        Public Sub RefreshReport()
            barra.Items("Exportar").Visible = ShowExport
            Dim d = Document
            lineasMostradas.Clear()
            If d Is Nothing Then
                texto.Text = ""
                Return
            End If
            Dim salida As New List(Of String)
            For i = 0 To d.Lines.Count - 1
                If i > 0 AndAlso i Mod DOM.Document.LineasPorPagina = 0 Then
                    salida.Add(New String("-"c, 20))
                    lineasMostradas.Add(-1)
                End If
                salida.Add(d.Lines(i))
                lineasMostradas.Add(i)
            Next
            texto.Text = String.Join(Environment.NewLine, salida)
        End Sub

        ''' <summary>Raises the source's HyperlinkClick with the link of the line double-clicked.</summary>
        Private Sub seguirEnlace(sender As Object, e As EventArgs)
            ' Counted from the text: Mono's GetLineFromCharIndex does not number lines from 0.
            Dim fila = texto.Text.Substring(0, Math.Min(texto.SelectionStart, texto.Text.Length)).Count(Function(c) c = ControlChars.Lf)
            Dim enlace As String = Nothing
            If fila < 0 OrElse fila >= lineasMostradas.Count OrElse Document Is Nothing Then Return
            If Document.Links.TryGetValue(lineasMostradas(fila), enlace) AndAlso TypeOf Source Is Components.ReportSlot Then
                DirectCast(Source, Components.ReportSlot).OnHyperlinkClick(enlace)
            End If
        End Sub

        ''' <summary>Prints the pages on the default printer; without a printer nothing is printed.</summary>
        Public Sub PrintReport()
            Dim d = Document
            If d Is Nothing OrElse Drawing.Printing.PrinterSettings.InstalledPrinters.Count = 0 Then Return
            Dim paginas = d.Pages()
            Dim actual = 0
            Using pd As New Drawing.Printing.PrintDocument With {.DocumentName = d.Title}
                AddHandler pd.PrintPage, Sub(s, e)
                                             Using f As New Font(FontFamily.GenericMonospace, 8)
                                                 e.Graphics.DrawString(String.Join(Environment.NewLine, paginas(actual)), f, Brushes.Black, e.MarginBounds.Location)
                                             End Using
                                             actual += 1
                                             e.HasMorePages = actual < paginas.Count
                                         End Sub
                pd.Print()
            End Using
        End Sub

        Private Sub exportar()
            Dim d = Document
            If d Is Nothing Then Return
            Using s As New SaveFileDialog With {.Filter = "PDF (*.pdf)|*.pdf", .FileName = If(d.Title, "reporte") & ".pdf"}
                If s.ShowDialog(Me) = DialogResult.OK Then
                    Call New Export.Pdf.PdfExportFilter().Export(d, s.FileName, False)
                End If
            End Using
        End Sub

        Protected Overrides Sub OnVisibleChanged(e As EventArgs)
            MyBase.OnVisibleChanged(e)
            If Visible Then RefreshReport()
        End Sub
    End Class
End Namespace

Namespace PerpetuumSoft.Reporting.View
    ''' <summary>A window with a ReportViewer on the given report source.</summary>
    Public Class PreviewForm
        Inherits Form
        Public ReadOnly Property ReportViewer As New Windows.Forms.ReportViewer With {.Dock = DockStyle.Fill}

        Public Sub New()
            Text = "Vista previa"
            Size = New Size(900, 700)
            Controls.Add(ReportViewer)
        End Sub

        Public Sub New(source As Components.IReportSource)
            Me.New()
            ReportViewer.Source = source
            If TypeOf source Is Components.ReportSlot AndAlso Not String.IsNullOrEmpty(DirectCast(source, Components.ReportSlot).ReportName) Then
                Text = DirectCast(source, Components.ReportSlot).ReportName
            End If
        End Sub

        Protected Overrides Sub OnLoad(e As EventArgs)
            MyBase.OnLoad(e)
            ReportViewer.RefreshReport()
        End Sub
    End Class
End Namespace
