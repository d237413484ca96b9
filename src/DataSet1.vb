''' <summary>
''' The typed data set of the diary: seven tables, each keyed by an auto-increment ID. Rows stay in
''' the Added state, so a deleted row leaves its table at once, and after ReadXml the next ID
''' continues past the highest one read.
''' </summary>
Public Class DataSet1
    Inherits DataSet
    ''' <summary>
    ''' The seven tables are created with the data set and never replaced, so every caller that goes
    ''' through Form1.DataSet11 reaches the same table objects that Clear, WriteXml and ReadXml work
    ''' on.
    ''' </summary>
    Public ReadOnly Account As New AccountDataTable
    Public ReadOnly ArcMove As New ArcMoveDataTable
    Public ReadOnly Category As New CategoryDataTable
    Public ReadOnly Payee As New PayeeDataTable
    Public ReadOnly Currency As New CurrencyDataTable
    Public ReadOnly Budget As New BudgetDataTable
    Public ReadOnly BudgetDistrib As New BudgetDistribDataTable

    Public Sub New()
        ' The name given to the base becomes the DataSetName, which WriteXml writes as the root
        ' element of the saved XML.
        MyBase.New("DataSet1")
        ' Only tables added to Tables take part in Clear, WriteXml and ReadXml. No DataRelation or
        ' foreign key is defined between them, so IDs stored in another table's integer columns
        ' are plain numbers that no constraint checks.
        Me.Tables.Add(Me.Account)
        Me.Tables.Add(Me.ArcMove)
        Me.Tables.Add(Me.Category)
        Me.Tables.Add(Me.Payee)
        Me.Tables.Add(Me.Currency)
        Me.Tables.Add(Me.Budget)
        Me.Tables.Add(Me.BudgetDistrib)
    End Sub

    ''' <summary>
    ''' Shared base of all seven tables. It builds the integer ID key column followed by the named
    ''' columns, and it makes the table create rows of type TRow, so Rows can be cast to the typed
    ''' row class.
    ''' </summary>
    Public MustInherit Class IDTable(Of TRow As DataRow)
        Inherits DataTable

        Protected Sub New(ByVal Name As String, ByVal ColumnNames() As String, ByVal ColumnTypes() As Type)
            MyBase.New(Name)
            ' ID is added first so that it is column 0, which AddIDRow relies on. With the default
            ' seed 0 and step 1, the first three rows get IDs 0, 1 and 2. An ID of -1, which Form2
            ' stores for no category or payee, therefore never names a row.
            Dim IDColumn As DataColumn = Me.Columns.Add("ID", GetType(Integer))
            IDColumn.AutoIncrement = True
            ' The primary key is what lets Rows.Find in FindByID look a row up by ID. It also
            ' enforces uniqueness, so adding a row whose ID is already taken throws a
            ' ConstraintException.
            Me.PrimaryKey = New DataColumn() {IDColumn}
            ' ColumnNames and ColumnTypes are paired by index, so ColumnTypes must be at least as
            ' long as ColumnNames or the indexing throws.
            For i As Integer = 0 To ColumnNames.Length - 1
                Me.Columns.Add(ColumnNames(i), ColumnTypes(i))
            Next
        End Sub

        ''' <summary>
        ''' Used with the default Item property as the bound of index loops such as Form2's, which
        ''' run from 0 to Count - 1.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Gives callers Table(i). The cast succeeds because NewRowFromBuilder builds TRow objects,
        ''' and an index outside 0 to Count - 1 throws.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As TRow
            Get
                Return CType(Me.Rows(index), TRow)
            End Get
        End Property

        ''' <summary>
        ''' Rows.Find returns Nothing when no row has this ID, and the cast keeps Nothing. This is
        ''' why AccountReq and CurrencySign test the result before using it.
        ''' </summary>
        Public Function FindByID(ByVal ID As Integer) As TRow
            Return CType(Me.Rows.Find(ID), TRow)
        End Function

        ''' <summary>
        ''' Adds a row whose columns after ID take Values in order.
        ''' </summary>
        Protected Function AddIDRow(ByVal ParamArray Values() As Object) As TRow
            ' NewRow goes through NewRowFromBuilder, so Row is already a TRow, and its ID cell has
            ' already taken the next auto-increment value.
            Dim Row As DataRow = Me.NewRow()
            For i As Integer = 0 To Values.Length - 1
                ' The offset of one skips the ID column, so Values must follow the column order
                ' given to the constructor. More values than columns throws. Fewer values leave
                ' the remaining cells DBNull, and the Integer and Date getters cannot convert
                ' DBNull.
                Row(i + 1) = Values(i)
            Next
            ' The key check runs here, and Find only sees the row from this point on.
            Me.Rows.Add(Row)
            Return CType(Row, TRow)
        End Function

        ''' <summary>
        ''' This and NewRowFromBuilder make NewRow, and ReadXml when it loads rows, create TRow
        ''' objects instead of plain DataRow.
        ''' </summary>
        Protected Overrides Function GetRowType() As Type
            Return GetType(TRow)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            ' Calls the public constructor of TRow that takes a DataRowBuilder. Each row class
            ' below declares one, and a row class without it would make this call throw.
            Return CType(Activator.CreateInstance(GetType(TRow), New Object() {builder}), DataRow)
        End Function
    End Class

    ''' <summary>
    ''' Base of the typed rows; it gives each row its ID read from the key column.
    ''' </summary>
    Public MustInherit Class IDRow
        Inherits DataRow

        Protected Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        Public ReadOnly Property ID() As Integer
            Get
                ' Throws if the ID cell holds DBNull. Rows made by NewRow already carry their
                ' auto-increment value.
                Return CType(Me("ID"), Integer)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Columns after ID: s_Name, i_Currency and i_Saldo.
    ''' </summary>
    Public Class AccountDataTable
        Inherits IDTable(Of AccountRow)

        Public Sub New()
            MyBase.New("Account", New String() {"s_Name", "i_Currency", "i_Saldo"}, New Type() {GetType(String), GetType(Integer), GetType(Integer)})
        End Sub

        ''' <summary>
        ''' The argument order matches the constructor's column order, which AddIDRow depends on.
        ''' The same holds for every AddXxxRow below.
        ''' </summary>
        Public Function AddAccountRow(ByVal s_Name As String, ByVal i_Currency As Integer, ByVal i_Saldo As Integer) As AccountRow
            Return AddIDRow(s_Name, i_Currency, i_Saldo)
        End Function
    End Class

    Public Class AccountRow
        Inherits IDRow

        Public Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        ''' <summary>
        ''' Each property of the row classes reads and writes the column of the same name by name. A
        ''' getter on a DBNull cell throws for the Integer and Date columns.
        ''' </summary>
        Public Property s_Name() As String
            Get
                Return CType(Me("s_Name"), String)
            End Get
            Set(ByVal value As String)
                Me("s_Name") = value
            End Set
        End Property

        ''' <summary>
        ''' Holds the ID of a Currency row; CurrencySign shows an empty text when no Currency row
        ''' has it.
        ''' </summary>
        Public Property i_Currency() As Integer
            Get
                Return CType(Me("i_Currency"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("i_Currency") = value
            End Set
        End Property

        ''' <summary>
        ''' Form2's RecalcAccount writes this as the sum of i_Sum over all of the account's moves.
        ''' </summary>
        Public Property i_Saldo() As Integer
            Get
                Return CType(Me("i_Saldo"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("i_Saldo") = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Each row is one move on one account.
    ''' </summary>
    Public Class ArcMoveDataTable
        Inherits IDTable(Of ArcMoveRow)

        Public Sub New()
            MyBase.New("ArcMove", New String() {"i_Account", "d_Date", "i_Sum", "i_OutSaldo", "i_Category", "i_Payee", "s_Req"}, New Type() {GetType(Integer), GetType(Date), GetType(Integer), GetType(Integer), GetType(Integer), GetType(Integer), GetType(String)})
        End Sub

        ''' <summary>
        ''' Form2 passes 0 for i_OutSaldo and then calls RecalcAccount, which fills in the real
        ''' value.
        ''' </summary>
        Public Function AddArcMoveRow(ByVal i_Account As Integer, ByVal d_Date As Date, ByVal i_Sum As Integer, ByVal i_OutSaldo As Integer, ByVal i_Category As Integer, ByVal i_Payee As Integer, ByVal s_Req As String) As ArcMoveRow
            Return AddIDRow(i_Account, d_Date, i_Sum, i_OutSaldo, i_Category, i_Payee, s_Req)
        End Function
    End Class

    Public Class ArcMoveRow
        Inherits IDRow

        Public Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        ''' <summary>
        ''' Holds the ID of the owning Account row; RecalcAccount selects the moves by this value.
        ''' </summary>
        Public Property i_Account() As Integer
            Get
                Return CType(Me("i_Account"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("i_Account") = value
            End Set
        End Property

        ''' <summary>
        ''' Together with ID, this sets the order in which RecalcAccount sums the moves. Form2
        ''' stores only the date part.
        ''' </summary>
        Public Property d_Date() As Date
            Get
                Return CType(Me("d_Date"), Date)
            End Get
            Set(ByVal value As Date)
                Me("d_Date") = value
            End Set
        End Property

        ''' <summary>
        ''' Signed. Form2 stores expenses and outgoing transfers as negative amounts and income and
        ''' incoming transfers as positive ones.
        ''' </summary>
        Public Property i_Sum() As Integer
            Get
                Return CType(Me("i_Sum"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("i_Sum") = value
            End Set
        End Property

        ''' <summary>
        ''' The balance after this move. For example, sums of +100 and then -30 in date order give
        ''' 100 and then 70.
        ''' </summary>
        Public Property i_OutSaldo() As Integer
            Get
                Return CType(Me("i_OutSaldo"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("i_OutSaldo") = value
            End Set
        End Property

        ''' <summary>
        ''' Holds a Category ID, or -1 when there is no category.
        ''' </summary>
        Public Property i_Category() As Integer
            Get
                Return CType(Me("i_Category"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("i_Category") = value
            End Set
        End Property

        ''' <summary>
        ''' Holds a Payee ID, or -1 when there is no payee.
        ''' </summary>
        Public Property i_Payee() As Integer
            Get
                Return CType(Me("i_Payee"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("i_Payee") = value
            End Set
        End Property

        ''' <summary>
        ''' Holds "NAME=value;" pairs read by Form2.GetAddParam. A transfer holds "TRN=" followed by
        ''' the ID of its paired move, for example "TRN=12;".
        ''' </summary>
        Public Property s_Req() As String
            Get
                Return CType(Me("s_Req"), String)
            End Get
            Set(ByVal value As String)
                Me("s_Req") = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Columns after ID: s_Name, i_Type, i_HiCat and i_State.
    ''' </summary>
    Public Class CategoryDataTable
        Inherits IDTable(Of CategoryRow)

        Public Sub New()
            MyBase.New("Category", New String() {"s_Name", "i_Type", "i_HiCat", "i_State"}, New Type() {GetType(String), GetType(Integer), GetType(Integer), GetType(Integer)})
        End Sub

        Public Function AddCategoryRow(ByVal s_Name As String, ByVal i_Type As Integer, ByVal i_HiCat As Integer, ByVal i_State As Integer) As CategoryRow
            Return AddIDRow(s_Name, i_Type, i_HiCat, i_State)
        End Function
    End Class

    Public Class CategoryRow
        Inherits IDRow

        Public Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        Public Property s_Name() As String
            Get
                Return CType(Me("s_Name"), String)
            End Get
            Set(ByVal value As String)
                Me("s_Name") = value
            End Set
        End Property

        ''' <summary>
        ''' Form2 sorts top categories by this value and derives the sign of a sum from it.
        ''' </summary>
        Public Property i_Type() As Integer
            Get
                Return CType(Me("i_Type"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("i_Type") = value
            End Set
        End Property

        ''' <summary>
        ''' Holds the parent category's ID, or -1 for a top category. Form2 lists each top category
        ''' followed by its subcategories.
        ''' </summary>
        Public Property i_HiCat() As Integer
            Get
                Return CType(Me("i_HiCat"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("i_HiCat") = value
            End Set
        End Property

        ''' <summary>
        ''' Form2 lists only categories whose value here is 0.
        ''' </summary>
        Public Property i_State() As Integer
            Get
                Return CType(Me("i_State"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("i_State") = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Holds only a name. Form2 adds a row when the typed payee name matches no existing row.
    ''' </summary>
    Public Class PayeeDataTable
        Inherits IDTable(Of PayeeRow)

        Public Sub New()
            MyBase.New("Payee", New String() {"s_Name"}, New Type() {GetType(String)})
        End Sub

        Public Function AddPayeeRow(ByVal s_Name As String) As PayeeRow
            Return AddIDRow(s_Name)
        End Function
    End Class

    Public Class PayeeRow
        Inherits IDRow

        Public Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        Public Property s_Name() As String
            Get
                Return CType(Me("s_Name"), String)
            End Get
            Set(ByVal value As String)
                Me("s_Name") = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Columns after ID: s_Code, s_Sign, s_Name, i_Rate and i_State.
    ''' </summary>
    Public Class CurrencyDataTable
        Inherits IDTable(Of CurrencyRow)

        Public Sub New()
            MyBase.New("Currency", New String() {"s_Code", "s_Sign", "s_Name", "i_Rate", "i_State"}, New Type() {GetType(String), GetType(String), GetType(String), GetType(Integer), GetType(Integer)})
        End Sub

        Public Function AddCurrencyRow(ByVal s_Code As String, ByVal s_Sign As String, ByVal s_Name As String, ByVal i_Rate As Integer, ByVal i_State As Integer) As CurrencyRow
            Return AddIDRow(s_Code, s_Sign, s_Name, i_Rate, i_State)
        End Function
    End Class

    Public Class CurrencyRow
        Inherits IDRow

        Public Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        Public Property s_Code() As String
            Get
                Return CType(Me("s_Code"), String)
            End Get
            Set(ByVal value As String)
                Me("s_Code") = value
            End Set
        End Property

        ''' <summary>
        ''' The text that CurrencySign shows next to an account.
        ''' </summary>
        Public Property s_Sign() As String
            Get
                Return CType(Me("s_Sign"), String)
            End Get
            Set(ByVal value As String)
                Me("s_Sign") = value
            End Set
        End Property

        Public Property s_Name() As String
            Get
                Return CType(Me("s_Name"), String)
            End Get
            Set(ByVal value As String)
                Me("s_Name") = value
            End Set
        End Property

        Public Property i_Rate() As Integer
            Get
                Return CType(Me("i_Rate"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("i_Rate") = value
            End Set
        End Property

        Public Property i_State() As Integer
            Get
                Return CType(Me("i_State"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("i_State") = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Columns after ID: s_Name, i_Saldo, i_Type and s_Req.
    ''' </summary>
    Public Class BudgetDataTable
        Inherits IDTable(Of BudgetRow)

        Public Sub New()
            MyBase.New("Budget", New String() {"s_Name", "i_Saldo", "i_Type", "s_Req"}, New Type() {GetType(String), GetType(Integer), GetType(Integer), GetType(String)})
        End Sub

        Public Function AddBudgetRow(ByVal s_Name As String, ByVal i_Saldo As Integer, ByVal i_Type As Integer, ByVal s_Req As String) As BudgetRow
            Return AddIDRow(s_Name, i_Saldo, i_Type, s_Req)
        End Function
    End Class

    Public Class BudgetRow
        Inherits IDRow

        Public Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        Public Property s_Name() As String
            Get
                Return CType(Me("s_Name"), String)
            End Get
            Set(ByVal value As String)
                Me("s_Name") = value
            End Set
        End Property

        Public Property i_Saldo() As Integer
            Get
                Return CType(Me("i_Saldo"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("i_Saldo") = value
            End Set
        End Property

        Public Property i_Type() As Integer
            Get
                Return CType(Me("i_Type"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("i_Type") = value
            End Set
        End Property

        Public Property s_Req() As String
            Get
                Return CType(Me("s_Req"), String)
            End Get
            Set(ByVal value As String)
                Me("s_Req") = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Each row ties a value in i_Budget to one in i_Category. Because no constraint links them,
    ''' deleting a Budget or Category row leaves these rows in place.
    ''' </summary>
    Public Class BudgetDistribDataTable
        Inherits IDTable(Of BudgetDistribRow)

        Public Sub New()
            MyBase.New("BudgetDistrib", New String() {"i_Budget", "i_Category", "i_Saldo"}, New Type() {GetType(Integer), GetType(Integer), GetType(Integer)})
        End Sub

        Public Function AddBudgetDistribRow(ByVal i_Budget As Integer, ByVal i_Category As Integer, ByVal i_Saldo As Integer) As BudgetDistribRow
            Return AddIDRow(i_Budget, i_Category, i_Saldo)
        End Function
    End Class

    Public Class BudgetDistribRow
        Inherits IDRow

        Public Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        Public Property i_Budget() As Integer
            Get
                Return CType(Me("i_Budget"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("i_Budget") = value
            End Set
        End Property

        Public Property i_Category() As Integer
            Get
                Return CType(Me("i_Category"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("i_Category") = value
            End Set
        End Property

        Public Property i_Saldo() As Integer
            Get
                Return CType(Me("i_Saldo"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("i_Saldo") = value
            End Set
        End Property
    End Class
End Class
