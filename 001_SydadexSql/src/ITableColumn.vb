''' <summary>
''' Column contract, serialized on one line; its owning Table is excluded by NoSerialize.
''' </summary>
<SDL("TABLE COLUMN", SerializationModes.InOneLine)>
Public Interface ITableColumn
    <NoSerialize>
    Property Table As ITable
    Property Name As String
    Property Guid As String
End Interface
