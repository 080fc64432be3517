' Flattens a data source into a list of column names and a list of RowCollection rows, so every
' source kind is read the same way. The constructor stores the source and member name, then
' ObtainDataInfo picks a reader by the source's runtime type: a DataSet table, an IList of
' objects, or a grid control. Each reader replaces ColumnNames and Rows with new ArrayLists and
' fills each row's values in ColumnNames order, so value i belongs to column i. Sort2 later
' reorders Rows in place.
Imports System.ComponentModel
Imports System.Reflection

Namespace Binding.Sources
    Friend Class DataBinder
#Region "属性定义"
        Private _root As Object
        Private _dataMember As Object
        ''' <summary>
        ''' Declared as Object but holds an ArrayList of column-name strings once a reader has run,
        ''' so callers must cast it.
        ''' </summary>
        Public ColumnNames As Object
        Public Rows As Object

        ''' <summary>
        ''' 获取数据成员名称
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property DataMember() As String
            Get
                Return DirectCast(Me._dataMember, String)
            End Get
        End Property

        ''' <summary>
        ''' 获取数据源
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property DataSource() As Object
            Get
                Return Me._root
            End Get
        End Property
#End Region

#Region "构造函数"
        Public Sub New(ByVal root As Object, ByVal dataMember As String)
            MyBase.New()
            Me._root = root
            Me._dataMember = dataMember
            ' Columns and rows are built once here; if the source is not a DataSet, IList or grid
            ' control, ColumnNames and Rows remain Nothing.
            ObtainDataInfo()
        End Sub
#End Region

#Region "方法定义"
        ''' <summary>
        ''' 获取数据成员数据
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub ObtainDataInfo()
            'DataSet
            If TypeOf Me._root Is DataSet Then
                ObtainDataView()
            End If
            '集合
            If TypeOf Me._root Is IList Then
                ObtainProperty()
            End If
            '集合视图
            If TypeOf Me._root Is ek.GridControl Then
                ObtainGridView()
            End If
        End Sub

        ''' <summary>
        ''' 获取数据成员数据
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub ObtainDataView()
            Me.ColumnNames = New ArrayList
            Me.Rows = New ArrayList
            ' The data member names the table; for a table with columns Id and Name, ColumnNames
            ' becomes {"Id", "Name"} and each row holds {row(0), row(1)} with the DataRow as its
            ' Value.
            Dim MyDataTable As DataTable = DirectCast(Me._root, DataSet).Tables(DirectCast(Me._dataMember, String))
            For Each myColumn As DataColumn In MyDataTable.Columns
                DirectCast(Me.ColumnNames, ArrayList).Add(myColumn.ColumnName)
            Next
            'DataTable行集
            For Each MyDataRow As DataRow In MyDataTable.Rows
                Dim m_DataMember As New Binding.Rows.RowCollection(Me, MyDataRow)
                For index As Integer = 0 To DirectCast(Me.ColumnNames, ArrayList).Count - 1
                    m_DataMember.AddItem(MyDataRow(index))
                Next
                DirectCast(Me.Rows, ArrayList).Add(m_DataMember)
            Next
        End Sub

        ''' <summary>
        ''' 获取数据成员数据
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub ObtainGridView()
            Me.ColumnNames = New ArrayList
            Me.Rows = New ArrayList
            Dim MyCollection As ek.GridControl = DirectCast(Me._root, ek.GridControl)
            Dim MyBaseCollection As BaseCollection = MyCollection.Columns
            For Each Item As DataGridViewColumn In MyBaseCollection
                DirectCast(Me.ColumnNames, ArrayList).Add(Item.Name)
            Next
            For Each MyRow As GridRows.DataItemRow In MyCollection.Rows
                ' Expanded rows and the new-entry row are left out, so Rows can hold fewer entries
                ' than the grid.
                If Not MyRow.IsExpanded AndAlso Not MyRow.IsNewRow Then
                    Dim m_DataMember As New Binding.Rows.RowCollection(Me, MyRow)
                    For index As Integer = 0 To DirectCast(Me.ColumnNames, ArrayList).Count - 1
                        ' Cells are read by column index, keeping each value aligned with the name
                        ' added above.
                        m_DataMember.AddItem(MyRow.Cells(index).Value)
                    Next
                    DirectCast(Me.Rows, ArrayList).Add(m_DataMember)
                End If
            Next
        End Sub

        ''' <summary>
        ''' 获取数据成员数据
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub ObtainProperty()
            Me.ColumnNames = New ArrayList
            Me.Rows = New ArrayList
            Dim List As IList = DirectCast(Me._root, IList)
            Dim MyBindingFlags As BindingFlags
            MyBindingFlags = BindingFlags.Instance Or _
                                BindingFlags.Public Or BindingFlags.GetProperty

            ' Columns come from the first element's type, so an empty list yields no columns and every
            ' element must expose properties with those names.
            If List.Count = 0 Then Exit Sub
            Dim MyProperties As PropertyInfo() = List(0).GetType.GetProperties
            For Each MyProperty As PropertyInfo In MyProperties
                DirectCast(Me.ColumnNames, ArrayList).Add(MyProperty.Name)
            Next

            For Each MyObject As Object In List
                Dim m_dataMember As New Binding.Rows.RowCollection(Me, MyObject)
                For Each MyProperty As PropertyInfo In MyProperties
                    ' The property is looked up by name on each element's own type, so elements of
                    ' other types also work if they expose properties with the same names.
                    Dim Value As Object = MyObject.GetType.InvokeMember(MyProperty.Name, MyBindingFlags, Nothing, MyObject, Nothing)
                    m_dataMember.AddItem(Value)
                Next
                DirectCast(Me.Rows, ArrayList).Add(m_dataMember)
            Next
        End Sub

        ''' <summary>
        ''' 外部排序方案
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub Sort2(ByVal Comparer As IComparer)
            ' Only the order of Rows changes; ColumnNames and the values inside each row stay as
            ' they are, so column alignment is kept.
            DirectCast(Me.Rows, ArrayList).Sort(New eh.ComparerAdapter(Comparer))
        End Sub
#End Region
    End Class
End Namespace
