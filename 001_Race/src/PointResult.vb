''' <summary>
''' Holds one entry's point calculation for an event, class and round code, identified by TpN.
''' CResult fills each array by round number starting at 1, leaving index 0 unused, and equality
''' compares only TpN.
''' </summary>
Class PointResult
    Implements IEquatable(Of PointResult)

    Public EventID As Integer
    Public ClassID As Integer
    Public RoundCd As Integer
    Public TpN As String
    Private maxRound As Integer = 10
    Public Point(maxRound + 1) As Integer
    Public Laps(maxRound + 1) As Integer
    Public RaceTime(maxRound + 1) As Integer
    Public ValidPoint(maxRound + 1) As Integer
    Public TotalPoint(maxRound + 1) As Integer
    Public BestRound(maxRound + 1) As Integer
    Public BestLaps(maxRound + 1) As Integer
    Public BestRaceTime(maxRound + 1) As Integer

    Public Sub New()

    End Sub
    Public Overloads Function Equals(ByVal other As PointResult) As Boolean Implements IEquatable(Of PointResult).Equals
        If (other Is Nothing) Then
            Return False
        End If
        Return Me.TpN.Equals(other.TpN)
    End Function

End Class
