''' <summary>
''' The type of a raw field, as DirtyFieldData.ConvertDataType maps the source's one-letter codes.
''' </summary>
Public Enum ConvertedDataType
    [String]
    Numeric
    [Date]
    Null
End Enum
