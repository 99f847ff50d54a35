' Holds the open history as a DataSet with one table, dtaBExOH, whose rows are typed as
' dtaBExOHRow. The table overrides GetRowType and NewRowFromBuilder, so every row it creates is a
' dtaBExOHRow, and the row's properties read and write the seven columns by name. CreateInstance
' keeps copies and clones of the table typed the same way.
Namespace BExOH

    ''' <summary>
    ''' Typed DataSet of the open history: one table dtaBExOH, one row per opened object and system.
    ''' </summary>
    Public Class BExOHdtsOpenHistory
        Inherits DataSet

        ''' <summary>
        ''' The constructor creates this one table and the property returns that same instance.
        ''' </summary>
        Private mdtaBExOH As dtaBExOHDataTable

        Public Sub New()
            MyBase.New("BExOHdtsOpenHistory")
            mdtaBExOH = New dtaBExOHDataTable
            Tables.Add(mdtaBExOH)
        End Sub

        Public ReadOnly Property dtaBExOH() As dtaBExOHDataTable
            Get
                Return mdtaBExOH
            End Get
        End Property

        Public Class dtaBExOHDataTable
            Inherits DataTable
            Implements IEnumerable

            Public Sub New()
                MyBase.New("dtaBExOH")
                ' The column order here is the order AdddtaBExOHRow uses for ItemArray.
                Columns.Add("LOGSYSTEMNAME", GetType(String))
                Columns.Add("DESCRIPTION", GetType(String))
                Columns.Add("TECHNAME", GetType(String))
                ' SEL, ISOPEN and OBJTYPE get defaults, so a fresh row has False, False and 0
                ' there. The other columns start as DBNull.
                Columns.Add("SEL", GetType(Boolean)).DefaultValue = False
                Columns.Add("TMSTMP", GetType(DateTime))
                Columns.Add("ISOPEN", GetType(Boolean)).DefaultValue = False
                Columns.Add("OBJTYPE", GetType(Integer)).DefaultValue = 0
            End Sub

            Public Function NewdtaBExOHRow() As dtaBExOHRow
                ' The cast holds because NewRowFromBuilder builds a dtaBExOHRow.
                Return CType(NewRow(), dtaBExOHRow)
            End Function

            Public Sub AdddtaBExOHRow(ByVal iRow As dtaBExOHRow)
                Rows.Add(iRow)
            End Sub

            ''' <summary>
            ''' Values go in by column position, for example ("SYS1", "Sales", "TECH1", False, Now,
            ''' True, 1) fill LOGSYSTEMNAME through OBJTYPE in that order.
            ''' </summary>
            Public Function AdddtaBExOHRow(ByVal LOGSYSTEMNAME As String, ByVal DESCRIPTION As String, ByVal TECHNAME As String, _
                                           ByVal SEL As Boolean, ByVal TMSTMP As DateTime, ByVal ISOPEN As Boolean, ByVal OBJTYPE As Integer) As dtaBExOHRow
                Dim lRow As dtaBExOHRow = NewdtaBExOHRow()
                lRow.ItemArray = New Object() {LOGSYSTEMNAME, DESCRIPTION, TECHNAME, SEL, TMSTMP, ISOPEN, OBJTYPE}
                Rows.Add(lRow)
                Return lRow
            End Function

            ''' <summary>
            ''' DataTable uses this when cloning or copying, so the copy also makes dtaBExOHRow rows
            ''' and the casts keep working.
            ''' </summary>
            Protected Overrides Function CreateInstance() As DataTable
                Return New dtaBExOHDataTable
            End Function

            ''' <summary>
            ''' For Each over the table therefore yields its rows, each a dtaBExOHRow.
            ''' </summary>
            Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
                Return Rows.GetEnumerator()
            End Function

            Protected Overrides Function GetRowType() As Type
                Return GetType(dtaBExOHRow)
            End Function

            Protected Overrides Function NewRowFromBuilder(ByVal iBuilder As DataRowBuilder) As DataRow
                Return New dtaBExOHRow(iBuilder)
            End Function
        End Class

        Public Class dtaBExOHRow
            Inherits DataRow

            Friend Sub New(ByVal iBuilder As DataRowBuilder)
                MyBase.New(iBuilder)
            End Sub

            Public Property LOGSYSTEMNAME() As String
                Get
                    ' ToString on DBNull gives "", so an unset text column reads as empty.
                    Return Me("LOGSYSTEMNAME").ToString
                End Get
                Set(ByVal Value As String)
                    Me("LOGSYSTEMNAME") = Value
                End Set
            End Property

            Public Property DESCRIPTION() As String
                Get
                    Return Me("DESCRIPTION").ToString
                End Get
                Set(ByVal Value As String)
                    Me("DESCRIPTION") = Value
                End Set
            End Property

            Public Property TECHNAME() As String
                Get
                    Return Me("TECHNAME").ToString
                End Get
                Set(ByVal Value As String)
                    Me("TECHNAME") = Value
                End Set
            End Property

            Public Property SEL() As Boolean
                Get
                    Return CBool(Me("SEL"))
                End Get
                Set(ByVal Value As Boolean)
                    Me("SEL") = Value
                End Set
            End Property

            Public Property TMSTMP() As DateTime
                Get
                    ' TMSTMP has no default, so it must be set before it is read, because CDate
                    ' cannot convert DBNull.
                    Return CDate(Me("TMSTMP"))
                End Get
                Set(ByVal Value As DateTime)
                    Me("TMSTMP") = Value
                End Set
            End Property

            Public Property ISOPEN() As Boolean
                Get
                    Return CBool(Me("ISOPEN"))
                End Get
                Set(ByVal Value As Boolean)
                    Me("ISOPEN") = Value
                End Set
            End Property

            Public Property OBJTYPE() As Integer
                Get
                    Return CInt(Me("OBJTYPE"))
                End Get
                Set(ByVal Value As Integer)
                    Me("OBJTYPE") = Value
                End Set
            End Property
        End Class

    End Class

End Namespace
