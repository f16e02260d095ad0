' Stand-in for the LINQtoCSV library (NuGet package LINQtoCSV, not served here). The server
' manager uses only its column attribute, on the properties of CsvLogDetails (CsvLogDetails.vb);
' the library's reader and writer (CsvContext, CsvFileDescription) are not used and not declared.

Namespace LINQtoCSV

    ''' <summary>
    ''' Marks a field or property as a CSV column. FieldIndex orders the columns of the row;
    ''' CanBeNull allows the column to be empty.
    ''' </summary>
    <AttributeUsage(AttributeTargets.Field Or AttributeTargets.Property, AllowMultiple:=False)>
    Public Class CsvColumnAttribute
        Inherits Attribute

        Public Property FieldIndex As Integer = Integer.MaxValue
        Public Property CanBeNull As Boolean = True
    End Class

End Namespace
