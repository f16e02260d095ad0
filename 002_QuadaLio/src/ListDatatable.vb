Imports System.Reflection


''' <summary>
''' Converts between object lists and DataTables by matching property names to column names.
''' </summary>
Module ListDatatable
      ' This method returns a DataTable given an IList of data.
      Public Function ToDataTable(Of TSource)(ByVal data As IList(Of TSource)) As DataTable

            ' First we'll need a DataTable
            Dim dataTable As New DataTable(GetType(TSource).Name)

            ' Now grab all of the properties we're going to need
            Dim propertyInfos As PropertyInfo() = GetType(TSource).GetProperties(BindingFlags.Instance Or BindingFlags.Public)

            ' Columns are added in the same order as propertyInfos, so values(i) below lands in
            ' the matching column.
            For Each propertyInfo As PropertyInfo In propertyInfos

                  ' This will add each property (public, instanced) as a column in the DataTable
                  ' We also try to grab the underlying type in order to properly declare the data type of the column
                  ' This is done to account for nullable types (Integer? for instance)
                  dataTable.Columns.Add(propertyInfo.Name, If(Nullable.GetUnderlyingType(propertyInfo.PropertyType), propertyInfo.PropertyType))

            Next

            ' An empty list still gives a table with all its columns and no rows.
            For Each aItem As TSource In data
                  ' Populate the row's columns with the values for each property in our item
                  ' We already added columns for all of the properties, so no need to check for missing columns
                  Dim values As Object() = New Object(propertyInfos.Length - 1) {}

                  For i As Integer = 0 To propertyInfos.Length - 1

                        values(i) = propertyInfos(i).GetValue(aItem, Nothing)

                  Next

                  ' Add the row to the DataTable
                  dataTable.Rows.Add(values)

            Next

            Return dataTable

      End Function
      ''' <summary>
      ''' Returns a List of TSource given a DataTable for a specified type.
      ''' </summary>
      ''' <typeparam name="TSource">
      ''' The type of object referred to as TSource. The type must be &quot;newable&quot; with a default
      ''' constructor (e.g. ScreenPoint() with no arguments).
      ''' </typeparam>
      ''' <param name="dataTable">DataTable to be converted to a List.</param>
      ''' <returns>List of DataTable's rows cast as TSource with properties matching columns.</returns>
      Public Function ToList(Of TSource As New)(dataTable As DataTable) As List(Of TSource)
            ' Get a list which will hold the values we return with us
            Dim dataList As New List(Of TSource)()

            ' Get the properties of the object we'll be populating
            Dim typeProperties = GetType(TSource).GetProperties(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic).[Select](Function(aProp) New With {Key aProp.Name, Key .Type = If(Nullable.GetUnderlyingType(aProp.PropertyType), aProp.PropertyType)}).ToList()

            ' For each column header in the DataTable, we'll get the
            ' property name and type It has in common with our object
            Dim columnHeaders = dataTable.Columns.[Cast](Of DataColumn)().[Select](Function(aHeader) New With {Key .Name = aHeader.ColumnName, Key .Type = aHeader.DataType}).ToList()
            ' The anonymous types use Key fields, so Intersect compares name and type by value. A
            ' column maps only if its name and DataType both equal the property's underlying type.
            ' For example, an Integer? property matches an Int32 column but not an Int64 one.
            ' Columns without such a match are left out.
            Dim commonProperties = typeProperties.Intersect(columnHeaders).ToList()

            ' For each DataRow in the DataTable...
            For Each aRow As DataRow In dataTable.AsEnumerable().ToList()
                  ' Create an instance of the object with no arguments
                  Dim newObject As New TSource()

                  ' For each common property...
                  For Each aProperty In commonProperties

                        ' Get the PropertyInfo from the object's type
                        Dim propertyInfo As PropertyInfo = newObject.[GetType]().GetProperty(aProperty.Name, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic)

                        ' Set our variable to either the value in the DataRow
                        ' or to the default value for the given type
                        Dim propertyValue As Object = Nothing
                        ' DBNull becomes Nothing, so nullable and reference properties receive
                        ' null.
                        If aRow(aProperty.Name) IsNot Nothing AndAlso Not IsDBNull(aRow(aProperty.Name)) Then
                              propertyValue = aRow(aProperty.Name)
                        End If

                        ' Set out object's property value
                        propertyInfo.SetValue(newObject, propertyValue, Nothing)
                  Next

                  ' Add our object to the list
                  dataList.Add(newObject)
            Next

            ' Done
            Return dataList
      End Function
End Module
