' Keeps text-pool entries in a typed DataSet with one table of four string columns. The
' constructor creates that table, adds it to Tables and keeps it in a field, so the property
' always returns the registered instance. The table overrides its row-factory methods so that
' NewRow and table copies produce DTABEXTEXTPOOLRow objects. The add method and the typed row
' properties depend on this.
Namespace BExTextsServices

    ''' <summary>
    ''' Typed DataSet of the BEx text pool: one table DTABEXTEXTPOOL with language, key, text and
    ''' the "KEY:TEXT" display column.
    ''' </summary>
    Public Class dtsBExTextPoolTexts
        Inherits DataSet

        Private mDTABEXTEXTPOOL As DTABEXTEXTPOOLDataTable

        Public Sub New()
            MyBase.New("dtsBExTextPoolTexts")
            ' The table is created once and stored in the field, so later Tables lookups and the
            ' property refer to the same object.
            mDTABEXTEXTPOOL = New DTABEXTEXTPOOLDataTable
            Tables.Add(mDTABEXTEXTPOOL)
        End Sub

        Public ReadOnly Property DTABEXTEXTPOOL() As DTABEXTEXTPOOLDataTable
            Get
                Return mDTABEXTEXTPOOL
            End Get
        End Property

        Public Class DTABEXTEXTPOOLDataTable
            Inherits DataTable

            Public Sub New()
                MyBase.New("DTABEXTEXTPOOL")
                Columns.Add("LANGU", GetType(String))
                Columns.Add("KEY", GetType(String))
                Columns.Add("TEXT", GetType(String))
                Columns.Add("KEY_N_TEXT", GetType(String))
            End Sub

            Public Function AddDTABEXTEXTPOOLRow(ByVal LANGU As String, ByVal KEY As String, ByVal TEXT As String, ByVal KEY_N_TEXT As String) As DTABEXTEXTPOOLRow
                ' The cast works because NewRowFromBuilder below returns the typed row; without
                ' that override NewRow would give a plain DataRow and this cast would throw.
                Dim lRow As DTABEXTEXTPOOLRow = CType(NewRow(), DTABEXTEXTPOOLRow)
                ' Values are assigned by position, so they must match the constructor's column
                ' order: LANGU, KEY, TEXT, KEY_N_TEXT.
                lRow.ItemArray = New Object() {LANGU, KEY, TEXT, KEY_N_TEXT}
                Rows.Add(lRow)
                Return lRow
            End Function

            ''' <summary>
            ''' DataTable.Clone and Copy call this, so copied tables keep the typed class and its
            ''' rows.
            ''' </summary>
            Protected Overrides Function CreateInstance() As DataTable
                Return New DTABEXTEXTPOOLDataTable
            End Function

            Protected Overrides Function GetRowType() As Type
                Return GetType(DTABEXTEXTPOOLRow)
            End Function

            Protected Overrides Function NewRowFromBuilder(ByVal iBuilder As DataRowBuilder) As DataRow
                Return New DTABEXTEXTPOOLRow(iBuilder)
            End Function
        End Class

        Public Class DTABEXTEXTPOOLRow
            Inherits DataRow

            Friend Sub New(ByVal iBuilder As DataRowBuilder)
                MyBase.New(iBuilder)
            End Sub

            Public Property LANGU() As String
                Get
                    ' ToString turns a DBNull into an empty string, so a null column reads as "".
                    ' IsTEXTNull and IsKEY_N_TEXTNull are the only way to tell the two apart.
                    Return Me("LANGU").ToString
                End Get
                Set(ByVal Value As String)
                    Me("LANGU") = Value
                End Set
            End Property

            Public Property KEY() As String
                Get
                    Return Me("KEY").ToString
                End Get
                Set(ByVal Value As String)
                    Me("KEY") = Value
                End Set
            End Property

            Public Property TEXT() As String
                Get
                    Return Me("TEXT").ToString
                End Get
                Set(ByVal Value As String)
                    Me("TEXT") = Value
                End Set
            End Property

            Public Property KEY_N_TEXT() As String
                Get
                    Return Me("KEY_N_TEXT").ToString
                End Get
                Set(ByVal Value As String)
                    Me("KEY_N_TEXT") = Value
                End Set
            End Property

            Public Function IsTEXTNull() As Boolean
                Return IsNull("TEXT")
            End Function

            Public Function IsKEY_N_TEXTNull() As Boolean
                Return IsNull("KEY_N_TEXT")
            End Function
        End Class

    End Class

End Namespace
