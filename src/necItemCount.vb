''' <summary>
''' Item counts of the address list.
''' </summary>
Public Enum necItemCount
    ''' <summary>
    ''' The last data column of the grid: the nine fields after No (郵便番号 to メールアドレス).
    ''' </summary>
    ATENA_PART = 9
End Enum
