' Resolves one display string from a data source, formats it, and keeps the instance, table,
' column, format and row that identify it. It can also fill combo boxes with those choices and
' save or restore them as XML. GetTable, PrivateGetDataTable and FormatValue form the lookup
' chain. Refresh and the instance's TableChanged event both run UpdateValue, which raises
' ValueChanged only when a value was produced. Because m_Instance is WithEvents, replacing it
' moves the TableChanged, DataInserted and DataDeleted handlers to the new instance.
Imports DataSourceAPI
Imports System.Xml

Class ValueMapper

#Region "Private Members"

    Private m_Sources As DataSourceCollection
    ''' <summary>
    ''' Preferred column for Auto mode; FormatValue tries it first.
    ''' </summary>
    Private m_Add As String
    ''' <summary>
    ''' Fallback column for Auto mode, derived from m_Add by the constructor.
    ''' </summary>
    Private m_Add2 As String
    ''' <summary>
    ''' Column index used in Auto mode when neither m_Add nor m_Add2 exists in the table.
    ''' </summary>
    Private m_All As Integer
    Private WithEvents m_Instance As DataSourceInstance = Nothing
    Private m_Table As String = "Default"
    Private m_SourceColumn As String = "Auto"
    Private m_Format As String = "{0}"
    ''' <summary>
    ''' Row to read; any negative value means the instance's currently selected row.
    ''' </summary>
    Private m_Row As Integer = -1

    Private Const defaulttable As String = "Default"
    Public Const NoneLabel As String = "None"
    Public Const AutoLabel As String = "Auto"
    Public Const NoSelection As Integer = -1
    Private m_Listener As MapperListener
    Public Event ValueChanged As ValueChangedHandler

    Public Delegate Sub ValueChangedHandler(ByVal sender As Object, ByVal e As ValueChangedEventArgs)

#End Region


#Region "Construction"

    ' Constructors
    Public Sub New(ByVal sources As DataSourceCollection, ByVal add As String, ByVal all As Integer, ByVal listener As MapperListener)
        MyBase.New
        ' Initializes a new instance of ValueMapper class.
        m_Sources = sources
        m_Add = add
        m_All = all
        m_Listener = listener
        ' When add has no ".Source" or ".Text" suffix, m_Add2 equals m_Add.
        m_Add2 = add
        If ((Not String.IsNullOrEmpty(add) _
                    AndAlso (add.EndsWith(".Source") _
                    Or add.EndsWith(".Text")))) Then
            Dim start As Integer
            ' The suffix after the last dot is removed. For example, "Price.Text" gives m_Add2 =
            ' "Price", and "Price.Source" gives the same.
            start = add.LastIndexOf(".")
            m_Add2 = add.Substring(0, start)
        End If

    End Sub

#End Region


