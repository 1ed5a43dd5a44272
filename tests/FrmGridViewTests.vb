Imports System.Globalization
Imports System.Reflection
Imports System.Threading

' Drives the real form as a user does, under the pt-BR culture that the program is made for.
Public Class FrmGridViewTests
    Implements IDisposable

    ''' <summary>
    ''' The form under test, built fresh in the constructor, so each test starts from an empty grid.
    ''' </summary>
    Private ReadOnly form As frmGridView
    Private ReadOnly grid As DataGridView
    Private ReadOnly total As TextBox

    Sub New()
        ' Set before the form is built, so values the tests type and compare, such as "1,5" and
        ' "4,50", use a comma as the decimal sign.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
        form = New frmGridView()
        form.Show()
        ' Both controls are looked up by name among the form's direct children only; a control
        ' nested inside a container would come back as Nothing.
        grid = CType(form.Controls("dgvDados"), DataGridView)
        total = CType(form.Controls("txtSomaTotal"), TextBox)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
    End Sub

    ' Raises a protected On... event method, as the control does when a key comes in.
    Private Shared Sub Raise(target As Control, method As String, args As EventArgs)
        ' GetMethod finds the protected method declared on Control, and Invoke dispatches it
        ' virtually, so any override on the target's own type runs.
        GetType(Control).GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(target, {args})
    End Sub

    Private Sub Tecla(key As Keys)
        ' The key goes to the form, not the grid, so these tests exercise the form's own key
        ' handling.
        Raise(form, "OnKeyDown", New KeyEventArgs(key))
    End Sub

    Private Sub Clicar(botao As String)
        CType(form.Controls(botao), Button).PerformClick()
    End Sub

    ' Opens the cell for editing and puts the text in its editing control.
    Private Sub Digitar(row As Integer, column As Integer, text As String)
        grid.CurrentCell = grid.Rows(row).Cells(column)
        ' Passing True selects the cell's text, and the next line then replaces it whole.
        grid.BeginEdit(True)
        grid.EditingControl.Text = text
    End Sub

    Private Sub Editar(row As Integer, column As Integer, text As String)
        Digitar(row, column, text)
        ' Committing the edit is what lets the form recompute the row and the overall total.
        grid.EndEdit()
    End Sub

    ' Adds a line by F7 and types its quantity and price.
    Private Sub Linha(quantidade As String, preco As String)
        Tecla(Keys.F7)
        ' The row F7 just added is the last one; column 3 holds the quantity and column 4 the unit
        ' price, in header order.
        Editar(grid.RowCount - 1, 3, quantidade)
        Editar(grid.RowCount - 1, 4, preco)
    End Sub

    ' Types one key into the cell being edited, and tells whether the filter took it.
    Private Function Aceita(column As Integer, text As String, key As Char) As Boolean
        Digitar(0, column, text)
        Dim args As New KeyPressEventArgs(key)
        Raise(grid.EditingControl, "OnKeyPress", args)
        ' Cancelling drops the typed text, so row 0 keeps its values between the checks in one
        ' test.
        grid.CancelEdit()
        grid.EndEdit()
        ' A rejected key is one the handler marked Handled.
        Return Not args.Handled
    End Function

    Private Function Celula(row As Integer, column As Integer) As String
        Return CStr(grid.Rows(row).Cells(column).Value)
    End Function

    <Fact>
    Public Sub InicioMostraColunasETotalVazio()
        Assert.Equal("DataGridView  Dinâmico", form.Text)
        Assert.Equal({"Chave Primária", "Produto ID", "Nome do Produto", "Quantidade", "Preço Unitário", "Total"},
                     grid.Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.HeaderText).ToArray())
        Assert.True(grid.Columns("Total").ReadOnly)
        Assert.Equal("", total.Text)
        Assert.True(total.ReadOnly)
    End Sub

    <Fact>
    Public Sub AdicionarPorBotaoEF7()
        Clicar("btnAdicionar")
        Tecla(Keys.F7)
        Tecla(Keys.F7)
        For i = 0 To 2
            Dim chave = CStr(i + 1)
            ' Take(5) leaves out the Total column; each new row starts with quantity "1" and price
            ' "0".
            Assert.Equal({chave, "PROD00" & chave, "Produto " & chave, "1", "0"},
                         grid.Rows(i).Cells.Cast(Of DataGridViewCell).Take(5).Select(Function(c) CStr(c.Value)).ToArray())
        Next
        Assert.Equal(2, grid.CurrentCell.RowIndex)
        Assert.Equal(3, grid.CurrentCell.ColumnIndex)
        ' Every price is 0, so the sum is "0,00" rather than empty.
        Assert.Equal("0,00", total.Text)

        grid.CurrentCell = grid.Rows(1).Cells(0)
        Clicar("btnRemover")
        Tecla(Keys.F7)
        ' After key 2 is removed, two rows are left, yet the new row gets key 4, so a key is not
        ' taken from the row count.
        Assert.Equal("4", Celula(2, 0))

        ' Past 256 lines the total is still summed.
        While grid.RowCount < 257
            Tecla(Keys.F7)
        End While
        Assert.Equal("0,00", total.Text)
    End Sub

    <Fact>
    Public Sub RemoverPorBotaoEF8SomaDeNovo()
        ' The rows total 3 × 1,5 = 4,50 and 2 × 12,25 = 24,50.
        Linha("3", "1,5")
        Linha("2", "12,25")

        grid.CurrentCell = grid.Rows(0).Cells(0)
        Clicar("btnRemover")
        Assert.Equal(1, grid.RowCount)
        Assert.Equal("24,50", total.Text)

        Tecla(Keys.F8)
        Assert.Equal(0, grid.RowCount)
        ' With no rows left, the total shows empty text, not "0,00".
        Assert.Equal("", total.Text)

        ' A second F8 on an empty grid must change nothing.
        Tecla(Keys.F8)
        Assert.Equal(0, grid.RowCount)
        Assert.Equal("", total.Text)
    End Sub

    <Fact>
    Public Sub EditarQuantidadeEPrecoCalculaTotais()
        Linha("3", "1,5")
        Assert.Equal("4,50", Celula(0, 5))
        Linha("2", "12,25")
        Assert.Equal("24,50", Celula(1, 5))
        ' 4,50 + 24,50 = 29,00.
        Assert.Equal("29,00", total.Text)
    End Sub

    <Fact>
    Public Sub QuantidadeZeroOuApagadaVoltaAAnterior()
        Linha("2", "12,25")
        For Each texto In {"0", ""}
            Editar(0, 3, texto)
            ' Both a zero and a blank quantity put back the earlier value 2, so the totals stay at
            ' 24,50.
            Assert.Equal("2", Celula(0, 3))
            Assert.Equal("24,50", Celula(0, 5))
            Assert.Equal("24,50", total.Text)
        Next
    End Sub

    <Fact>
    Public Sub FiltroDeTeclas()
        Tecla(Keys.F7)
        For Each key In "09" & ControlChars.Back
            Assert.True(Aceita(3, "1", key))
            Assert.True(Aceita(4, "1", key))
        Next
        For Each key In "a-"
            Assert.False(Aceita(3, "1", key))
        Next
        ' The price column takes one comma, but a second comma and the period are refused.
        Assert.True(Aceita(4, "1", ","c))
        Assert.False(Aceita(4, "1,", ","c))
        Assert.False(Aceita(4, "1", "a"c))
        Assert.False(Aceita(4, "1", "."c))
    End Sub

    <Fact>
    Public Sub FecharDescartaOForm()
        form.Close()
        ' Closing a form shown without a dialog disposes it.
        Assert.True(form.IsDisposed)
    End Sub

End Class
