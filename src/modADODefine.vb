''' <summary>
''' Holds one global Boolean, False by default, marking whether SQL is treated as Unicode.
''' </summary>
Module modADODefine
    '***********************************************************************
    ' <summary>SQLをユニコード対応にする 2014/06/14</summary>
    Public gUniCodeSQL As Boolean = False
    '***********************************************************************
End Module
