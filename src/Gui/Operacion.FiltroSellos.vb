' Keeps the first entry of the seal filter list exclusive of the others. Rebuilds the document
' grid's row filter whenever an entry is checked or unchecked. The handler defers its work with
' BeginInvoke so the checked set already includes the change. It then joins the document type,
' search text, batch and seal conditions with AND into the DataView behind binding_source.
Imports Newtonsoft.Json.Linq
Imports Q3.Seguridad
Imports Npgsql
Imports System.Data.SqlClient

Namespace Gui

    Partial Public Class Operacion
        Inherits Form

        Private Sub chklstFiltrarSellos_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles chklstFiltrarSellos.ItemCheck
            ' ItemCheck fires before the new state is applied, so deferring the work lets
            ' CheckedIndices include the item just changed.
            BeginInvoke(Sub()
                            ' Item 0 stands for documents without seals and is not combined with
                            ' the other entries.
                            If e.Index = 0 And e.NewValue = CheckState.Checked Then
                                For Each i As Integer In chklstFiltrarSellos.CheckedIndices
                                    If i <> 0 Then
                                        chklstFiltrarSellos.SetItemChecked(i, False)
                                    End If
                                Next
                            ElseIf e.NewValue = CheckState.Checked Then
                                chklstFiltrarSellos.SetItemChecked(0, False)
                            End If
                            cargar_lista()
                            Dim c = CType(binding_source.DataSource, DataView)
                            Dim condicion As String = ""
                            'tipo de documento
                            If CStr(cbbDocumento.SelectedItem) <> "< todos >" Then condicion = $"tipo ={fix(CStr(cbbDocumento.SelectedItem))} AND "
                            'texto a buscar
                            If Not String.IsNullOrEmpty(txtBuscar.Text) Then condicion &= $"(numero like '*{Regex.Replace(txtBuscar.Text, "[\[\]\*%]", "[$0]").Replace("'", "''")}*' OR nombre Like '*{Regex.Replace(txtBuscar.Text, "[\[\]\*%]", "[$0]").Replace("'", "''")}*') AND "
                            'lote de operacion
                            If CStr(cbbLote.SelectedItem) <> "< todos >" Then condicion &= $"lote_operacion ={fix(CStr(cbbLote.SelectedItem))} AND "
                            ' Removes the trailing five-character separator, and an empty
                            ' condition stays empty.
                            If condicion.EndsWith(" AND ") Then condicion = condicion.Substring(0, condicion.Length - 5)
                            'sellos

                            If chklstFiltrarSellos.CheckedIndices.Count = 0 Then c.RowFilter = condicion : Return
                            If condicion <> "" Then condicion &= " AND "
                            Dim filtrar_sello As String = ""
                            'sin sello
                            If chklstFiltrarSellos.GetItemCheckState(0) = CheckState.Checked Then
                                filtrar_sello &= Sello.docsSinSellos(idsLista())
                            Else
                                Dim sellosSeleccionados = New List(Of Integer)
                                For Each idx As Integer In chklstFiltrarSellos.CheckedIndices
                                    sellosSeleccionados.Add(nz_integer(CType(chklstFiltrarSellos.Items(idx), DataRowView)("id")))
                                Next
                                filtrar_sello &= Sello.docsConSellos(idsLista(), sellosSeleccionados)
                            End If
                            ' An empty seal expression becomes (id is null) instead of dropping
                            ' the seal condition.
                            If filtrar_sello = "" Then
                                condicion &= "(id is null)"
                            ElseIf filtrar_sello <> "" Then
                                condicion &= String.Format("({0})", filtrar_sello)
                            End If

                            c.RowFilter = condicion
                            mostrarSellosSeleccion()
                        End Sub)
        End Sub
    End Class

End Namespace
