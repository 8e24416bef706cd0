''' <summary>
''' How many values an unsigned field of 8, 16 and 32 bits holds; the largest value is one less.
''' </summary>
Friend Module CValueRanges
    Friend Const C_8BitValueTotalCount As Long = 256
    Friend Const C_16BitValueTotalCount As Long = 65536
    Friend Const C_32BitValueTotalCount As Long = 4294967296
End Module
