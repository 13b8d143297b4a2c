''' <summary>
''' One account's share of a distributed order. An Amount of -1 means "use the amount entered on
''' the trading screen".
''' </summary>
Public Class DistributionItem

    Public Property UserId As Long

    Public Property Amount As Decimal

End Class
