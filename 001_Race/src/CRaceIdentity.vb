''' <summary>
''' Plain field holders: one for an event's id, name and first date, one for an event class, round
''' and heat.
''' </summary>
Public Class EventInfoBasic
    Public EventID As Integer
    Public EventName As String
    Public EventFirstDate As Date
End Class

Public Class CRaceIdentify
    Public EventID As Integer
    Public ClassID As Integer
    Public ClassName As String
    Public RoundCD As CDecoder.RoundCdType
    Public RoundNum As Integer
    Public RoundName As String
    Public HeatName As String
End Class
