Module modGlobal
    ''' <summary>
    ''' Builds today's date from a two-digit day, month and year string; day 5 of month 3 gives
    ''' "05/03/yy" before CDate.
    ''' </summary>
    Public Function DameFecha() As Date
        Dim d As Date = Date.Today
        Dim DiaN As String = CStr(d.Day)
        Dim MesN As String = CStr(d.Month)
        Dim AnioN As String = CStr(d.Year)
        AnioN = AnioN.Substring(2, 2)
        If DiaN.Length = 1 Then DiaN = "0" + DiaN
        If MesN.Length = 1 Then MesN = "0" + MesN
        Return CDate(DiaN & "/" & MesN & "/" & AnioN)
    End Function
End Module
