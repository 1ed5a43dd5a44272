''' <summary>
''' Keeps an editable product list in a grid whose rows hold a key, product code, name, quantity,
''' unit price and a computed line total, while a read-only text box shows the sum of all line
''' totals. The constructor builds the columns before the form loads. The add and remove buttons,
''' also reachable with F7 and F8, change rows and then call CalculaSomaTotal to redo the sum. Key
''' presses in quantity and price cells are filtered by ValidKeyPress, which is hooked up whenever
''' an editing control appears. CellEndEdit recomputes the row total, relying on the grid's Tag,
''' which CellBeginEdit fills before each edit.
''' </summary>
Public Class frmGridView

    Sub New()
        InitializeComponent()
        ' Columns are added here, after InitializeComponent has created dgvDados, so they exist
        ' before Load and before any button can add rows.
        InicializaGrid()
    End Sub

    ''' <summary>
    ''' F7 and F8 reuse the button handlers, so keyboard and mouse take the same path, including the
    ''' sum recalculation.
    ''' </summary>
    Private Sub frmGridView_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F7 : Me.btnAdicionar_Click(sender, e)
            Case Keys.F8 : Me.btnRemoverLinha_Click(sender, e)
        End Select
    End Sub

    Private Sub frmGridView_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'posiciona o form
        Me.CenterToScreen()

        ' The sum box is output only and stays empty until the first row is added.
        txtSomaTotal.ReadOnly = True
        txtSomaTotal.Clear()
    End Sub

    Private Sub InicializaGrid()
        With Me.dgvDados
            .RowHeadersVisible = False
            ' Rows are added and removed only through the buttons, so every row gets a key and the
            ' sum is recomputed.
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToResizeRows = False
            .MultiSelect = False
            .ReadOnly = False

            ' Columns are indexed 0 to 5 in this order, and the handlers below address cells by
            ' position: 3 quantity, 4 price, 5 total.
            .Columns.Add("PK", "Chave Primária")
            .Columns.Add("ProdutoID", "Produto ID")
            .Columns.Add("ProdutoNome", "Nome do Produto")
            .Columns.Add("Quantidade", "Quantidade")
            .Columns("Quantidade").ValueType = GetType(Int32)
            .Columns.Add("Preco", "Preço Unitário")
            .Columns("Preco").ValueType = GetType(Double)
            .Columns.Add("Total", "Total")
            .Columns("Total").ValueType = GetType(Double)

            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            .AutoResizeColumns()

            .Font = New System.Drawing.Font("Tahoma", 8.25!)

            ' The total column is computed, never typed, and styled to stand apart from the
            ' editable cells.
            With .Columns("Total")
                .ReadOnly = True
                .DefaultCellStyle.BackColor = Color.LightGoldenrodYellow
                .DefaultCellStyle.ForeColor = Color.Red
                .DefaultCellStyle.Font = New Font(dgvDados.Font, FontStyle.Bold)
            End With
            With .ColumnHeadersDefaultCellStyle
                .BackColor = Color.Navy
                .ForeColor = Color.White
                .Font = New System.Drawing.Font("Tahoma", 8.25!)
                .Font = New Font(dgvDados.Font, FontStyle.Bold)
            End With


            ' Indexes 3 to 5 are Quantidade, Preco and Total, the numeric columns, so their
            ' headers and cells are right-aligned.
            For index As Byte = 3 To 5
                .Columns(index).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(index).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            Next
        End With

    End Sub

    Private Sub btnAdicionar_Click(sender As Object, e As EventArgs) Handles btnAdicionar.Click

        ' On an empty grid rowIndex is -1, the block below is skipped, and the first key is 1.
        Dim rowIndex As Integer = dgvDados.Rows.Count - 1
        Dim chavePrimaria As Integer = 1
        Dim linha As New DataGridViewRow

        ' The new key is the last row's key plus one: with a last key of 4 the new row gets 5,
        ' "PROD005", "Produto 5", quantity 1 and zero price and total.
        If (rowIndex >= 0) Then
            ' pega a última linha
            linha = dgvDados.Rows.OfType(Of DataGridViewRow).Last()
            ' incrementa o campo chave 
            chavePrimaria = linha.Cells(0).Value + 1
        End If

        ' inicializa os dados
        Dim dados As String() = {CStr(chavePrimaria),
                                 "PROD00" & CStr(chavePrimaria),
                                 "Produto " & CStr(chavePrimaria),
                                 CStr(1),
                                 CStr(0.0),
                                 CStr(0.0)}

        ' adiciona uma nova linha no dgv
        dgvDados.Rows.Add(dados)

        ' seta o último campo para editar 
        dgvDados.CurrentCell = dgvDados.Rows(dgvDados.RowCount - 1).Cells(3)

        ' The quantity cell of the new row is made current and the grid gets focus, so typing can
        ' start at once.
        dgvDados.Focus()

        ' calcula o total do campo Preco
        CalculaSomaTotal()

    End Sub

    Private Sub btnRemoverLinha_Click(sender As Object, e As EventArgs) Handles btnRemover.Click

        If (dgvDados.RowCount = 0) Then Exit Sub

        ' The current row is removed wherever it sits; because new keys come from the last row, a
        ' key is reused only when the last row was the one removed.
        dgvDados.Rows.Remove(dgvDados.CurrentRow)

        dgvDados.Refresh()

        ' With no rows left the sum box is emptied rather than showing 0.00, matching its state at
        ' load.
        If (dgvDados.RowCount > 0) Then
            CalculaSomaTotal()
        Else
            txtSomaTotal.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Adds column 5 of every row, using the text box itself as the running total and reading it
    ''' back with CDbl each step; totals 2 and 3.5 end as 5.50, written with the current culture's
    ''' separators.
    ''' </summary>
    Private Sub CalculaSomaTotal()
        Dim i As Integer

        txtSomaTotal.Text = "0.00"

        For i = 0 To dgvDados.RowCount - 1
            txtSomaTotal.Text = CDbl(txtSomaTotal.Text) + CDbl(dgvDados.Rows(i).Cells(5).Value)
        Next
        txtSomaTotal.Text = Format(CDbl(txtSomaTotal.Text), "#,##0.00")
    End Sub

    ''' <summary>
    ''' Runs before any cell enters edit mode, not only quantity or price, and rewrites the row
    ''' total from the row's current quantity and price.
    ''' </summary>
    Private Sub dgvDados_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles dgvDados.CellBeginEdit

        Dim quantidade As Integer
        Dim preco As Double

        quantidade = dgvDados.Rows(e.RowIndex).Cells(3).Value
        preco = dgvDados.Rows(e.RowIndex).Cells(4).Value

        ' guarda a quantidade anterior, que CellEndEdit restaura se a nova não for maior que zero
        dgvDados.Tag = quantidade

        dgvDados.Rows(e.RowIndex).Cells(5).Value = (quantidade * preco).ToString("#,##0.00")

    End Sub

    Private Sub dgvDados_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvDados.CellEndEdit

        ' Only edits to quantity and price (columns 3 and 4) recompute anything; edits to other
        ' columns leave the totals as they are.
        Select Case e.ColumnIndex

            Case 3, 4

                Dim quantidade As Integer
                Dim preco As Double

                ' An empty cell (DBNull, or "" as the grid hands back under Mono) becomes 0 so the
                ' conversion to Integer below does not fail.
                If IsDBNull(dgvDados.Rows(e.RowIndex).Cells(3).Value) OrElse CStr(dgvDados.Rows(e.RowIndex).Cells(3).Value) = "" Then dgvDados.Rows(e.RowIndex).Cells(3).Value = 0

                quantidade = dgvDados.Rows(e.RowIndex).Cells(3).Value

                ' para impedir digitar quantidade negativa.
                If (quantidade <= 0) Then
                    ' For example, typing 0 over a quantity of 3 puts 3 back, the value saved at
                    ' CellBeginEdit.
                    dgvDados.Rows(e.RowIndex).Cells(3).Value = dgvDados.Tag
                    quantidade = dgvDados.Tag
                End If

                If IsDBNull(dgvDados.Rows(e.RowIndex).Cells(4).Value) OrElse CStr(dgvDados.Rows(e.RowIndex).Cells(4).Value) = "" Then dgvDados.Rows(e.RowIndex).Cells(4).Value = 0.0

                preco = dgvDados.Rows(e.RowIndex).Cells(4).Value
                dgvDados.Tag = preco

                ' para impedir digitar -0.00 no campo preço
                If preco < 0 Then
                    dgvDados.Rows(e.RowIndex).Cells(4).Value = dgvDados.Tag
                    preco = dgvDados.Tag
                End If

                ' The total is stored as formatted text, e.g. quantity 3 and price 2.5 give 7.50,
                ' which CalculaSomaTotal later reads back with CDbl.
                dgvDados.Rows(e.RowIndex).Cells(5).Value = (quantidade * preco).ToString("#,##0.00")

                ' calcula o total do campo Preco
                CalculaSomaTotal()

        End Select

    End Sub

    ''' <summary>
    ''' The grid reuses its editing control across cells, so removing the handler first keeps it
    ''' from being attached twice; once attached it also fires in other columns, which is why
    ''' ValidKeyPress checks the current column itself.
    ''' </summary>
    Private Sub dgvDados_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgvDados.EditingControlShowing

        Select Case dgvDados.Columns(dgvDados.CurrentCell.ColumnIndex).Name
            Case "Quantidade", "Preco"

                ' remove o handle e acrescenta novamente
                '  este evento funciona a cada caracter digitado no textbox.
                RemoveHandler e.Control.KeyPress, AddressOf ValidKeyPress
                AddHandler e.Control.KeyPress, AddressOf ValidKeyPress
        End Select
    End Sub

    Private Sub ValidKeyPress(sender As Object, e As KeyPressEventArgs)

        ' transforma o sender em textbox para pegar os valores
        Dim txtPreco = CType(sender, TextBox)

        ' Setting Handled discards the key: quantity takes only digits and backspace, price also
        ' takes a single comma as decimal separator, and other columns let every key through.
        Select Case dgvDados.CurrentCell.ColumnIndex
            Case 3
                Select Case e.KeyChar
                    Case "0"c To "9"c : Exit Select ' numerais
                    Case Is = ControlChars.Back : Exit Select ' backspace
                    Case Else : e.Handled = True
                End Select
            Case 4
                Select Case e.KeyChar
                    Case "0"c To "9"c : Exit Select ' numerais
                    Case Is = ","c
                        ' condição para permitir apenas um ","
                        If InStr(txtPreco.Text, ",") <> 0 Then e.Handled = True
                    Case Is = ControlChars.Back : Exit Select ' backspace
                    Case Else : e.Handled = True ' não permite digitar
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Closing this form ends the whole application.
    ''' </summary>
    Private Sub frmGridView_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        MyBase.Dispose()
        Application.Exit()
    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' The link target is read from the label's Tag, so Tag must hold it for the click to open
        ' anything.
        Process.Start(LinkLabel1.Tag.ToString())
    End Sub

End Class
