''' <summary>
''' What a pattern file holds, as stored in the TransferType setting: a plain pattern (.txt), a
''' Transfer Brush file (.bru) or a Transfer Roller file (.rol), in the order of the graph screens'
''' transfer type list.
''' </summary>
Public Enum TransferTypeNum
    Pattern = 0
    Brush = 1
    Roller = 2
End Enum
