''' <summary>
''' A lookup dialog that shows one period's chart of accounts as a four-level tree (naturaleza,
''' clase, subclase, imputable account) and returns the code of the account the user picks. On load
''' it takes the period from the form's Tag and the segment widths from ClsParametrosCon, then
''' Carga_Plan runs four queries and builds only those branches that lead to at least one imputable
''' account with marcaItem = 1. Button1 rebuilds the tree and highlights the leaves whose
''' description or code contains the search text, and pressing Enter in TextBox1 runs the same
''' search. Double-clicking a leaf stores its code without dashes in retornoString and closes the
''' form.
''' </summary>
Public Class ayuPlandeCuentaItem
    ''' <summary>
    ''' Period used to filter every query, taken from the form's Tag on load.
    ''' </summary>
    Dim periodo As Integer
    ''' <summary>
    ''' Padding widths for the naturaleza, clase, subclase and account segments of a code; the
    ''' naturaleza width is fixed at 1 and the others are read from the parameters.
    ''' </summary>
    Dim lnatu As Integer
    Dim lclas As Integer
    Dim lsub As Integer
    Dim lcue As Integer

    Dim ParametrosCon As Inventario.ClsParametrosCon


    ''' <summary>
    ''' The widths must be set before Carga_Plan runs, because arma_codigo and every node Tag pad
    ''' with them.
    ''' </summary>
    Private Sub ayuIFRS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ParametrosCon = New Inventario.ClsParametrosCon(StrCon)
        ParametrosCon.Leer()

        ' The caller must set Tag before showing the form; the value is converted implicitly, so a
        ' non-numeric Tag throws here.
        periodo = Me.Tag
        lnatu = 1
        lclas = ParametrosCon.Largo_cla
        lsub = ParametrosCon.Largo_sub
        lcue = ParametrosCon.Largo_cta


        Carga_Plan()
        ' Index 0 makes Button1_Click search by description; any other index searches by code.
        ComboBox1.SelectedIndex = 0
        TextBox1.Clear()
        TextBox1.Focus()
        TextBox1.Select()

        LblInfo.Text = ""

    End Sub

    ''' <summary>
    ''' Rebuilds the whole tree. It loads four tables and then nests them by matching the key
    ''' columns, dropping any node whose subtree would contain no imputable account.
    ''' </summary>
    Private Sub Carga_Plan()
        ' Only the children of the fixed root are cleared, so repeated calls from the search
        ' button start from an empty tree.
        AdvTree1.Nodes(0).Nodes.Clear()

        Dim cn As New SqlClient.SqlConnection(StrCon)
        Dim consulta As String
        'Obtengo las naturalezas
        consulta = "SELECT Cuenta,Naturaleza,Clase,Subclase,descripcion,imputacion FROM conPlanCuentas WHERE naturaleza > 0 AND  clase=0 AND Periodo = " & periodo.ToString
        consulta = consulta & " order by naturaleza "
        Dim consulta_clases As String
        'Obtengo las clases
        consulta_clases = "SELECT Cuenta,Naturaleza,Clase,Subclase,descripcion,imputacion FROM conPlanCuentas WHERE clase > 0 and subclase = 0  AND Periodo = " & periodo.ToString
        consulta_clases = consulta_clases & "order by clase"
        Dim consulta_subclases As String
        ' Obtengo las subclases
        consulta_subclases = "SELECT Cuenta,Naturaleza,Clase,Subclase,descripcion,imputacion FROM conPlanCuentas WHERE subclase > 0 and imputacion = 0 AND Periodo = " & periodo.ToString
        consulta_subclases = consulta_subclases & "order by subclase"
        Dim consulta_imp As String
        'Obtengo los de imputacion 
        consulta_imp = "SELECT Cuenta,Naturaleza,Clase,Subclase,descripcion,imputacion FROM conPlanCuentas WHERE marcaItem = 1 AND imputacion > 0 AND Periodo = " & periodo.ToString
        consulta_imp = consulta_imp & "order by cuenta"


        Dim myDataAdapter As SqlClient.SqlDataAdapter

        ' The connection is opened before the Try, and Finally closes it even if one of the Fill
        ' calls throws.
        cn.Open()
        Dim DSplan As New DataSet
        Try
        myDataAdapter = New SqlClient.SqlDataAdapter("", cn)
        myDataAdapter.SelectCommand.CommandText = consulta
        myDataAdapter.Fill(DSplan, "Naturalezas")
        myDataAdapter.SelectCommand.CommandText = consulta_clases
        myDataAdapter.Fill(DSplan, "Clases")
        myDataAdapter.SelectCommand.CommandText = consulta_subclases
        myDataAdapter.Fill(DSplan, "Subclases")
        myDataAdapter.SelectCommand.CommandText = consulta_imp
        myDataAdapter.Fill(DSplan, "Imputacion")
        Finally
            cn.Close()
            cn.Dispose()
        End Try

        ' Tables are read by index, so their order must match the order of the Fill calls above.
        Dim DtablePlan As DataTable = DSplan.Tables(0)
        Dim DtablePlanClases As DataTable = DSplan.Tables(1)
        Dim DtablePlanSubclases As DataTable = DSplan.Tables(2)
        Dim DtablePlanImp As DataTable = DSplan.Tables(3)
        AdvTree1.CellEdit = False

        ' A naturaleza gets a node only if some imputable row shares its Naturaleza; for example,
        ' if no leaf has Naturaleza 3, then naturaleza 3 is not shown.
        For Each dr As DataRow In DtablePlan.Rows
            Dim band As Boolean = False
            For Each CtaImp As DataRow In DtablePlanImp.Rows
                If dr("Naturaleza") = CtaImp("Naturaleza") Then ' Si la cuenta tiene una cuenta imputable 
                    band = True
                    Exit For
                End If
            Next
            If band = True Then
                Dim naturaleza As New DevComponents.AdvTree.Node
                naturaleza.Image = My.Resources.FolderClosed
                naturaleza.Cells.Add(New DevComponents.AdvTree.Cell(dr("descripcion").ToString))
                ' With widths 1, 1, 2 and 4, a naturaleza row 1 with clase 0 and subclase 0 gives
                ' "1-0-00-0000", because the omitted account pads to zeros.
                naturaleza.Text = arma_codigo(dr("Naturaleza"), (dr("Clase")), dr("Subclase"))
                naturaleza.Tag = dr("Naturaleza").ToString.PadLeft(lnatu, "0")
                AdvTree1.Nodes(0).Nodes.Add(naturaleza)

                For Each DrPlanClases As DataRow In DtablePlanClases.Rows
                    If dr("Naturaleza") = DrPlanClases("Naturaleza") Then
                        ' band is reset for each clase so that the previous level's match does not
                        ' carry over.
                        band = False
                        For Each CtaImp As DataRow In DtablePlanImp.Rows
                            If DrPlanClases("Naturaleza") = CtaImp("Naturaleza") And DrPlanClases("clase") = CtaImp("Clase") Then
                                band = True
                                Exit For
                            End If
                        Next
                        If band = True Then
                            Dim clase As New DevComponents.AdvTree.Node
                            clase.Image = My.Resources.FolderClosed
                            clase.Cells.Add(New DevComponents.AdvTree.Cell(DrPlanClases("descripcion").ToString))
                            clase.Text = arma_codigo(DrPlanClases("Naturaleza"), DrPlanClases("Clase"), DrPlanClases("Subclase"))
                            clase.Tag = DrPlanClases("clase").ToString.PadLeft(lclas, "0")
                            naturaleza.Nodes.Add(clase)

                            For Each DrPlanSubClases As DataRow In DtablePlanSubclases.Rows
                                ' Subclase numbers are matched together with clase and naturaleza,
                                ' because the same subclase number can occur under different
                                ' parents.
                                If DrPlanClases("Clase") = DrPlanSubClases("Clase") And DrPlanClases("Naturaleza") = DrPlanSubClases("Naturaleza") Then
                                    band = False
                                    For Each CtaImp As DataRow In DtablePlanImp.Rows
                                        If DrPlanSubClases("Naturaleza") = CtaImp("Naturaleza") And DrPlanSubClases("clase") = CtaImp("Clase") And DrPlanSubClases("subclase") = CtaImp("Subclase") Then
                                            band = True
                                            Exit For
                                        End If
                                    Next
                                    If band = True Then
                                        Dim subclase As New DevComponents.AdvTree.Node
                                        subclase.Image = My.Resources.FolderClosed
                                        subclase.Cells.Add(New DevComponents.AdvTree.Cell(DrPlanSubClases("descripcion").ToString))
                                        subclase.Text = arma_codigo(DrPlanSubClases("Naturaleza"), DrPlanSubClases("Clase"), DrPlanSubClases("Subclase"))
                                        subclase.Tag = DrPlanSubClases("subclase").ToString.PadLeft(lsub, "0")
                                        clase.Nodes.Add(subclase)

                                        ' Every imputable row matching all three keys becomes a
                                        ' leaf, in the table's order.
                                        For Each DrCuentaImp As DataRow In DtablePlanImp.Rows
                                            If DrCuentaImp("SubClase") = DrPlanSubClases("SubClase") And DrCuentaImp("Clase") = DrPlanSubClases("Clase") And DrCuentaImp("Naturaleza") = DrPlanSubClases("Naturaleza") Then
                                                Dim nodo_cuenta_imp As New DevComponents.AdvTree.Node
                                                nodo_cuenta_imp.Image = My.Resources.Accounting16
                                                nodo_cuenta_imp.Cells.Add(New DevComponents.AdvTree.Cell(CType(DrCuentaImp("descripcion").ToString, String)))
                                                nodo_cuenta_imp.Name = DrCuentaImp("descripcion").ToString
                                                ' With widths 1, 1, 2 and 4, naturaleza 1, clase 2,
                                                ' subclase 3 and imputacion 15 give "1-2-03-0015".
                                                nodo_cuenta_imp.Text = arma_codigo(CType(DrCuentaImp("Naturaleza"), String), CType(DrCuentaImp("Clase"), String), CType(DrCuentaImp("Subclase"), String), CType(DrCuentaImp("imputacion"), String))
                                                nodo_cuenta_imp.Tag = DrCuentaImp("imputacion").ToString.PadLeft(lcue, "0")
                                                subclase.Nodes.Add(nodo_cuenta_imp)
                                            End If
                                        Next
                                    End If
                                End If
                            Next
                        End If
                    End If
                Next
            End If
        Next
        AdvTree1.AllowUserToReorderColumns = False
        AdvTree1.MultiNodeDragDropAllowed = False
        AdvTree1.DragDropEnabled = False
    End Sub

    ''' <summary>
    ''' Level 4 is the leaf level under the root, so double-clicks on folder nodes are ignored. The
    ''' leaf above returns "12030015".
    ''' </summary>
    Private Sub AdvTree2_NodeDoubleClick(ByVal sender As Object, ByVal e As DevComponents.AdvTree.TreeNodeMouseEventArgs) Handles AdvTree1.NodeDoubleClick
        If e.Node.Level = 4 Then
            retornoString = e.Node.Text.Replace("-", "")
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Reloading first clears the bold style and the expansion left by the previous search. An
    ''' empty search text exits after the reload and leaves LblInfo as it was.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        AdvTree1.MultiSelect = True
        Carga_Plan()
        If TextBox1.Text.Trim = "" Then Exit Sub
        Dim groupstyle As New DevComponents.DotNetBar.ElementStyle
        Dim result As Integer

        groupstyle.TextColor = Color.Navy
        groupstyle.Font = New Font(AdvTree1.Font.FontFamily, AdvTree1.Font.Size, FontStyle.Bold)
        groupstyle.Name = "groupstyle"
        Dim txtSinGuion, txtConGuiones As String
        ' The search walks exactly four levels below the root, so it only ever tests leaves.
        For Each nodo_1 As DevComponents.AdvTree.Node In AdvTree1.Nodes(0).Nodes
            For Each nodo_2 As DevComponents.AdvTree.Node In nodo_1.Nodes
                For Each nodo_3 As DevComponents.AdvTree.Node In nodo_2.Nodes
                    For Each nodo_4 As DevComponents.AdvTree.Node In nodo_3.Nodes
                        ' The description search is case-insensitive and uses Cells(1), the
                        ' description cell added in Carga_Plan.
                        If ComboBox1.SelectedIndex = 0 Then
                            txtSinGuion = nodo_4.Cells(1).Text
                            If nodo_4.Cells(1).Text.ToUpper.Contains(TextBox1.Text.ToString.ToUpper) Then
                                ' All three ancestors are expanded so that the highlighted leaf is
                                ' visible.
                                nodo_4.Parent.Parent.Parent.Expand()
                                nodo_4.Parent.Parent.Expand()
                                nodo_4.Parent.Expand()
                                nodo_4.Style = groupstyle
                                result = result + 1
                            End If
                        Else
                            ' The code search is case-sensitive and tests both the dashed code and
                            ' the code with dashes removed, so "12030015" and "03-0015" both match
                            ' "1-2-03-0015".
                            txtSinGuion = nodo_4.Cells(0).Text
                            txtConGuiones = nodo_4.Cells(0).Text.Replace("-", "")
                            If txtSinGuion.Contains(TextBox1.Text.ToString) Or txtConGuiones.Contains(TextBox1.Text.ToString) Then
                                nodo_4.Parent.Parent.Parent.Expand()
                                nodo_4.Parent.Parent.Expand()
                                nodo_4.Parent.Expand()
                                nodo_4.Style = groupstyle
                                result = result + 1
                            End If
                        End If
                    Next
                Next
            Next
        Next
        ' Shows how many leaves matched; zero is shown when nothing matched.
        LblInfo.Text = result.ToString & " Resultados"
    End Sub

    ''' <summary>
    ''' Depth-first search over a WinForms TreeView that uses an explicit stack instead of
    ''' recursion. Every node is visited once and tested before its children are pushed, so siblings
    ''' come out in reverse order.
    ''' </summary>
    Private Function FindNodeText(treeView As TreeView, nodeText As String, matchWholeWord As Boolean) As List(Of TreeNode)
        Dim foundNodes As New List(Of TreeNode)()
        Dim stk = New Stack(Of TreeNode)()

        ' push all nodes onto stack
        For i = 0 To treeView.Nodes.Count - 1
            stk.Push(treeView.Nodes(i))
        Next

        Do While stk.Count <> 0
            Dim nd As TreeNode = stk.Pop()
            If matchWholeWord Then

                ' match whole word
                If nd.Text = nodeText Then
                    foundNodes.Add(nd)
                End If
            Else

                ' match partial
                If nd.Text.Contains(nodeText) Then
                    foundNodes.Add(nd)
                End If
            End If
            For i = 0 To nd.Nodes.Count - 1
                stk.Push(nd.Nodes(i))
            Next
        Loop
        Return foundNodes
    End Function
    ''' <summary>
    ''' Joins the four segments with dashes, left-padding each to its configured width. When cuenta
    ''' is omitted, its segment becomes all zeros.
    ''' </summary>
    Private Function arma_codigo(ByVal nat As String, ByVal clase As String, ByVal subclase As String, Optional ByVal cuenta As String = "") As String
        nat = nat.PadLeft(lnatu, "0")
        clase = clase.PadLeft(lclas, "0")
        subclase = subclase.PadLeft(lsub, "0")
        Dim codigo As String

        codigo = nat & "-" & clase & "-" & subclase & "-" & cuenta.PadLeft(lcue, "0")
        Return codigo
    End Function

    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        ' Enter triggers the search button; marking the key as handled keeps the TextBox from
        ' processing the Enter keystroke itself.
        If e.KeyChar = Chr(CInt(Keys.Enter)) Then
            e.Handled = True
            Button1.PerformClick()
        End If
    End Sub
End Class
