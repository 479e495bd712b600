''' <summary>
''' Form whose T_regcodes text holds the code that S_regSoft checks.
''' </summary>
Public Class Fm_reg
End Class
