''' <summary>
''' Type of LumForm's fields distr1 and distr2; no code calls a member of it yet.
''' </summary>
Public Class Distribuicao
End Class
