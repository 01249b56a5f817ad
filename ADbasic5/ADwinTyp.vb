' Declares two type name strings and two integer values as class constants.
#Region "ADwin-Schnittstelle"

Public Class ADwinTyp
    Public Const GoldII As String = "ADwin-Gold II"
    Public Const ProII As String = "ADwin-Pro II"
    Public Const GoldII_Wert As Integer = 5000
    Public Const ProII_Wert As Integer = 6000
End Class

#End Region