#Region "Methods"

    ''' <summary>
    ''' Copies through the properties, so setting Instance rewires the target's event handlers.
    ''' Refresh runs last, after every field is set, so the target raises ValueChanged for the
    ''' complete copied settings.
    ''' </summary>
    Public Sub CopyTo(ByVal target As ValueMapper)
        target.Instance = Me.Instance
        target.TableName = Me.TableName
        target.ColumnName = Me.ColumnName
        target.FormatString = Me.FormatString
        target.RowIndex = Me.RowIndex
        target.Refresh()
    End Sub

    ''' <summary>
    ''' Only attributes that are present overwrite fields; missing ones keep their current values.
    ''' Nothing is raised here, so callers must call Refresh to publish the loaded value. Malformed
    ''' XML makes LoadXml throw.
    ''' </summary>
    Public Sub LoadFromXml(ByVal data As String)

        If (Not String.IsNullOrEmpty(data)) Then

            Dim doc As XmlDocument = New XmlDocument()
            doc.LoadXml(data)
            Dim node As XmlNode = doc.SelectSingleNode("mapper")

            If (Not (node) Is Nothing) Then

                Dim attrib As XmlNode = node.Attributes.GetNamedItem("instanceId")
                If (Not (attrib) Is Nothing) Then
                    ' Assigning the WithEvents field detaches handlers from the previous instance
                    ' and attaches them to this one.
                    m_Instance = m_Sources.GetInstance(attrib.InnerText)
                End If

                attrib = node.Attributes.GetNamedItem("table")

                If (Not attrib Is Nothing) Then
                    m_Table = attrib.InnerText
                End If

                attrib = node.Attributes.GetNamedItem("column")

                If (Not attrib Is Nothing) Then
                    m_SourceColumn = attrib.InnerText
                End If

                attrib = node.Attributes.GetNamedItem("format")

                If (Not attrib Is Nothing) Then
                    m_Format = attrib.InnerText
                End If

                attrib = node.Attributes.GetNamedItem("row")

                If (Not attrib Is Nothing) Then
                    ' If the text is not an integer, TryParse sets m_Row to 0, which selects the
                    ' first row.
                    Integer.TryParse(attrib.InnerText, m_Row)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Produces a single &lt;mapper&gt; element that LoadFromXml reads back. instanceId is written
    ''' only when an instance is set; the other four attributes are always written.
    ''' </summary>
    Public Function ToXml() As String

        Dim doc As XmlDocument
        doc = New XmlDocument()
        Dim node As XmlNode = doc.CreateElement("mapper")
        Dim attrib As XmlNode = Nothing

        If (Not m_Instance Is Nothing) Then

            attrib = doc.CreateAttribute("instanceId")

            attrib.InnerText = m_Instance.ID

            node.Attributes.Append(CType(attrib, XmlAttribute))
        End If

        attrib = doc.CreateAttribute("table")

        attrib.InnerText = m_Table

        node.Attributes.Append(CType(attrib, XmlAttribute))

        attrib = doc.CreateAttribute("column")

        attrib.InnerText = m_SourceColumn

        node.Attributes.Append(CType(attrib, XmlAttribute))
        attrib = doc.CreateAttribute("format")
        attrib.InnerText = m_Format
        node.Attributes.Append(CType(attrib, XmlAttribute))
        attrib = doc.CreateAttribute("row")
        ' The row is written as text, for example "-1" for the selected-row mode.
        attrib.InnerText = CStr(m_Row)
        node.Attributes.Append(CType(attrib, XmlAttribute))
        doc.AppendChild(node)

        Return doc.OuterXml
    End Function

    ''' <summary>
    ''' Item 0 is always NoneLabel. A passed instance, or else the current one, is matched by
    ''' reference, so an equal but different object is not selected. If nothing matches, "None" is
    ''' selected.
    ''' </summary>
    Public Sub PopulateInstances(ByVal combo As ComboBox, ByVal instance As DataSourceInstance)

        If (instance Is Nothing) Then

            instance = m_Instance
        End If

        combo.Items.Clear()

        combo.DisplayMember = "Title"


        combo.Items.Add(NoneLabel)


        ' Array order from m_Sources decides the order of the items after "None".
        Dim instances As DataSourceInstance() = m_Sources.Instances

        If (Not (instances) Is Nothing) Then

            For Each i As DataSourceInstance In instances
                combo.Items.Add(i)

                If Object.ReferenceEquals(i, instance) Then
                    combo.SelectedIndex = (combo.Items.Count - 1)
                End If
            Next
        End If

        If ((combo.Items.Count > 0) _
                    And combo.SelectedIndex = -1) Then

            combo.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Lists the instance's table names and selects the one equal to table. With no instance, data
    ''' source or names, the only item is "Default". A stored "Default" matches no real name, so the
    ''' first table is selected, which is also the table GetTable resolves it to.
    ''' </summary>
    Public Sub PopulateTables(ByVal combo As ComboBox, ByVal table As String, Optional ByVal instance As DataSourceInstance = Nothing)

        If (table Is Nothing) Then

            table = m_Table
        End If

        If (instance Is Nothing) Then

            instance = m_Instance
        End If

        combo.Items.Clear()

        If (Not instance Is Nothing AndAlso Not instance.DataSource Is Nothing) Then

            Dim tableNames As String() = instance.DataSource.GetTableNames

            If ((Not (tableNames) Is Nothing) _
                        AndAlso (tableNames.Length > 0)) Then

                For Each tableName As String In tableNames
                    combo.Items.Add(tableName)

                    If tableName = table Then
                        combo.SelectedIndex = (combo.Items.Count - 1)
                    End If
                Next
            Else
                combo.Items.Add(defaulttable)
            End If
        Else
            combo.Items.Add(defaulttable)
        End If

        If ((combo.Items.Count > 0) _
                    And combo.SelectedIndex = -1) Then

            combo.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Item 0 is AutoLabel, followed by the resolved table's column names. The combo is selected on
    ''' an exact name match; otherwise "Auto" is selected.
    ''' </summary>
    Public Sub PopulateColumns(ByVal combo As ComboBox, ByVal column As String, Optional ByVal instance As DataSourceInstance = Nothing, Optional ByVal table As String = Nothing)

        If (column Is Nothing) Then

            column = m_SourceColumn
        End If

        If (instance Is Nothing) Then

            instance = m_Instance
        End If

        If (table Is Nothing) Then

            table = m_Table
        End If

        combo.Items.Clear()

        combo.Items.Add(AutoLabel)

        ' Resolves "Default" to a real table name. The result is Nothing when no table can be
        ' found, and no columns are then listed.
        table = GetTable(instance, table)

        Dim dt As DataTable = PrivateGetDataTable(instance, table)

        If (Not (dt) Is Nothing) Then
            For Each dc As DataColumn In dt.Columns
                combo.Items.Add(dc.ColumnName)
                If column = dc.ColumnName Then combo.SelectedIndex = (combo.Items.Count - 1)
            Next
        End If

        If ((combo.Items.Count > 0) _
                    And combo.SelectedIndex = -1) Then

            combo.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Item 0 "Selected" stands for a negative m_Row, and item n stands for m_Row = n - 1. For
    ''' example, m_Row = 4 selects the item "5" at index 5. A stored row of 300 or more, like -1,
    ''' falls back to "Selected".
    ''' </summary>
    Public Sub PopulateRows(ByVal combo As ComboBox)

        combo.Items.Clear()

        combo.Items.Add("Selected")

        Dim row As Integer
        For row = 1 To 300
            combo.Items.Add(row.ToString)
            If m_Row = (row - 1) Then combo.SelectedIndex = (combo.Items.Count - 1)
        Next

        If (combo.SelectedIndex = -1) Then

            combo.SelectedIndex = 0
        End If
    End Sub



    Private Function PrivateGetDataTable(ByVal instance As DataSourceInstance, ByVal table As String) As DataTable

        If (Not (instance) Is Nothing) Then

            Dim dt As DataTable = instance.GetTable(table)

            If (Not (dt) Is Nothing) Then
                Return dt
            End If
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' Maps "Default", or a Nothing table, to the instance's first table name; any other name is
    ''' returned unchanged without checking that it exists. Returns Nothing when there is no
    ''' instance, no data source, or no table names.
    ''' </summary>
    Private Function GetTable(Optional ByVal instance As DataSourceInstance = Nothing, Optional ByVal table As String = Nothing) As String

        If (instance Is Nothing) Then

            instance = m_Instance
        End If

        If (table Is Nothing) Then

            table = defaulttable
        End If

        If (Not instance Is Nothing AndAlso Not instance.DataSource Is Nothing) Then

            Dim tableNames As String() = instance.DataSource.GetTableNames

            If ((Not (tableNames) Is Nothing) _
                        AndAlso (tableNames.Length > 0)) Then

                Dim tableName As String = table
                If tableName = defaulttable Then tableName = tableNames(0)

                Return tableName
            End If
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' The stored name is resolved before comparing, so a mapper on "Default" reacts to changes of
    ''' the first table.
    ''' </summary>
    Private Sub OnTableChanged(ByVal sender As Object, ByVal e As DataSourceEventArgs) Handles m_Instance.TableChanged

        Dim tableName As String = GetTable(m_Instance, m_Table)
        If tableName = e.TableName Then
            UpdateValue(e.TableName)
        End If
    End Sub

    Public Function GetCurrentTable() As DataTable
        Dim table As String = GetTable(m_Instance, m_Table)
        If Not (table) Is Nothing Then Return PrivateGetDataTable(m_Instance, table)
        Return Nothing
    End Function

    ''' <summary>
    ''' When no table resolves, no event is raised.
    ''' </summary>
    Public Sub Refresh()

        Dim table As String = GetTable(m_Instance, m_Table)
        If Not (String.IsNullOrEmpty(table)) Then
            UpdateValue(table)
        End If
    End Sub

    ''' <summary>
    ''' Returns Nothing when the table, row or column cannot be resolved, and a string otherwise.
    ''' Auto mode uses m_Add, then m_Add2, then the column at index m_All.
    ''' </summary>
    Public Function FormatValue(ByVal instance As DataSourceInstance, ByVal table As String, ByVal column As String, ByVal format As String, ByVal row As Integer) As String

        If (column Is Nothing) Then

            column = AutoLabel
        End If

        table = GetTable(instance, table)

        Dim dt As DataTable = PrivateGetDataTable(instance, table)

        If (Not (dt) Is Nothing) Then

            ' A non-negative row overrides the instance's selected row. For example, row = -1 with
            ' a selected row of 2 reads row 2, provided the table has at least 3 rows.
            Dim autoselected As Integer = instance.SelectedRowIndex(table)
            If row >= 0 Then autoselected = row
            ' This bounds check covers only the upper end.
            If (dt.Rows.Count > autoselected) Then
                If (column = AutoLabel) Then
                    If (dt.Columns.Contains(m_Add)) Then
                        column = m_Add

                    ElseIf dt.Columns.Contains(m_Add2) Then
                        column = m_Add2
                    ElseIf (dt.Columns.Count > m_All) Then
                        column = dt.Columns.Item(m_All).ColumnName
                    Else
                        Return Nothing
                    End If
                ElseIf (Not dt.Columns.Contains(column)) Then
                    Return Nothing
                End If

                Dim dr As DataRow = dt.Rows.Item(autoselected)
                ' A database null arrives as DBNull.Value, not Nothing, so it is formatted and
                ' yields an empty string.
                Dim obj As Object = dr(column)

                Dim result As String = ""
                If Not obj Is Nothing Then
                    Try
                        ' A Nothing or empty format is treated as "{0}", which gives the plain
                        ' value.
                        If String.IsNullOrEmpty(format) Then format = "{0}"
                        result = String.Format(format, obj)
                    Catch
                        ' If the format string is invalid, String.Format throws, and the raw
                        ' value's string form is used instead.
                        result = CStr(obj)
                    End Try
                End If

                Return result
            End If
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Always formats from the stored fields rather than from the table argument. A Nothing result,
    ''' meaning no resolvable value, is swallowed, so listeners keep their previous value.
    ''' </summary>
    Private Sub UpdateValue(ByVal table As String)

        Dim data As String = FormatValue(m_Instance, m_Table, _
                        m_SourceColumn, m_Format, _
                        m_Row)
        If data IsNot Nothing Then

            RaiseEvent ValueChanged(Me, New ValueChangedEventArgs(data))
        End If
    End Sub

    ''' <summary>
    ''' Forwards the instance's insert notification to the optional listener.
    ''' </summary>
    Private Sub OnDataInserted(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_Instance.DataInserted

        If (Not (m_Listener) Is Nothing) Then
            m_Listener.OnDataInserted()
        End If
    End Sub

    ''' <summary>
    ''' Forwards the instance's delete notification to the optional listener.
    ''' </summary>
    Private Sub OnDataDeleted(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_Instance.DataDeleted

        If (Not (m_Listener) Is Nothing) Then
            m_Listener.OnDataDeleted()
        End If
    End Sub

#End Region


#Region "Public Properties"

    ''' <summary>
    ''' Setting this rewires the WithEvents handlers but does not refresh the value; call Refresh
    ''' afterwards.
    ''' </summary>
    Public Property Instance As DataSourceInstance
        Get
            Return Me.m_Instance
        End Get
        Set(ByVal value As DataSourceInstance)
            Me.m_Instance = value
        End Set
    End Property

    ''' <summary>
    ''' "Default" means the instance's first table, as resolved by GetTable.
    ''' </summary>
    Public Property TableName As String
        Get
            Return m_Table
        End Get
        Set(ByVal value As String)
            m_Table = value
        End Set
    End Property

    ''' <summary>
    ''' AutoLabel selects the column automatically in FormatValue.
    ''' </summary>
    Public Property ColumnName As String
        Get
            Return m_SourceColumn
        End Get
        Set(ByVal value As String)
            m_SourceColumn = value
        End Set
    End Property

    ''' <summary>
    ''' A negative value reads the instance's selected row instead of a fixed one.
    ''' </summary>
    Public Property RowIndex As Integer
        Get
            Return m_Row
        End Get
        Set(ByVal value As Integer)
            m_Row = value
        End Set
    End Property

    ''' <summary>
    ''' Used as a composite format with the value as argument {0}; an invalid string falls back to
    ''' the raw text.
    ''' </summary>
    Public Property FormatString As String
        Get
            Return m_Format
        End Get
        Set(ByVal value As String)
            m_Format = value
        End Set
    End Property

#End Region
End Class
