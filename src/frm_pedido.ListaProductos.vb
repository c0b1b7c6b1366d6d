Option Compare Text

Imports System.Data.OleDb

Partial Public Class frm_pedido
    Inherits System.Windows.Forms.Form

    Friend Sub cargar(ByVal lin As String, ByVal prod As String)
        ' The Try covers everything from opening the connection to formatting the grid. A missing
        ' connection string, an SQL error from the provider, or a column index the result does not
        ' have all end in the same message box, and cargar then returns normally.
        Try
            ' A missing "cs_prinelia" entry makes ConnectionStrings return Nothing. ToString then
            ' throws, and the Catch below reports it.
            Using cn As New OleDbConnection(System.Configuration.ConfigurationManager.ConnectionStrings("cs_prinelia").ToString)
                ' sql stays empty if no branch below assigns it. That happens when frm_main.type
                ' is none of "Vendedor", "Oficina" or "Cliente". The command then has no text to
                ' run, so Fill throws and the Catch reports it.
                Dim sql As String
                ' The connection is opened before the order-number check. The early Exit Sub below
                ' therefore relies on End Using to close it again.
                cn.Open()
                sql = ""

                ' SQL_C holds the product-type condition chosen by the radio buttons. It is pasted
                ' as text straight after each "Where", so it has to be a complete boolean
                ' expression in parentheses that the following " And ..." parts can extend.
                Dim SQL_C As String = ""
                ' With no order number there is nothing to bind to pedidos.ped_numero, so the
                ' method returns and leaves the grid as it was. Leaving the Using block this way
                ' still disposes the connection opened above.
                If txt_pedido.Text = "" Then
                    Exit Sub
                End If
                ' Each radio button maps to a pro_tipo condition. rdb_todos accepts any type above
                ' 0, rdb_misc only type 1 and rdb_hospi only type 2. A product with pro_tipo 0 or
                ' below is never listed, even under rdb_todos.
                If rdb_todos.Checked = True Then
                    SQL_C = "(productos.pro_tipo > 0)"
                ElseIf rdb_misc.Checked = True Then
                    SQL_C = "(productos.pro_tipo = 1)"
                ElseIf rdb_hospi.Checked = True Then
                    SQL_C = "(productos.pro_tipo = 2)"
                End If

                ' A decision tree chooses one of 48 query texts. The first level is lin together
                ' with whether prod is empty, giving 8 cases. The next level is chb_pedido, giving
                ' 2. The last level is frm_main.type, with unidcero splitting "Vendedor"/"Oficina"
                ' in two, giving 3. The total is 8 × 2 × 3 = 48. Because the tests use And, both
                ' sides of each test are evaluated. That has no effect here, since each side is a
                ' plain string comparison.
                If lin = "<Todos>" And prod = "" Then
                    ' When chb_pedido is checked, the list is limited to products already on this
                    ' order. Every query under this branch uses an Inner Join, so a product with
                    ' no pedidos row for this client and order number gives no row at all.
                    If chb_pedido.Checked = True Then
                        ' "Vendedor" and "Oficina" share the same queries and may see products
                        ' without stock, depending on unidcero. Every "Cliente" query in this
                        ' method carries a stock condition.
                        If frm_main.type = "Vendedor" Or frm_main.type = "Oficina" Then
                            ' With unidcero True the query has no stock condition at all. Ordered
                            ' products appear whatever their pro_cant, including 0 or negative
                            ' values.
                            If unidcero = True Then
                                ' This is the base text that every other query extends. The client
                                ' number from frm_main is written into the ON clause as text, and
                                ' the order number is the first '?' marker. pro_precio is selected
                                ' twice, the second time named pro_costo. total is ped_cant *
                                ' pro_precio, so 3 units at 12.50 give 37.50. pro_regulado becomes
                                ' 'N' when it is 0 and 'S' for any other value.
                                sql = "Select pedidos.ped_cant, productos.pro_id, productos.pro_descrip, productos.pro_cant," _
                                     & " productos.pro_umanejo, productos.pro_precio, productos.pro_precio As pro_costo, productos.pro_ean, pedidos.ped_cant * productos.pro_precio As total," _
                                     & " productos.pro_volumen, productos.pro_iva, Iif (productos.pro_regulado = 0, 'N', 'S') As pro_regulado," _
                                     & " productos.pro_minvtaxped, productos.pro_maxvtamen, productos.pro_multvta" _
                                     & " From pedidos Inner Join productos On (productos.pro_id = pedidos.ped_prod And pedidos.ped_cli = " & frm_main.cliente _
                                     & " And pedidos.ped_numero = ?)" _
                                     & " Where " & SQL_C _
                                     & "Order By Iif(IsNumeric(Mid(productos.pro_descrip, 1, 1)) = 1, 'zz' + productos.pro_descrip, productos.pro_descrip)"
                            Else
                                ' This adds the stock rule pro_cant > Iif(Isnull(ped_cant), 0,
                                ' -1). A product with no order quantity needs stock above 0, and
                                ' one with a quantity needs stock above -1. For example, pro_cant
                                ' 0 with ped_cant Null gives 0 > 0, so the row is hidden. pro_cant
                                ' 0 with ped_cant 4 gives 0 > -1, so the row is shown. An item
                                ' already on the order therefore stays visible after its stock
                                ' runs out.
                                sql = "Select pedidos.ped_cant, productos.pro_id, productos.pro_descrip, productos.pro_cant," _
                                     & " productos.pro_umanejo, productos.pro_precio, productos.pro_precio As pro_costo, productos.pro_ean, pedidos.ped_cant * productos.pro_precio As total," _
                                     & " productos.pro_volumen, productos.pro_iva, Iif (productos.pro_regulado = 0, 'N', 'S') As pro_regulado," _
                                     & " productos.pro_minvtaxped, productos.pro_maxvtamen, productos.pro_multvta" _
                                     & " From pedidos Inner Join productos On (productos.pro_id = pedidos.ped_prod And pedidos.ped_cli = " & frm_main.cliente _
                                     & " And pedidos.ped_numero = ?)" _
                                     & " Where " & SQL_C _
                                     & " And productos.pro_cant > Iif(Isnull(pedidos.ped_cant), 0, -1)" _
                                     & " Order By Iif(IsNumeric(Mid(productos.pro_descrip, 1, 1)) = 1, 'zz' + productos.pro_descrip, productos.pro_descrip)"
                            End If
                        ElseIf frm_main.type = "Cliente" Then
                            ' The text is identical to the stocked Vendedor/Oficina query above,
                            ' so a change to one must be copied to the other to keep the two user
                            ' types consistent. The sort key used by every query is the
                            ' description itself, or 'zz' plus the description when IsNumeric of
                            ' its first character, taken with Mid(..., 1, 1), compares equal to 1.
                            sql = "Select pedidos.ped_cant, productos.pro_id, productos.pro_descrip, productos.pro_cant," _
                                     & " productos.pro_umanejo, productos.pro_precio, productos.pro_precio As pro_costo, productos.pro_ean, pedidos.ped_cant * productos.pro_precio As total," _
                                     & " productos.pro_volumen, productos.pro_iva, Iif (productos.pro_regulado = 0, 'N', 'S') As pro_regulado," _
                                     & " productos.pro_minvtaxped, productos.pro_maxvtamen, productos.pro_multvta" _
                                     & " From pedidos Inner Join productos On (productos.pro_id = pedidos.ped_prod And pedidos.ped_cli = " & frm_main.cliente _
                                     & " And pedidos.ped_numero = ?)" _
                                     & " Where " & SQL_C _
                                     & " And productos.pro_cant > Iif(Isnull(pedidos.ped_cant), 0, -1)" _
                                     & " Order By Iif(IsNumeric(Mid(productos.pro_descrip, 1, 1)) = 1, 'zz' + productos.pro_descrip, productos.pro_descrip)"
                        End If
                    Else
                        ' With chb_pedido unchecked, the whole catalogue is listed and the order
                        ' only supplies quantities. These queries use a Right Outer Join, which
                        ' keeps every productos row and leaves the pedidos columns Null where the
                        ' product is not on this order.
                        If frm_main.type = "Vendedor" Or frm_main.type = "Oficina" Then
                            If unidcero = True Then
                                ' The client and order-number conditions sit inside the ON clause,
                                ' and that is what keeps products not on the order in the result.
                                ' If they were moved to WHERE, pedidos.ped_cli would be Null on
                                ' those rows and the rows would be filtered out. For such rows
                                ' ped_cant, and so total, come back Null and show as empty cells.
                                sql = "Select pedidos.ped_cant, productos.pro_id, productos.pro_descrip, productos.pro_cant," _
                                        & " productos.pro_umanejo, productos.pro_precio, productos.pro_precio As pro_costo, productos.pro_ean, pedidos.ped_cant * productos.pro_precio As total," _
                                        & " productos.pro_volumen, productos.pro_iva, Iif (productos.pro_regulado = 0, 'N', 'S') As pro_regulado," _
                                        & " productos.pro_minvtaxped, productos.pro_maxvtamen, productos.pro_multvta" _
                                        & " From pedidos Right Outer Join productos On (productos.pro_id = pedidos.ped_prod And pedidos.ped_cli = " & frm_main.cliente _
                                        & " And pedidos.ped_numero = ?)" _
                                        & " Where " & SQL_C _
                                        & " Order By Iif(IsNumeric(Mid(productos.pro_descrip, 1, 1)) = 1, 'zz' + productos.pro_descrip, productos.pro_descrip)"
                            Else
                                ' This is the catalogue view with the stock rule. A product not on
                                ' the order needs pro_cant above 0, and one on it needs pro_cant
                                ' above -1. So a product with pro_cant 2 and no order line is
                                ' listed with an empty quantity, while the same product with
                                ' pro_cant 0 drops out.
                                sql = "Select pedidos.ped_cant, productos.pro_id, productos.pro_descrip, productos.pro_cant," _
                                         & " productos.pro_umanejo, productos.pro_precio, productos.pro_precio As pro_costo, productos.pro_ean, pedidos.ped_cant * productos.pro_precio As total," _
                                         & " productos.pro_volumen, productos.pro_iva, Iif (productos.pro_regulado = 0, 'N', 'S') As pro_regulado," _
                                         & " productos.pro_minvtaxped, productos.pro_maxvtamen, productos.pro_multvta" _
                                         & " From pedidos Right Outer Join productos On (productos.pro_id = pedidos.ped_prod And pedidos.ped_cli = " & frm_main.cliente _
                                         & " And pedidos.ped_numero = ?)" _
                                         & " Where " & SQL_C _
                                         & " And productos.pro_cant > Iif(Isnull(pedidos.ped_cant), 0, -1)" _
                                         & " Order By Iif(IsNumeric(Mid(productos.pro_descrip, 1, 1)) = 1, 'zz' + productos.pro_descrip, productos.pro_descrip)"
                            End If
                        ElseIf frm_main.type = "Cliente" Then
                            ' The client catalogue view uses exactly the same text as the stocked
                            ' Vendedor/Oficina variant just above.
                            sql = "Select pedidos.ped_cant, productos.pro_id, productos.pro_descrip, productos.pro_cant," _
                                    & " productos.pro_umanejo, productos.pro_precio, productos.pro_precio As pro_costo, productos.pro_ean, pedidos.ped_cant * productos.pro_precio As total," _
                                    & " productos.pro_volumen, productos.pro_iva, Iif (productos.pro_regulado = 0, 'N', 'S') As pro_regulado," _
                                    & " productos.pro_minvtaxped, productos.pro_maxvtamen, productos.pro_multvta" _
                                    & " From pedidos Right Outer Join productos On (productos.pro_id = pedidos.ped_prod And pedidos.ped_cli = " & frm_main.cliente _
                                    & " And pedidos.ped_numero = ?)" _
                                    & " Where " & SQL_C _
                                    & " And productos.pro_cant > Iif(Isnull(pedidos.ped_cant), 0, -1)" _
                                    & " Order By Iif(IsNumeric(Mid(productos.pro_descrip, 1, 1)) = 1, 'zz' + productos.pro_descrip, productos.pro_descrip)"
                        End If
                    End If
                ElseIf lin = "<Todos>" And prod <> "" Then
                    ' This is the same split as the unfiltered list, with the search added. A
                    ' checked chb_pedido searches only among the products already on the order, so
                    ' a product found by barcode but not ordered does not appear.
                    If chb_pedido.Checked = True Then
                        If frm_main.type = "Vendedor" Or frm_main.type = "Oficina" Then
                            If unidcero = True Then
                                ' The search adds three alternatives joined by Or. The description
                                ' can be Like the first search parameter, which is bound below as
                                ' "%" & prod & "%". Or pro_id can equal prod, or pro_ean can equal
                                ' prod. Typing "caf" matches any description containing those
                                ' letters, and a full code or barcode matches its product exactly.
                                ' The parentheses stop the Or group from escaping the type and
                                ' order conditions.
                                sql = "Select pedidos.ped_cant, productos.pro_id, productos.pro_descrip, productos.pro_cant," _
                                     & " productos.pro_umanejo, productos.pro_precio, productos.pro_precio As pro_costo, productos.pro_ean, pedidos.ped_cant * productos.pro_precio As total," _
                                     & " productos.pro_volumen, productos.pro_iva, Iif (productos.pro_regulado = 0, 'N', 'S') As pro_regulado," _
                                     & " productos.pro_minvtaxped, productos.pro_maxvtamen, productos.pro_multvta" _
                                     & " From pedidos Inner Join productos On (productos.pro_id = pedidos.ped_prod And pedidos.ped_cli = " & frm_main.cliente _
                                     & " And pedidos.ped_numero = ?)" _
                                     & " Where " & SQL_C _
                                     & " And (productos.pro_descrip Like ?" _
                                     & " Or productos.pro_id = ?" _
                                     & " Or productos.pro_ean = ?)" _
                                     & " Order By Iif(IsNumeric(Mid(productos.pro_descrip, 1, 1)) = 1, 'zz' + productos.pro_descrip, productos.pro_descrip)"
                            Else
                                ' The stock rule comes first, then the search group, joined by
                                ' And. A product matched exactly by its pro_ean is still hidden if
                                ' it fails the stock test.
                                sql = "Select pedidos.ped_cant, productos.pro_id, productos.pro_descrip, productos.pro_cant," _
                                     & " productos.pro_umanejo, productos.pro_precio, productos.pro_precio As pro_costo, productos.pro_ean, pedidos.ped_cant * productos.pro_precio As total," _
                                     & " productos.pro_volumen, productos.pro_iva, Iif (productos.pro_regulado = 0, 'N', 'S') As pro_regulado," _
                                     & " productos.pro_minvtaxped, productos.pro_maxvtamen, productos.pro_multvta" _
                                     & " From pedidos Inner Join productos On (productos.pro_id = pedidos.ped_prod And pedidos.ped_cli = " & frm_main.cliente _
                                     & " And pedidos.ped_numero = ?)" _
                                     & " Where " & SQL_C _
                                     & " And productos.pro_cant > Iif(Isnull(pedidos.ped_cant), 0, -1)" _
                                     & " And (productos.pro_descrip Like ?" _
                                     & " Or productos.pro_id = ?" _
                                     & " Or productos.pro_ean = ?)" _
                                     & " Order By Iif(IsNumeric(Mid(productos.pro_descrip, 1, 1)) = 1, 'zz' + productos.pro_descrip, productos.pro_descrip)"
                            End If
                        ElseIf frm_main.type = "Cliente" Then
                            ' The client search within the order repeats the stocked
                            ' Vendedor/Oficina text above, marker for marker.
                            sql = "Select pedidos.ped_cant, productos.pro_id, productos.pro_descrip, productos.pro_cant," _
                                     & " productos.pro_umanejo, productos.pro_precio, productos.pro_precio As pro_costo, productos.pro_ean, pedidos.ped_cant * productos.pro_precio As total," _
                                     & " productos.pro_volumen, productos.pro_iva, Iif (productos.pro_regulado = 0, 'N', 'S') As pro_regulado," _
                                     & " productos.pro_minvtaxped, productos.pro_maxvtamen, productos.pro_multvta" _
                                     & " From pedidos Inner Join productos On (productos.pro_id = pedidos.ped_prod And pedidos.ped_cli = " & frm_main.cliente _
                                     & " And pedidos.ped_numero = ?)" _
                                     & " Where " & SQL_C _
                                     & " And productos.pro_cant > Iif(Isnull(pedidos.ped_cant), 0, -1)" _
                                     & " And (productos.pro_descrip Like ?" _
                                     & " Or productos.pro_id = ?" _
                                     & " Or productos.pro_ean = ?)" _
                                     & " Order By Iif(IsNumeric(Mid(productos.pro_descrip, 1, 1)) = 1, 'zz' + productos.pro_descrip, productos.pro_descrip)"
                        End If
                    Else
                        ' This is a catalogue-wide search. The Right Outer Join keeps every
                        ' product that passes the type and search conditions, and only those
                        ' already on the order carry a quantity and a total.
                        If frm_main.type = "Vendedor" Or frm_main.type = "Oficina" Then
                            If unidcero = True Then
                                ' With unidcero True there is no stock condition, so a search by
                                ' pro_ean finds the product even when its pro_cant is 0.
                                sql = "Select pedidos.ped_cant, productos.pro_id, productos.pro_descrip, productos.pro_cant," _
                                     & " productos.pro_umanejo, productos.pro_precio, productos.pro_precio As pro_costo, productos.pro_ean, pedidos.ped_cant * productos.pro_precio As total," _
                                     & " productos.pro_volumen, productos.pro_iva, Iif (productos.pro_regulado = 0, 'N', 'S') As pro_regulado," _
                                     & " productos.pro_minvtaxped, productos.pro_maxvtamen, productos.pro_multvta" _
                                     & " From pedidos Right Outer Join productos On (productos.pro_id = pedidos.ped_prod And pedidos.ped_cli = " & frm_main.cliente _
                                     & " And pedidos.ped_numero = ?)" _
                                     & " Where " & SQL_C _
                                     & " And (productos.pro_descrip Like ?" _
                                     & " Or productos.pro_id = ?" _
                                     & " Or productos.pro_ean = ?)" _
                                     & " Order By Iif(IsNumeric(Mid(productos.pro_descrip, 1, 1)) = 1, 'zz' + productos.pro_descrip, productos.pro_descrip)"
                            Else
                                ' This is the catalogue search with the stock rule. The markers
                                ' run left to right as the order number in the ON clause, then
                                ' Like, pro_id and pro_ean. That is the order in which the binding
                                ' code below adds the four parameters.
                                sql = "Select pedidos.ped_cant, productos.pro_id, productos.pro_descrip, productos.pro_cant," _
                                     & " productos.pro_umanejo, productos.pro_precio, productos.pro_precio As pro_costo, productos.pro_ean, pedidos.ped_cant * productos.pro_precio As total," _
                                     & " productos.pro_volumen, productos.pro_iva, Iif (productos.pro_regulado = 0, 'N', 'S') As pro_regulado," _
                                     & " productos.pro_minvtaxped, productos.pro_maxvtamen, productos.pro_multvta" _
                                     & " From pedidos Right Outer Join productos On (productos.pro_id = pedidos.ped_prod And pedidos.ped_cli = " & frm_main.cliente _
                                     & " And pedidos.ped_numero = ?)" _
                                     & " Where " & SQL_C _
                                     & " And productos.pro_cant > Iif(Isnull(pedidos.ped_cant), 0, -1)" _
                                     & " And (productos.pro_descrip Like ?" _
                                     & " Or productos.pro_id = ?" _
                                     & " Or productos.pro_ean = ?)" _
                                     & " Order By Iif(IsNumeric(Mid(productos.pro_descrip, 1, 1)) = 1, 'zz' + productos.pro_descrip, productos.pro_descrip)"
                            End If
                        ElseIf frm_main.type = "Cliente" Then
                            ' The client catalogue search uses the same text as the stocked
                            ' variant above.
                            sql = "Select pedidos.ped_cant, productos.pro_id, productos.pro_descrip, productos.pro_cant," _
                                     & " productos.pro_umanejo, productos.pro_precio, productos.pro_precio As pro_costo, productos.pro_ean, pedidos.ped_cant * productos.pro_precio As total," _
                                     & " productos.pro_volumen, productos.pro_iva, Iif (productos.pro_regulado = 0, 'N', 'S') As pro_regulado," _
                                     & " productos.pro_minvtaxped, productos.pro_maxvtamen, productos.pro_multvta" _
                                     & " From pedidos Right Outer Join productos On (productos.pro_id = pedidos.ped_prod And pedidos.ped_cli = " & frm_main.cliente _
                                     & " And pedidos.ped_numero = ?)" _
                                     & " Where " & SQL_C _
                                     & " And productos.pro_cant > Iif(Isnull(pedidos.ped_cant), 0, -1)" _
                                     & " And (productos.pro_descrip Like ?" _
                                     & " Or productos.pro_id = ?" _
                                     & " Or productos.pro_ean = ?)" _
                                     & " Order By Iif(IsNumeric(Mid(productos.pro_descrip, 1, 1)) = 1, 'zz' + productos.pro_descrip, productos.pro_descrip)"
                        End If
                    End If
                ElseIf lin = "<Últimos ingresos (5 días)>" And prod = "" Then
                    ' Every query in the recent-arrivals group compares pro_fechauc with an extra
                    ' '?' marker placed before any search markers. The parameter is bound below to
                    ' midnight five days ago. Rows are sorted by pro_fechauc Desc first and by the
                    ' description key only among equal dates.
                    If chb_pedido.Checked = True Then
                        If frm_main.type = "Vendedor" Or frm_main.type = "Oficina" Then
                            If unidcero = True Then
                                ' The date test is strict, so a pro_fechauc exactly equal to the
                                ' bound limit is excluded and anything later is included. With
                                ' unidcero True, no stock condition follows the date test.
                                sql = "Select pedidos.ped_cant, productos.pro_id, productos.pro_descrip, productos.pro_cant," _
                                     & " productos.pro_umanejo, productos.pro_precio, productos.pro_precio As pro_costo, productos.pro_ean, pedidos.ped_cant * productos.pro_precio As total," _
                                     & " productos.pro_volumen, productos.pro_iva, Iif (productos.pro_regulado = 0, 'N', 'S') As pro_regulado," _
                                     & " productos.pro_minvtaxped, productos.pro_maxvtamen, productos.pro_multvta" _
                                     & " From pedidos Inner Join productos On (productos.pro_id = pedidos.ped_prod And pedidos.ped_cli = " & frm_main.cliente _
                                     & " And pedidos.ped_numero = ?)" _
                                     & " Where " & SQL_C _
                                     & " And (productos.pro_fechauc > ?)" _
                                     & " Order By productos.pro_fechauc Desc, Iif(IsNumeric(Mid(productos.pro_descrip, 1, 1)) = 1, 'zz' + productos.pro_descrip, productos.pro_descrip)"
                            Else
                                ' The date test and the stock rule are joined by And. A product
                                ' received two days ago, on the order with ped_cant 1 and pro_cant
                                ' 0, passes both (0 > -1), so it appears at the top by date.
                                sql = "Select pedidos.ped_cant, productos.pro_id, productos.pro_descrip, productos.pro_cant," _
                                     & " productos.pro_umanejo, productos.pro_precio, productos.pro_precio As pro_costo, productos.pro_ean, pedidos.ped_cant * productos.pro_precio As total," _
                                     & " productos.pro_volumen, productos.pro_iva, Iif (productos.pro_regulado = 0, 'N', 'S') As pro_regulado," _
                                     & " productos.pro_minvtaxped, productos.pro_maxvtamen, productos.pro_multvta" _
                                     & " From pedidos Inner Join productos On (productos.pro_id = pedidos.ped_prod And pedidos.ped_cli = " & frm_main.cliente _
                                     & " And pedidos.ped_numero = ?)" _
                                     & " Where " & SQL_C _
                                     & " And (productos.pro_fechauc > ?)" _
                                     & " And productos.pro_cant > Iif(Isnull(pedidos.ped_cant), 0, -1)" _
                                     & " Order By productos.pro_fechauc Desc, Iif(IsNumeric(Mid(productos.pro_descrip, 1, 1)) = 1, 'zz' + productos.pro_descrip, productos.pro_descrip)"
                            End If
                        ElseIf frm_main.type = "Cliente" Then
                            ' For clients the recent-arrivals list within the order always
                            ' includes the stock rule. The text matches the stocked
                            ' Vendedor/Oficina variant above.
                            sql = "Select pedidos.ped_cant, productos.pro_id, productos.pro_descrip, productos.pro_cant," _
                                     & " productos.pro_umanejo, productos.pro_precio, productos.pro_precio As pro_costo, productos.pro_ean, pedidos.ped_cant * productos.pro_precio As total," _
                                     & " productos.pro_volumen, productos.pro_iva, Iif (productos.pro_regulado = 0, 'N', 'S') As pro_regulado," _
                                     & " productos.pro_minvtaxped, productos.pro_maxvtamen, productos.pro_multvta" _
                                     & " From pedidos Inner Join productos On (productos.pro_id = pedidos.ped_prod And pedidos.ped_cli = " & frm_main.cliente _
                                     & " And pedidos.ped_numero = ?)" _
                                     & " Where " & SQL_C _
                                     & " And (productos.pro_fechauc > ?)" _
                                     & " And productos.pro_cant > Iif(Isnull(pedidos.ped_cant), 0, -1)" _
                                     & " Order By productos.pro_fechauc Desc, Iif(IsNumeric(Mid(productos.pro_descrip, 1, 1)) = 1, 'zz' + productos.pro_descrip, productos.pro_descrip)"
                        End If
                    Else
                        ' This is recent arrivals across the catalogue. The Right Outer Join lets
                        ' products from the last five days appear even before they are on the
                        ' order, with empty quantity cells.
                        If frm_main.type = "Vendedor" Or frm_main.type = "Oficina" Then
                            If unidcero = True Then
                                ' With unidcero True, recently received products are listed even
                                ' when pro_cant is 0 or below.
                                sql = "Select pedidos.ped_cant, productos.pro_id, productos.pro_descrip, productos.pro_cant," _
                                     & " productos.pro_umanejo, productos.pro_precio, productos.pro_precio As pro_costo, productos.pro_ean, pedidos.ped_cant * productos.pro_precio As total," _
                                     & " productos.pro_volumen, productos.pro_iva, Iif (productos.pro_regulado = 0, 'N', 'S') As pro_regulado," _
                                     & " productos.pro_minvtaxped, productos.pro_maxvtamen, productos.pro_multvta" _
                                     & " From pedidos Right Outer Join productos On (productos.pro_id = pedidos.ped_prod And pedidos.ped_cli = " & frm_main.cliente _
                                     & " And pedidos.ped_numero = ?)" _
                                     & " Where " & SQL_C _
                                     & " And (productos.pro_fechauc > ?)" _
                                     & " Order By productos.pro_fechauc Desc, Iif(IsNumeric(Mid(productos.pro_descrip, 1, 1)) = 1, 'zz' + productos.pro_descrip, productos.pro_descrip)"
                            Else
                                ' A product received three days ago with pro_cant 0 and no order
                                ' line fails the stock rule (0 > 0) and is hidden. If that product
                                ' is already on the order, it is shown (0 > -1).
                                sql = "Select pedidos.ped_cant, productos.pro_id, productos.pro_descrip, productos.pro_cant," _
                                     & " productos.pro_umanejo, productos.pro_precio, productos.pro_precio As pro_costo, productos.pro_ean, pedidos.ped_cant * productos.pro_precio As total," _
                                     & " productos.pro_volumen, productos.pro_iva, Iif (productos.pro_regulado = 0, 'N', 'S') As pro_regulado," _
                                     & " productos.pro_minvtaxped, productos.pro_maxvtamen, productos.pro_multvta" _
                                     & " From pedidos Right Outer Join productos On (productos.pro_id = pedidos.ped_prod And pedidos.ped_cli = " & frm_main.cliente _
                                     & " And pedidos.ped_numero = ?)" _
                                     & " Where " & SQL_C _
                                     & " And (productos.pro_fechauc > ?)" _
                                     & " And productos.pro_cant > Iif(Isnull(pedidos.ped_cant), 0, -1)" _
                                     & " Order By productos.pro_fechauc Desc, Iif(IsNumeric(Mid(productos.pro_descrip, 1, 1)) = 1, 'zz' + productos.pro_descrip, productos.pro_descrip)"
                            End If
                        ElseIf frm_main.type = "Cliente" Then
                            ' The client variant of catalogue-wide recent arrivals has the same
                            ' text as the stocked query just above.
                            sql = "Select pedidos.ped_cant, productos.pro_id, productos.pro_descrip, productos.pro_cant," _
                                     & " productos.pro_umanejo, productos.pro_precio, productos.pro_precio As pro_costo, productos.pro_ean, pedidos.ped_cant * productos.pro_precio As total," _
                                     & " productos.pro_volumen, productos.pro_iva, Iif (productos.pro_regulado = 0, 'N', 'S') As pro_regulado," _
                                     & " productos.pro_minvtaxped, productos.pro_maxvtamen, productos.pro_multvta" _
                                     & " From pedidos Right Outer Join productos On (productos.pro_id = pedidos.ped_prod And pedidos.ped_cli = " & frm_main.cliente _
                                     & " And pedidos.ped_numero = ?)" _
                                     & " Where " & SQL_C _
                                     & " And (productos.pro_fechauc > ?)" _
                                     & " And productos.pro_cant > Iif(Isnull(pedidos.ped_cant), 0, -1)" _
                                     & " Order By productos.pro_fechauc Desc, Iif(IsNumeric(Mid(productos.pro_descrip, 1, 1)) = 1, 'zz' + productos.pro_descrip, productos.pro_descrip)"
                        End If
                    End If
                ElseIf lin = "<Últimos ingresos (5 días)>" And prod <> "" Then
                    ' This is recent arrivals combined with the search. The markers appear in the
                    ' order ON, pro_fechauc, Like, pro_id, pro_ean. The binding code matches this:
                    ' the order number, then the date, then the three search values.
                    If chb_pedido.Checked = True Then
                        If frm_main.type = "Vendedor" Or frm_main.type = "Oficina" Then
                            If unidcero = True Then
                                ' The search is restricted to products on the order and received
                                ' in the last five days, with no stock test. Both the date and the
                                ' search must hold, so an older product matched by its code is not
                                ' listed.
                                sql = "Select pedidos.ped_cant, productos.pro_id, productos.pro_descrip, productos.pro_cant," _
                                         & " productos.pro_umanejo, productos.pro_precio, productos.pro_precio As pro_costo, productos.pro_ean, pedidos.ped_cant * productos.pro_precio As total," _
                                         & " productos.pro_volumen, productos.pro_iva, Iif (productos.pro_regulado = 0, 'N', 'S') As pro_regulado," _
                                         & " productos.pro_minvtaxped, productos.pro_maxvtamen, productos.pro_multvta" _
                                         & " From pedidos Inner Join productos On (productos.pro_id = pedidos.ped_prod And pedidos.ped_cli = " & frm_main.cliente _
                                         & " And pedidos.ped_numero = ?)" _
                                         & " Where " & SQL_C _
                                         & " And (productos.pro_fechauc > ?)" _
                                         & " And (productos.pro_descrip Like ?" _
                                         & " Or productos.pro_id = ?" _
                                         & " Or productos.pro_ean = ?)" _
                                         & " Order By productos.pro_fechauc Desc, Iif(IsNumeric(Mid(productos.pro_descrip, 1, 1)) = 1, 'zz' + productos.pro_descrip, productos.pro_descrip)"
                            Else
                                ' The stock rule sits between the date test and the search group.
                                ' Since all three are joined by And, their position does not
                                ' change which rows qualify.
                                sql = "Select pedidos.ped_cant, productos.pro_id, productos.pro_descrip, productos.pro_cant," _
                                         & " productos.pro_umanejo, productos.pro_precio, productos.pro_precio As pro_costo, productos.pro_ean, pedidos.ped_cant * productos.pro_precio As total," _
                                         & " productos.pro_volumen, productos.pro_iva, Iif (productos.pro_regulado = 0, 'N', 'S') As pro_regulado," _
                                         & " productos.pro_minvtaxped, productos.pro_maxvtamen, productos.pro_multvta" _
                                         & " From pedidos Inner Join productos On (productos.pro_id = pedidos.ped_prod And pedidos.ped_cli = " & frm_main.cliente _
                                         & " And pedidos.ped_numero = ?)" _
                                         & " Where " & SQL_C _
                                         & " And (productos.pro_fechauc > ?)" _
                                         & " And productos.pro_cant > Iif(Isnull(pedidos.ped_cant), 0, -1)" _
                                         & " And (productos.pro_descrip Like ?" _
                                         & " Or productos.pro_id = ?" _
                                         & " Or productos.pro_ean = ?)" _
                                         & " Order By productos.pro_fechauc Desc, Iif(IsNumeric(Mid(productos.pro_descrip, 1, 1)) = 1, 'zz' + productos.pro_descrip, productos.pro_descrip)"
                            End If
                        ElseIf frm_main.type = "Cliente" Then
                            ' The client search among recent arrivals on the order has the same
                            ' text as the stocked variant above.
                            sql = "Select pedidos.ped_cant, productos.pro_id, productos.pro_descrip, productos.pro_cant," _
                                     & " productos.pro_umanejo, productos.pro_precio, productos.pro_precio As pro_costo, productos.pro_ean, pedidos.ped_cant * productos.pro_precio As total," _
                                     & " productos.pro_volumen, productos.pro_iva, Iif (productos.pro_regulado = 0, 'N', 'S') As pro_regulado," _
                                     & " productos.pro_minvtaxped, productos.pro_maxvtamen, productos.pro_multvta" _
                                     & " From pedidos Inner Join productos On (productos.pro_id = pedidos.ped_prod And pedidos.ped_cli = " & frm_main.cliente _
                                     & " And pedidos.ped_numero = ?)" _
                                     & " Where " & SQL_C _
                                     & " And (productos.pro_fechauc > ?)" _
                                     & " And productos.pro_cant > Iif(Isnull(pedidos.ped_cant), 0, -1)" _
                                     & " And (productos.pro_descrip Like ?" _
                                     & " Or productos.pro_id = ?" _
                                     & " Or productos.pro_ean = ?)" _
                                     & " Order By productos.pro_fechauc Desc, Iif(IsNumeric(Mid(productos.pro_descrip, 1, 1)) = 1, 'zz' + productos.pro_descrip, productos.pro_descrip)"
                        End If
                    Else
                        ' This searches recent arrivals across the catalogue. Matches not on the
                        ' order come back with Null ped_cant and total.
                        If frm_main.type = "Vendedor" Or frm_main.type = "Oficina" Then
                            If unidcero = True Then
                                ' There is no stock test under unidcero True, so a product
                                ' received yesterday with pro_cant 0 still matches a barcode
                                ' search.
                                sql = "Select pedidos.ped_cant, productos.pro_id, productos.pro_descrip, productos.pro_cant," _
                                         & " productos.pro_umanejo, productos.pro_precio, productos.pro_precio As pro_costo, productos.pro_ean, pedidos.ped_cant * productos.pro_precio As total," _
                                         & " productos.pro_volumen, productos.pro_iva, Iif (productos.pro_regulado = 0, 'N', 'S') As pro_regulado," _
                                         & " productos.pro_minvtaxped, productos.pro_maxvtamen, productos.pro_multvta" _
                                         & " From pedidos Right Outer Join productos On (productos.pro_id = pedidos.ped_prod And pedidos.ped_cli = " & frm_main.cliente _
                                         & " And pedidos.ped_numero = ?)" _
                                         & " Where " & SQL_C _
                                         & " And (productos.pro_fechauc > ?)" _
                                         & " And (productos.pro_descrip Like ?" _
                                         & " Or productos.pro_id = ?" _
                                         & " Or productos.pro_ean = ?)" _
                                         & " Order By productos.pro_fechauc Desc, Iif(IsNumeric(Mid(productos.pro_descrip, 1, 1)) = 1, 'zz' + productos.pro_descrip, productos.pro_descrip)"
                            Else
                                ' This combines the date test, the stock rule and the search. A
                                ' product received four days ago, found by description, with
                                ' pro_cant 5 and no order line is listed because 5 > 0.
                                sql = "Select pedidos.ped_cant, productos.pro_id, productos.pro_descrip, productos.pro_cant," _
                                         & " productos.pro_umanejo, productos.pro_precio, productos.pro_precio As pro_costo, productos.pro_ean, pedidos.ped_cant * productos.pro_precio As total," _
                                         & " productos.pro_volumen, productos.pro_iva, Iif (productos.pro_regulado = 0, 'N', 'S') As pro_regulado," _
                                         & " productos.pro_minvtaxped, productos.pro_maxvtamen, productos.pro_multvta" _
                                         & " From pedidos Right Outer Join productos On (productos.pro_id = pedidos.ped_prod And pedidos.ped_cli = " & frm_main.cliente _
                                         & " And pedidos.ped_numero = ?)" _
                                         & " Where " & SQL_C _
                                         & " And (productos.pro_fechauc > ?)" _
                                         & " And productos.pro_cant > Iif(Isnull(pedidos.ped_cant), 0, -1)" _
                                         & " And (productos.pro_descrip Like ?" _
                                         & " Or productos.pro_id = ?" _
                                         & " Or productos.pro_ean = ?)" _
                                         & " Order By productos.pro_fechauc Desc, Iif(IsNumeric(Mid(productos.pro_descrip, 1, 1)) = 1, 'zz' + productos.pro_descrip, productos.pro_descrip)"
                            End If
                        ElseIf frm_main.type = "Cliente" Then
                            ' The client catalogue search over recent arrivals uses the same text
                            ' as the stocked Vendedor/Oficina query above.
                            sql = "Select pedidos.ped_cant, productos.pro_id, productos.pro_descrip, productos.pro_cant," _
                                    & " productos.pro_umanejo, productos.pro_precio, productos.pro_precio As pro_costo, productos.pro_ean, pedidos.ped_cant * productos.pro_precio As total," _
                                    & " productos.pro_volumen, productos.pro_iva, Iif (productos.pro_regulado = 0, 'N', 'S') As pro_regulado," _
                                    & " productos.pro_minvtaxped, productos.pro_maxvtamen, productos.pro_multvta" _
                                    & " From pedidos Right Outer Join productos On (productos.pro_id = pedidos.ped_prod And pedidos.ped_cli = " & frm_main.cliente _
                                    & " And pedidos.ped_numero = ?)" _
                                    & " Where " & SQL_C _
                                    & " And (productos.pro_fechauc > ?)" _
                                    & " And productos.pro_cant > Iif(Isnull(pedidos.ped_cant), 0, -1)" _
                                    & " And (productos.pro_descrip Like ?" _
                                    & " Or productos.pro_id = ?" _
                                    & " Or productos.pro_ean = ?)" _
                                    & " Order By productos.pro_fechauc Desc, Iif(IsNumeric(Mid(productos.pro_descrip, 1, 1)) = 1, 'zz' + productos.pro_descrip, productos.pro_descrip)"
                        End If
                    End If
                ElseIf lin = "<Combos>" And prod = "" Then
                    ' In the combos group, the extra condition is the fixed pro_combo = 1 with no
                    ' marker. That is why the binding code adds no line or date parameter when lin
                    ' is "<Combos>".
                    If chb_pedido.Checked = True Then
                        If frm_main.type = "Vendedor" Or frm_main.type = "Oficina" Then
                            If unidcero = True Then
                                ' This lists combo products already on the order, without a stock
                                ' condition. Only rows whose pro_combo is exactly 1 qualify, along
                                ' with the type condition.
                                sql = "Select pedidos.ped_cant, productos.pro_id, productos.pro_descrip, productos.pro_cant," _
                                     & " productos.pro_umanejo, productos.pro_precio, productos.pro_precio As pro_costo, productos.pro_ean, pedidos.ped_cant * productos.pro_precio As total," _
                                     & " productos.pro_volumen, productos.pro_iva, Iif (productos.pro_regulado = 0, 'N', 'S') As pro_regulado," _
                                     & " productos.pro_minvtaxped, productos.pro_maxvtamen, productos.pro_multvta" _
                                     & " From pedidos Inner Join productos On (productos.pro_id = pedidos.ped_prod And pedidos.ped_cli = " & frm_main.cliente _
                                     & " And pedidos.ped_numero = ?)" _
                                     & " Where " & SQL_C _
                                     & " And (productos.pro_combo = 1)" _
                                     & " Order By Iif(IsNumeric(Mid(productos.pro_descrip, 1, 1)) = 1, 'zz' + productos.pro_descrip, productos.pro_descrip)"
                            Else
                                ' Combo products on the order are subject to the stock rule. A
                                ' combo with pro_cant 0 stays listed only while it carries an
                                ' order quantity.
                                sql = "Select pedidos.ped_cant, productos.pro_id, productos.pro_descrip, productos.pro_cant," _
                                     & " productos.pro_umanejo, productos.pro_precio, productos.pro_precio As pro_costo, productos.pro_ean, pedidos.ped_cant * productos.pro_precio As total," _
                                     & " productos.pro_volumen, productos.pro_iva, Iif (productos.pro_regulado = 0, 'N', 'S') As pro_regulado," _
                                     & " productos.pro_minvtaxped, productos.pro_maxvtamen, productos.pro_multvta" _
                                     & " From pedidos Inner Join productos On (productos.pro_id = pedidos.ped_prod And pedidos.ped_cli = " & frm_main.cliente _
                                     & " And pedidos.ped_numero = ?)" _
                                     & " Where " & SQL_C _
                                     & " And (productos.pro_combo = 1)" _
                                     & " And productos.pro_cant > Iif(Isnull(pedidos.ped_cant), 0, -1)" _
                                     & " Order By Iif(IsNumeric(Mid(productos.pro_descrip, 1, 1)) = 1, 'zz' + productos.pro_descrip, productos.pro_descrip)"
                            End If
                        ElseIf frm_main.type = "Cliente" Then
                            ' The client combo list within the order has the same text as the
                            ' stocked variant above.
                            sql = "Select pedidos.ped_cant, productos.pro_id, productos.pro_descrip, productos.pro_cant," _
                                     & " productos.pro_umanejo, productos.pro_precio, productos.pro_precio As pro_costo, productos.pro_ean, pedidos.ped_cant * productos.pro_precio As total," _
                                     & " productos.pro_volumen, productos.pro_iva, Iif (productos.pro_regulado = 0, 'N', 'S') As pro_regulado," _
                                     & " productos.pro_minvtaxped, productos.pro_maxvtamen, productos.pro_multvta" _
                                     & " From pedidos Inner Join productos On (productos.pro_id = pedidos.ped_prod And pedidos.ped_cli = " & frm_main.cliente _
                                     & " And pedidos.ped_numero = ?)" _
                                     & " Where " & SQL_C _
                                     & " And (productos.pro_combo = 1)" _
                                     & " And productos.pro_cant > Iif(Isnull(pedidos.ped_cant), 0, -1)" _
                                     & " Order By Iif(IsNumeric(Mid(productos.pro_descrip, 1, 1)) = 1, 'zz' + productos.pro_descrip, productos.pro_descrip)"
                        End If
                    Else
                        ' This covers all combo products in the catalogue. The Right Outer Join
                        ' shows combos not yet ordered with empty quantity cells.
                        If frm_main.type = "Vendedor" Or frm_main.type = "Oficina" Then
                            If unidcero = True Then
                                ' With unidcero True, every combo passing the type condition is
                                ' listed whatever its stock.
                                sql = "Select pedidos.ped_cant, productos.pro_id, productos.pro_descrip, productos.pro_cant," _
                                     & " productos.pro_umanejo, productos.pro_precio, productos.pro_precio As pro_costo, productos.pro_ean, pedidos.ped_cant * productos.pro_precio As total," _
                                     & " productos.pro_volumen, productos.pro_iva, Iif (productos.pro_regulado = 0, 'N', 'S') As pro_regulado," _
                                     & " productos.pro_minvtaxped, productos.pro_maxvtamen, productos.pro_multvta" _
                                     & " From pedidos Right Outer Join productos On (productos.pro_id = pedidos.ped_prod And pedidos.ped_cli = " & frm_main.cliente _
                                     & " And pedidos.ped_numero = ?)" _
                                     & " Where " & SQL_C _
                                     & " And (productos.pro_combo = 1)" _
                                     & " Order By Iif(IsNumeric(Mid(productos.pro_descrip, 1, 1)) = 1, 'zz' + productos.pro_descrip, productos.pro_descrip)"
                            Else
                                ' The catalogue combo list applies the stock rule. A combo not on
                                ' the order needs pro_cant above 0 to appear.
                                sql = "Select pedidos.ped_cant, productos.pro_id, productos.pro_descrip, productos.pro_cant," _
                                     & " productos.pro_umanejo, productos.pro_precio, productos.pro_precio As pro_costo, productos.pro_ean, pedidos.ped_cant * productos.pro_precio As total," _
                                     & " productos.pro_volumen, productos.pro_iva, Iif (productos.pro_regulado = 0, 'N', 'S') As pro_regulado," _
                                     & " productos.pro_minvtaxped, productos.pro_maxvtamen, productos.pro_multvta" _
                                     & " From pedidos Right Outer Join productos On (productos.pro_id = pedidos.ped_prod And pedidos.ped_cli = " & frm_main.cliente _
                                     & " And pedidos.ped_numero = ?)" _
                                     & " Where " & SQL_C _
                                     & " And (productos.pro_combo = 1)" _
                                     & " And productos.pro_cant > Iif(Isnull(pedidos.ped_cant), 0, -1)" _
                                     & " Order By Iif(IsNumeric(Mid(productos.pro_descrip, 1, 1)) = 1, 'zz' + productos.pro_descrip, productos.pro_descrip)"
                            End If
                        ElseIf frm_main.type = "Cliente" Then
                            ' The client catalogue combo list has the same text as the stocked
                            ' query above.
                            sql = "Select pedidos.ped_cant, productos.pro_id, productos.pro_descrip, productos.pro_cant," _
                                     & " productos.pro_umanejo, productos.pro_precio, productos.pro_precio As pro_costo, productos.pro_ean, pedidos.ped_cant * productos.pro_precio As total," _
                                     & " productos.pro_volumen, productos.pro_iva, Iif (productos.pro_regulado = 0, 'N', 'S') As pro_regulado," _
                                     & " productos.pro_minvtaxped, productos.pro_maxvtamen, productos.pro_multvta" _
                                     & " From pedidos Right Outer Join productos On (productos.pro_id = pedidos.ped_prod And pedidos.ped_cli = " & frm_main.cliente _
                                     & " And pedidos.ped_numero = ?)" _
                                     & " Where " & SQL_C _
                                     & " And (productos.pro_combo = 1)" _
                                     & " And productos.pro_cant > Iif(Isnull(pedidos.ped_cant), 0, -1)" _
                                     & " Order By Iif(IsNumeric(Mid(productos.pro_descrip, 1, 1)) = 1, 'zz' + productos.pro_descrip, productos.pro_descrip)"
                        End If
                    End If
                ElseIf lin = "<Combos>" And prod <> "" Then
                    ' This is a combo search. The three search markers follow the order number
                    ' marker with nothing between them, because pro_combo = 1 takes no parameter.
                    If chb_pedido.Checked = True Then
                        If frm_main.type = "Vendedor" Or frm_main.type = "Oficina" Then
                            If unidcero = True Then
                                ' A combo on the order is matched by description, pro_id or
                                ' pro_ean, with no stock test.
                                sql = "Select pedidos.ped_cant, productos.pro_id, productos.pro_descrip, productos.pro_cant," _
                                         & " productos.pro_umanejo, productos.pro_precio, productos.pro_precio As pro_costo, productos.pro_ean, pedidos.ped_cant * productos.pro_precio As total," _
                                         & " productos.pro_volumen, productos.pro_iva, Iif (productos.pro_regulado = 0, 'N', 'S') As pro_regulado," _
                                         & " productos.pro_minvtaxped, productos.pro_maxvtamen, productos.pro_multvta" _
                                         & " From pedidos Inner Join productos On (productos.pro_id = pedidos.ped_prod And pedidos.ped_cli = " & frm_main.cliente _
                                         & " And pedidos.ped_numero = ?)" _
                                         & " Where " & SQL_C _
                                         & " And (productos.pro_combo = 1)" _
                                         & " And (productos.pro_descrip Like ?" _
                                         & " Or productos.pro_id = ?" _
                                         & " Or productos.pro_ean = ?)" _
                                         & " Order By Iif(IsNumeric(Mid(productos.pro_descrip, 1, 1)) = 1, 'zz' + productos.pro_descrip, productos.pro_descrip)"
                            Else
                                ' The stock rule is added to the combo search within the order. A
                                ' combo on the order is still shown at 0 stock because its
                                ' ped_cant is not Null.
                                sql = "Select pedidos.ped_cant, productos.pro_id, productos.pro_descrip, productos.pro_cant," _
                                         & " productos.pro_umanejo, productos.pro_precio, productos.pro_precio As pro_costo, productos.pro_ean, pedidos.ped_cant * productos.pro_precio As total," _
                                         & " productos.pro_volumen, productos.pro_iva, Iif (productos.pro_regulado = 0, 'N', 'S') As pro_regulado," _
                                         & " productos.pro_minvtaxped, productos.pro_maxvtamen, productos.pro_multvta" _
                                         & " From pedidos Inner Join productos On (productos.pro_id = pedidos.ped_prod And pedidos.ped_cli = " & frm_main.cliente _
                                         & " And pedidos.ped_numero = ?)" _
                                         & " Where " & SQL_C _
                                         & " And (productos.pro_combo = 1)" _
                                         & " And productos.pro_cant > Iif(Isnull(pedidos.ped_cant), 0, -1)" _
                                         & " And (productos.pro_descrip Like ?" _
                                         & " Or productos.pro_id = ?" _
                                         & " Or productos.pro_ean = ?)" _
                                         & " Order By Iif(IsNumeric(Mid(productos.pro_descrip, 1, 1)) = 1, 'zz' + productos.pro_descrip, productos.pro_descrip)"
                            End If
                        ElseIf frm_main.type = "Cliente" Then
                            ' The client combo search within the order has the same text as the
                            ' stocked variant above.
                            sql = "Select pedidos.ped_cant, productos.pro_id, productos.pro_descrip, productos.pro_cant," _
                                     & " productos.pro_umanejo, productos.pro_precio, productos.pro_precio As pro_costo, productos.pro_ean, pedidos.ped_cant * productos.pro_precio As total," _
                                     & " productos.pro_volumen, productos.pro_iva, Iif (productos.pro_regulado = 0, 'N', 'S') As pro_regulado," _
                                     & " productos.pro_minvtaxped, productos.pro_maxvtamen, productos.pro_multvta" _
                                     & " From pedidos Inner Join productos On (productos.pro_id = pedidos.ped_prod And pedidos.ped_cli = " & frm_main.cliente _
                                     & " And pedidos.ped_numero = ?)" _
                                     & " Where " & SQL_C _
                                     & " And (productos.pro_combo = 1)" _
                                     & " And productos.pro_cant > Iif(Isnull(pedidos.ped_cant), 0, -1)" _
                                     & " And (productos.pro_descrip Like ?" _
                                     & " Or productos.pro_id = ?" _
                                     & " Or productos.pro_ean = ?)" _
                                     & " Order By Iif(IsNumeric(Mid(productos.pro_descrip, 1, 1)) = 1, 'zz' + productos.pro_descrip, productos.pro_descrip)"
                        End If
                    Else
                        ' This is a catalogue-wide combo search. The Right Outer Join keeps
                        ' matching combos that are not on the order.
                        If frm_main.type = "Vendedor" Or frm_main.type = "Oficina" Then
                            If unidcero = True Then
                                ' With unidcero True, the catalogue combo search ignores stock.
                                sql = "Select pedidos.ped_cant, productos.pro_id, productos.pro_descrip, productos.pro_cant," _
                                     & " productos.pro_umanejo, productos.pro_precio, productos.pro_precio As pro_costo, productos.pro_ean, pedidos.ped_cant * productos.pro_precio As total," _
                                     & " productos.pro_volumen, productos.pro_iva, Iif (productos.pro_regulado = 0, 'N', 'S') As pro_regulado," _
                                     & " productos.pro_minvtaxped, productos.pro_maxvtamen, productos.pro_multvta" _
                                     & " From pedidos Right Outer Join productos On (productos.pro_id = pedidos.ped_prod And pedidos.ped_cli = " & frm_main.cliente _
                                     & " And pedidos.ped_numero = ?)" _
                                     & " Where " & SQL_C _
                                     & " And (productos.pro_combo = 1)" _
                                     & " And (productos.pro_descrip Like ?" _
                                     & " Or productos.pro_id = ?" _
                                     & " Or productos.pro_ean = ?)" _
                                     & " Order By Iif(IsNumeric(Mid(productos.pro_descrip, 1, 1)) = 1, 'zz' + productos.pro_descrip, productos.pro_descrip)"
                            Else
                                ' The catalogue combo search applies the stock rule. A non-ordered
                                ' combo found by barcode with pro_cant 0 is hidden.
                                sql = "Select pedidos.ped_cant, productos.pro_id, productos.pro_descrip, productos.pro_cant," _
                                     & " productos.pro_umanejo, productos.pro_precio, productos.pro_precio As pro_costo, productos.pro_ean, pedidos.ped_cant * productos.pro_precio As total," _
                                     & " productos.pro_volumen, productos.pro_iva, Iif (productos.pro_regulado = 0, 'N', 'S') As pro_regulado," _
                                     & " productos.pro_minvtaxped, productos.pro_maxvtamen, productos.pro_multvta" _
                                     & " From pedidos Right Outer Join productos On (productos.pro_id = pedidos.ped_prod And pedidos.ped_cli = " & frm_main.cliente _
                                     & " And pedidos.ped_numero = ?)" _
                                     & " Where " & SQL_C _
                                     & " And (productos.pro_combo = 1)" _
                                     & " And productos.pro_cant > Iif(Isnull(pedidos.ped_cant), 0, -1)" _
                                     & " And (productos.pro_descrip Like ?" _
                                     & " Or productos.pro_id = ?" _
                                     & " Or productos.pro_ean = ?)" _
                                     & " Order By Iif(IsNumeric(Mid(productos.pro_descrip, 1, 1)) = 1, 'zz' + productos.pro_descrip, productos.pro_descrip)"
                            End If
                        ElseIf frm_main.type = "Cliente" Then
                            ' The client catalogue combo search has the same text as the stocked
                            ' variant above.
                            sql = "Select pedidos.ped_cant, productos.pro_id, productos.pro_descrip, productos.pro_cant," _
                                     & " productos.pro_umanejo, productos.pro_precio, productos.pro_precio As pro_costo, productos.pro_ean, pedidos.ped_cant * productos.pro_precio As total," _
                                     & " productos.pro_volumen, productos.pro_iva, Iif (productos.pro_regulado = 0, 'N', 'S') As pro_regulado," _
                                     & " productos.pro_minvtaxped, productos.pro_maxvtamen, productos.pro_multvta" _
                                     & " From pedidos Right Outer Join productos On (productos.pro_id = pedidos.ped_prod And pedidos.ped_cli = " & frm_main.cliente _
                                     & " And pedidos.ped_numero = ?)" _
                                     & " Where " & SQL_C _
                                     & " And (productos.pro_combo = 1)" _
                                     & " And productos.pro_cant > Iif(Isnull(pedidos.ped_cant), 0, -1)" _
                                     & " And (productos.pro_descrip Like ?" _
                                     & " Or productos.pro_id = ?" _
                                     & " Or productos.pro_ean = ?)" _
                                     & " Order By Iif(IsNumeric(Mid(productos.pro_descrip, 1, 1)) = 1, 'zz' + productos.pro_descrip, productos.pro_descrip)"
                        End If
                    End If
                Else
                    If lin <> "<Todos>" And prod = "" Then
                        ' For products on the order within a named line, productos is joined to
                        ' lineas on pro_lin = lin_id, and the line is chosen by lineas.lin_descrip
                        ' = ? bound to lin. A name that matches no lineas row returns no rows, and
                        ' the grid stays empty.
                        If chb_pedido.Checked = True Then
                            If frm_main.type = "Vendedor" Or frm_main.type = "Oficina" Then
                                If unidcero = True Then
                                    ' The first join is in parentheses, so the lineas join applies
                                    ' to the combined pedidos/productos result. The doubled
                                    ' parentheses after Where only group the type and line
                                    ' conditions and do not change their meaning.
                                    sql = "Select pedidos.ped_cant, productos.pro_id, productos.pro_descrip, productos.pro_cant," _
                                         & " productos.pro_umanejo, productos.pro_precio, productos.pro_precio As pro_costo, productos.pro_ean, pedidos.ped_cant * productos.pro_precio As total," _
                                         & " productos.pro_volumen, productos.pro_iva, Iif (productos.pro_regulado = 0, 'N', 'S') As pro_regulado," _
                                         & " productos.pro_minvtaxped, productos.pro_maxvtamen, productos.pro_multvta" _
                                         & " From (pedidos Inner Join productos On (productos.pro_id = pedidos.ped_prod And pedidos.ped_cli = " & frm_main.cliente _
                                         & " And pedidos.ped_numero = ?))" _
                                         & " Inner Join lineas On productos.pro_lin = lineas.lin_id" _
                                         & " Where ((" & SQL_C _
                                         & " And (lineas.lin_descrip = ?)))" _
                                         & " Order By Iif(IsNumeric(Mid(productos.pro_descrip, 1, 1)) = 1, 'zz' + productos.pro_descrip, productos.pro_descrip)"
                                Else
                                    ' This branch tests stock with plain pro_cant > 0 instead of
                                    ' the Iif rule. So a product on the order whose stock has
                                    ' reached 0 is hidden in this line view, unlike in the
                                    ' unfiltered list.
                                    sql = "Select pedidos.ped_cant, productos.pro_id, productos.pro_descrip, productos.pro_cant," _
                                         & " productos.pro_umanejo, productos.pro_precio, productos.pro_precio As pro_costo, productos.pro_ean, pedidos.ped_cant * productos.pro_precio As total," _
                                         & " productos.pro_volumen, productos.pro_iva, Iif (productos.pro_regulado = 0, 'N', 'S') As pro_regulado," _
                                         & " productos.pro_minvtaxped, productos.pro_maxvtamen, productos.pro_multvta" _
                                         & " From (pedidos Inner Join productos On (productos.pro_id = pedidos.ped_prod And pedidos.ped_cli = " & frm_main.cliente _
                                         & " And pedidos.ped_numero = ?))" _
                                         & " Inner Join lineas On productos.pro_lin = lineas.lin_id" _
                                         & " Where ((" & SQL_C _
                                         & " And (lineas.lin_descrip = ?)" _
                                         & " And (productos.pro_cant > 0)))" _
                                         & " Order By Iif(IsNumeric(Mid(productos.pro_descrip, 1, 1)) = 1, 'zz' + productos.pro_descrip, productos.pro_descrip)"
                                End If
                            ElseIf frm_main.type = "Cliente" Then
                                ' The client version is identical to the text above, including the
                                ' plain pro_cant > 0 test.
                                sql = "Select pedidos.ped_cant, productos.pro_id, productos.pro_descrip, productos.pro_cant," _
                                         & " productos.pro_umanejo, productos.pro_precio, productos.pro_precio As pro_costo, productos.pro_ean, pedidos.ped_cant * productos.pro_precio As total," _
                                         & " productos.pro_volumen, productos.pro_iva, Iif (productos.pro_regulado = 0, 'N', 'S') As pro_regulado," _
                                         & " productos.pro_minvtaxped, productos.pro_maxvtamen, productos.pro_multvta" _
                                         & " From (pedidos Inner Join productos On (productos.pro_id = pedidos.ped_prod And pedidos.ped_cli = " & frm_main.cliente _
                                         & " And pedidos.ped_numero = ?))" _
                                         & " Inner Join lineas On productos.pro_lin = lineas.lin_id" _
                                         & " Where ((" & SQL_C _
                                         & " And (lineas.lin_descrip = ?)" _
                                         & " And (productos.pro_cant > 0)))" _
                                         & " Order By Iif(IsNumeric(Mid(productos.pro_descrip, 1, 1)) = 1, 'zz' + productos.pro_descrip, productos.pro_descrip)"
                            End If
                        Else
                            ' For the catalogue view of one line, pedidos is Right Outer Joined to
                            ' productos and then Inner Joined to lineas. Every product of the line
                            ' appears, and only ordered ones carry a quantity.
                            If frm_main.type = "Vendedor" Or frm_main.type = "Oficina" Then
                                If unidcero = True Then
                                    ' With unidcero True there is no stock test. The ON clause
                                    ' writes ped_prod = pro_id with the sides swapped compared
                                    ' with the other queries, which does not change the match.
                                    sql = "Select pedidos.ped_cant, productos.pro_id, productos.pro_descrip, productos.pro_cant," _
                                         & " productos.pro_umanejo, productos.pro_precio, productos.pro_precio As pro_costo, pro_ean, pedidos.ped_cant * productos.pro_precio As total," _
                                         & " productos.pro_volumen, productos.pro_iva, Iif (productos.pro_regulado = 0, 'N', 'S') As pro_regulado," _
                                         & " productos.pro_minvtaxped, productos.pro_maxvtamen, productos.pro_multvta" _
                                         & " From (pedidos Right Outer Join productos On (pedidos.ped_prod = productos.pro_id" _
                                         & " And pedidos.ped_cli = " & frm_main.cliente _
                                         & " And pedidos.ped_numero = ?))" _
                                         & " Inner Join lineas On productos.pro_lin = lineas.lin_id" _
                                         & " Where ((" & SQL_C _
                                         & " And (lineas.lin_descrip = ?)))" _
                                         & " Order By Iif(IsNumeric(Mid(productos.pro_descrip, 1, 1)) = 1, 'zz' + productos.pro_descrip, productos.pro_descrip)"
                                Else
                                    ' Here pro_cant > 0 applies whether or not the product is on
                                    ' the order. A line product with stock 0 is hidden even when a
                                    ' quantity was already entered for it.
                                    sql = "Select pedidos.ped_cant, productos.pro_id, productos.pro_descrip, productos.pro_cant," _
                                         & " productos.pro_umanejo, productos.pro_precio, productos.pro_precio As pro_costo, productos.pro_ean, pedidos.ped_cant * productos.pro_precio As total," _
                                         & " productos.pro_volumen, productos.pro_iva, Iif (productos.pro_regulado = 0, 'N', 'S') As pro_regulado," _
                                         & " productos.pro_minvtaxped, productos.pro_maxvtamen, productos.pro_multvta" _
                                         & " From (pedidos Right Outer Join productos On (pedidos.ped_prod = productos.pro_id" _
                                         & " And pedidos.ped_cli = " & frm_main.cliente _
                                         & " And pedidos.ped_numero = ?))" _
                                         & " Inner Join lineas On productos.pro_lin = lineas.lin_id" _
                                         & " Where ((" & SQL_C _
                                         & " And (lineas.lin_descrip = ?)" _
                                         & " And (productos.pro_cant > 0)))" _
                                         & " Order By Iif(IsNumeric(Mid(productos.pro_descrip, 1, 1)) = 1, 'zz' + productos.pro_descrip, productos.pro_descrip)"
                                End If
                            ElseIf frm_main.type = "Cliente" Then
                                ' The client catalogue view of a line has the same conditions as
                                ' the stocked Vendedor/Oficina variant above.
                                sql = "Select pedidos.ped_cant, productos.pro_id, productos.pro_descrip, productos.pro_cant," _
                                     & " productos.pro_umanejo, productos.pro_precio, productos.pro_precio As pro_costo, productos.pro_ean, pedidos.ped_cant * productos.pro_precio As total," _
                                     & " productos.pro_volumen, productos.pro_iva, Iif (productos.pro_regulado = 0, 'N', 'S') As pro_regulado," _
                                     & " productos.pro_minvtaxped, productos.pro_maxvtamen, productos.pro_multvta" _
                                     & " From (pedidos Right Outer Join productos On (productos.pro_id = pedidos.ped_prod And pedidos.ped_cli = " & frm_main.cliente _
                                     & " And pedidos.ped_numero = ?))" _
                                     & " Inner Join lineas On productos.pro_lin = lineas.lin_id" _
                                     & " Where ((" & SQL_C _
                                     & " And (lineas.lin_descrip = ?)" _
                                     & " And (productos.pro_cant > 0)))" _
                                     & " Order By Iif(IsNumeric(Mid(productos.pro_descrip, 1, 1)) = 1, 'zz' + productos.pro_descrip, productos.pro_descrip)"
                            End If
                        End If
                    ElseIf lin <> "<Todos>" And prod <> "" Then
                        ' For a search within a named line, the markers run ON, lin_descrip, Like,
                        ' pro_id, pro_ean. The binding code adds the order number, then lin, then
                        ' the three search values in that sequence.
                        If chb_pedido.Checked = True Then
                            If frm_main.type = "Vendedor" Or frm_main.type = "Oficina" Then
                                If unidcero = True Then
                                    ' This searches products on the order inside the named line,
                                    ' with no stock test. Both the line and one of the three
                                    ' search alternatives must match.
                                    sql = "Select pedidos.ped_cant, productos.pro_id, productos.pro_descrip, productos.pro_cant," _
                                             & " productos.pro_umanejo, productos.pro_precio, productos.pro_precio As pro_costo, productos.pro_ean, pedidos.ped_cant * productos.pro_precio As total," _
                                             & " productos.pro_volumen, productos.pro_iva, Iif (productos.pro_regulado = 0, 'N', 'S') As pro_regulado," _
                                             & " productos.pro_minvtaxped, productos.pro_maxvtamen, productos.pro_multvta" _
                                             & " From (pedidos Inner Join productos On (productos.pro_id = pedidos.ped_prod And pedidos.ped_cli = " & frm_main.cliente _
                                             & " And pedidos.ped_numero = ?))" _
                                             & " Inner Join lineas On productos.pro_lin = lineas.lin_id" _
                                             & " Where " & SQL_C _
                                             & " And (lineas.lin_descrip = ?)" _
                                             & " And (productos.pro_descrip Like ?" _
                                             & " Or productos.pro_id = ?" _
                                             & " Or productos.pro_ean = ?)" _
                                             & " Order By Iif(IsNumeric(Mid(productos.pro_descrip, 1, 1)) = 1, 'zz' + productos.pro_descrip, productos.pro_descrip)"
                                Else
                                    ' The search uses the Iif stock rule again, not the plain test
                                    ' used for the line without search. An ordered product at 0
                                    ' stock is still found here.
                                    sql = "Select pedidos.ped_cant, productos.pro_id, productos.pro_descrip, productos.pro_cant," _
                                         & " productos.pro_umanejo, productos.pro_precio, productos.pro_precio As pro_costo, productos.pro_ean, pedidos.ped_cant * productos.pro_precio As total," _
                                         & " productos.pro_volumen, productos.pro_iva, Iif (productos.pro_regulado = 0, 'N', 'S') As pro_regulado," _
                                         & " productos.pro_minvtaxped, productos.pro_maxvtamen, productos.pro_multvta" _
                                         & " From (pedidos Inner Join productos On (productos.pro_id = pedidos.ped_prod And pedidos.ped_cli = " & frm_main.cliente _
                                         & " And pedidos.ped_numero = ?))" _
                                         & " Inner Join lineas On productos.pro_lin = lineas.lin_id" _
                                         & " Where " & SQL_C _
                                         & " And productos.pro_cant > Iif(Isnull(pedidos.ped_cant), 0, -1)" _
                                         & " And (lineas.lin_descrip = ?)" _
                                         & " And (productos.pro_descrip Like ?" _
                                         & " Or productos.pro_id = ?" _
                                         & " Or productos.pro_ean = ?)" _
                                         & " Order By Iif(IsNumeric(Mid(productos.pro_descrip, 1, 1)) = 1, 'zz' + productos.pro_descrip, productos.pro_descrip)"
                                End If
                            ElseIf frm_main.type = "Cliente" Then
                                ' The client search within the order and line has the same text as
                                ' the stocked variant above.
                                sql = "Select pedidos.ped_cant, productos.pro_id, productos.pro_descrip, productos.pro_cant," _
                                         & " productos.pro_umanejo, productos.pro_precio, productos.pro_precio As pro_costo, productos.pro_ean, pedidos.ped_cant * productos.pro_precio As total," _
                                         & " productos.pro_volumen, productos.pro_iva, Iif (productos.pro_regulado = 0, 'N', 'S') As pro_regulado," _
                                         & " productos.pro_minvtaxped, productos.pro_maxvtamen, productos.pro_multvta" _
                                         & " From (pedidos Inner Join productos On (productos.pro_id = pedidos.ped_prod And pedidos.ped_cli = " & frm_main.cliente _
                                         & " And pedidos.ped_numero = ?))" _
                                         & " Inner Join lineas On productos.pro_lin = lineas.lin_id" _
                                         & " Where " & SQL_C _
                                         & " And productos.pro_cant > Iif(Isnull(pedidos.ped_cant), 0, -1)" _
                                         & " And (lineas.lin_descrip = ?)" _
                                         & " And (productos.pro_descrip Like ?" _
                                         & " Or productos.pro_id = ?" _
                                         & " Or productos.pro_ean = ?)" _
                                         & " Order By Iif(IsNumeric(Mid(productos.pro_descrip, 1, 1)) = 1, 'zz' + productos.pro_descrip, productos.pro_descrip)"
                            End If
                        Else
                            ' This is a catalogue search inside one line. The Right Outer Join
                            ' keeps matching line products that are not on the order.
                            If frm_main.type = "Vendedor" Or frm_main.type = "Oficina" Then
                                If unidcero = True Then
                                    ' With unidcero True, matching products of the line are listed
                                    ' whatever their pro_cant.
                                    sql = "Select pedidos.ped_cant, productos.pro_id, productos.pro_descrip, productos.pro_cant," _
                                         & " productos.pro_umanejo, productos.pro_precio, productos.pro_precio As pro_costo, productos.pro_ean, pedidos.ped_cant * productos.pro_precio As total," _
                                         & " productos.pro_volumen, productos.pro_iva, Iif (productos.pro_regulado = 0, 'N', 'S') As pro_regulado," _
                                         & " productos.pro_minvtaxped, productos.pro_maxvtamen, productos.pro_multvta" _
                                         & " From (pedidos Right Outer Join productos On (productos.pro_id = pedidos.ped_prod And pedidos.ped_cli = " & frm_main.cliente _
                                         & " And pedidos.ped_numero = ?))" _
                                         & " Inner Join lineas On productos.pro_lin = lineas.lin_id" _
                                         & " Where " & SQL_C _
                                         & " And (lineas.lin_descrip = ?)" _
                                         & " And (productos.pro_descrip Like ?" _
                                         & " Or productos.pro_id = ?" _
                                         & " Or productos.pro_ean = ?)" _
                                         & " Order By Iif(IsNumeric(Mid(productos.pro_descrip, 1, 1)) = 1, 'zz' + productos.pro_descrip, productos.pro_descrip)"
                                Else
                                    ' A catalogue search inside a line applies the Iif stock rule.
                                    ' A product found by pro_id with pro_cant 3 and no order line
                                    ' is shown with an empty quantity.
                                    sql = "Select pedidos.ped_cant, productos.pro_id, productos.pro_descrip, productos.pro_cant," _
                                         & " productos.pro_umanejo, productos.pro_precio, productos.pro_precio As pro_costo, productos.pro_ean, pedidos.ped_cant * productos.pro_precio As total," _
                                         & " productos.pro_volumen, productos.pro_iva, Iif (productos.pro_regulado = 0, 'N', 'S') As pro_regulado," _
                                         & " productos.pro_minvtaxped, productos.pro_maxvtamen, productos.pro_multvta" _
                                         & " From (pedidos Right Outer Join productos On (productos.pro_id = pedidos.ped_prod And pedidos.ped_cli = " & frm_main.cliente _
                                         & " And pedidos.ped_numero = ?))" _
                                         & " Inner Join lineas On productos.pro_lin = lineas.lin_id" _
                                         & " Where " & SQL_C _
                                         & " And productos.pro_cant > Iif(Isnull(pedidos.ped_cant), 0, -1)" _
                                         & " And (lineas.lin_descrip = ?)" _
                                         & " And (productos.pro_descrip Like ?" _
                                         & " Or productos.pro_id = ?" _
                                         & " Or productos.pro_ean = ?)" _
                                         & " Order By Iif(IsNumeric(Mid(productos.pro_descrip, 1, 1)) = 1, 'zz' + productos.pro_descrip, productos.pro_descrip)"
                                End If
                            ElseIf frm_main.type = "Cliente" Then
                                ' The client catalogue search inside a line has the same text as
                                ' the stocked variant above.
                                sql = "Select pedidos.ped_cant, productos.pro_id, productos.pro_descrip, productos.pro_cant," _
                                         & " productos.pro_umanejo, productos.pro_precio, productos.pro_precio As pro_costo, productos.pro_ean, pedidos.ped_cant * productos.pro_precio As total," _
                                         & " productos.pro_volumen, productos.pro_iva, Iif (productos.pro_regulado = 0, 'N', 'S') As pro_regulado," _
                                         & " productos.pro_minvtaxped, productos.pro_maxvtamen, productos.pro_multvta" _
                                         & " From (pedidos Right Outer Join productos On (productos.pro_id = pedidos.ped_prod And pedidos.ped_cli = " & frm_main.cliente _
                                         & " And pedidos.ped_numero = ?))" _
                                         & " Inner Join lineas On productos.pro_lin = lineas.lin_id" _
                                         & " Where " & SQL_C _
                                         & " And productos.pro_cant > Iif(Isnull(pedidos.ped_cant), 0, -1)" _
                                         & " And (lineas.lin_descrip = ?)" _
                                         & " And (productos.pro_descrip Like ?" _
                                         & " Or productos.pro_id = ?" _
                                         & " Or productos.pro_ean = ?)" _
                                         & " Order By Iif(IsNumeric(Mid(productos.pro_descrip, 1, 1)) = 1, 'zz' + productos.pro_descrip, productos.pro_descrip)"
                            End If
                        End If
                    End If
                End If
                ' The grid is unbound before the query runs. If the query returns no rows or
                ' throws, the grid is left empty rather than still showing the previous result.
                dg_productos.DataSource = Nothing
                Dim da As New OleDbDataAdapter
                Dim ds As New DataSet
                ' The command runs the chosen text on the connection opened above.
                Dim pedcomm As New OleDbCommand(sql, cn)
                ' OleDb binds '?' markers by position, not by name. The "?" names are only labels,
                ' and the Add calls must follow the order of the markers in sql. The order number
                ' always goes first because its marker is in the ON clause, ahead of every WHERE
                ' marker.
                pedcomm.Parameters.AddWithValue("?", txt_pedido.Text)
                If lin = "<Últimos ingresos (5 días)>" Then
                    ' The limit is midnight five days before today. Called at 15:00 on day 10,
                    ' DateAdd gives 15:00 on day 5, and .Date truncates that to 00:00 on day 5.
                    ' Typing the parameter as OleDbType.Date makes the provider compare it with
                    ' pro_fechauc as a date rather than as text.
                    pedcomm.Parameters.Add("?", OleDbType.Date).Value = DateAdd(DateInterval.Day, -5, Date.Now).Date
                ElseIf lin <> "<Todos>" And lin <> "<Combos>" Then
                    ' Any other lin value is the line name compared with lineas.lin_descrip.
                    pedcomm.Parameters.AddWithValue("?", lin)
                End If
                ' The three search parameters are added only when prod is not empty. That is the
                ' same condition that chose a query containing the three search markers, so the
                ' marker and parameter counts agree.
                If prod <> "" Then
                    ' The value is wrapped in % wildcards for the Like test, so "caf" is bound as
                    ' "%caf%" and matches those letters anywhere in pro_descrip.
                    pedcomm.Parameters.AddWithValue("?", "%" & prod & "%")
                    ' The next two parameters take prod unchanged for the exact pro_id and pro_ean
                    ' comparisons, in that marker order.
                    pedcomm.Parameters.AddWithValue("?", prod)
                    pedcomm.Parameters.AddWithValue("?", prod)
                End If
                da.SelectCommand = pedcomm
                da.SelectCommand.CommandType = Data.CommandType.Text
                ' Fill uses the connection that is already open and leaves it open. It puts the
                ' result into a new table, ds.Tables(0).
                da.Fill(ds)

                ' The grid is bound and formatted only when rows came back. With zero rows it
                ' stays unbound, so the column indexes below are never touched on an empty result.
                If ds.Tables.Count > 0 Then
                    If ds.Tables(0).Rows.Count > 0 Then
                        ' The grid is bound through the table's DefaultView. The settings below
                        ' address columns by their position in the SELECT list: 0 is ped_cant, 1
                        ' pro_id, 2 pro_descrip, and so on up to 14, pro_multvta. Reordering that
                        ' list in any query would misapply them.
                        dg_productos.DataSource = ds.Tables(0).DefaultView
                        ' Column 0, the order quantity, is the only column left editable. Format
                        ' "0" shows whole numbers without group separators, so 1250 shows as 1250.
                        dg_productos.Columns(0).HeaderText = "Cant."
                        dg_productos.Columns(0).Width = 40
                        dg_productos.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        dg_productos.Columns(0).DefaultCellStyle.Format = "0"
                        dg_productos.Columns(0).ReadOnly = False
                        ' pro_id is hidden but stays in the bound table, so each row still carries
                        ' its product code.
                        dg_productos.Columns(1).HeaderText = "Código"
                        dg_productos.Columns(1).Visible = False
                        dg_productos.Columns(1).ReadOnly = True
                        dg_productos.Columns(2).HeaderText = "Producto"
                        dg_productos.Columns(2).Width = 340
                        dg_productos.Columns(2).ReadOnly = True
                        ' Stock uses N0, which groups thousands and shows no decimals. For
                        ' example, 1234 shows as 1,234 under a culture that uses commas.
                        dg_productos.Columns(3).HeaderText = "Existencia"
                        dg_productos.Columns(3).Width = 70
                        dg_productos.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        dg_productos.Columns(3).DefaultCellStyle.Format = "N0"
                        dg_productos.Columns(3).ReadOnly = True
                        dg_productos.Columns(4).HeaderText = "Empaque"
                        dg_productos.Columns(4).Width = 65
                        dg_productos.Columns(4).ReadOnly = True
                        ' Price uses N2, two decimals, so 12.5 shows as 12.50.
                        dg_productos.Columns(5).HeaderText = "Precio"
                        dg_productos.Columns(5).Width = 70
                        dg_productos.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        dg_productos.Columns(5).DefaultCellStyle.Format = "N2"
                        dg_productos.Columns(5).ReadOnly = True
                        ' Column 6 is pro_precio again under the name pro_costo. It is formatted
                        ' like the price but kept hidden.
                        dg_productos.Columns(6).HeaderText = "Costo"
                        dg_productos.Columns(6).Width = 65
                        dg_productos.Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        dg_productos.Columns(6).DefaultCellStyle.Format = "N2"
                        dg_productos.Columns(6).Visible = False
                        dg_productos.Columns(6).ReadOnly = True
                        dg_productos.Columns(7).HeaderText = "Barras"
                        dg_productos.Columns(7).Width = 107
                        dg_productos.Columns(7).ReadOnly = True
                        ' Total is ped_cant * pro_precio as computed by the query. It is empty for
                        ' products not on the order, and this method does not recompute it when
                        ' the quantity cell is edited.
                        dg_productos.Columns(8).HeaderText = "Total"
                        dg_productos.Columns(8).Width = 65
                        dg_productos.Columns(8).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        dg_productos.Columns(8).DefaultCellStyle.Format = "N2"
                        dg_productos.Columns(8).ReadOnly = True
                        ' Column 9 holds pro_volumen under the header "PVJusto" and is hidden.
                        dg_productos.Columns(9).HeaderText = "PVJusto"
                        dg_productos.Columns(9).Width = 82
                        dg_productos.Columns(9).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        dg_productos.Columns(9).DefaultCellStyle.Format = "N2"
                        dg_productos.Columns(9).ReadOnly = True
                        dg_productos.Columns(9).Visible = False
                        ' pro_iva is shown right-aligned with two decimals.
                        dg_productos.Columns(10).HeaderText = "I.V.A."
                        dg_productos.Columns(10).Width = 48
                        dg_productos.Columns(10).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        dg_productos.Columns(10).DefaultCellStyle.Format = "N2"
                        dg_productos.Columns(10).ReadOnly = True
                        ' Column 11 holds the 'N'/'S' text derived from pro_regulado and is
                        ' hidden.
                        dg_productos.Columns(11).HeaderText = "Reg."
                        dg_productos.Columns(11).Width = 40
                        dg_productos.Columns(11).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        dg_productos.Columns(11).ReadOnly = True
                        dg_productos.Columns(11).Visible = False
                        ' Columns 12 to 14 hold pro_minvtaxped, pro_maxvtamen and pro_multvta. All
                        ' three are hidden and read-only but remain in each row's data.
                        dg_productos.Columns(12).HeaderText = "Min."
                        dg_productos.Columns(12).Width = 40
                        dg_productos.Columns(12).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        dg_productos.Columns(12).ReadOnly = True
                        dg_productos.Columns(12).Visible = False
                        dg_productos.Columns(13).HeaderText = "Max."
                        dg_productos.Columns(13).Width = 40
                        dg_productos.Columns(13).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        dg_productos.Columns(13).ReadOnly = True
                        dg_productos.Columns(13).Visible = False
                        dg_productos.Columns(14).HeaderText = "Mul."
                        dg_productos.Columns(14).Width = 40
                        dg_productos.Columns(14).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        dg_productos.Columns(14).ReadOnly = True
                        dg_productos.Columns(14).Visible = False
                    End If
                End If
                ' Close runs only on the normal path. End Using disposes the connection on both
                ' the normal and the exception path.
                cn.Close()

            End Using
        Catch ex As Exception
            ' The message box is titled "cargar". The method then returns normally, and the grid
            ' may be left unbound.
            MessageBox.Show(ex.Message, "cargar", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
