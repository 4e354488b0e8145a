' Holds one round's figures and offers three orderings. CompareTo sorts by RoundNumber ascending.
' BestTimeOrderComparer ranks by ValidPoint, then Laps, then RaceTime, and PointOrderComparer
' ranks by Point, Laps, RaceTime and finally RoundNumber. Both comparers put higher points and
' laps first and lower time first, and throw ArgumentException on a Nothing item.
Option Strict On

Class PersonalResult
    Implements IComparable

    Public RoundNumber As Integer
    Public Point As Integer
    Public Laps As Integer
    Public RaceTime As Integer
    Public ValidPoint As Integer

    Public Function CompareTo(ByVal obj As Object) As Integer _
    Implements IComparable.CompareTo
        ' A non-PersonalResult makes CType throw; Nothing gives a NullReferenceException on the
        ' next line.
        Dim other As PersonalResult = CType(obj, PersonalResult)
        If RoundNumber < other.RoundNumber Then
            Return -1
        ElseIf RoundNumber > other.RoundNumber Then
            Return 1
        Else
            Return 0
        End If
    End Function

    Public Class BestTimeOrderComparer
        Implements IComparer(Of PersonalResult)

        Public Function Compare(ByVal obj1 As PersonalResult, ByVal obj2 As PersonalResult) As Integer _
        Implements IComparer(Of PersonalResult).Compare
            If (obj1 Is Nothing) Then Throw New ArgumentException()
            If (obj2 Is Nothing) Then Throw New ArgumentException()

            'Order by valid point
            If obj1.ValidPoint < obj2.ValidPoint Then
                ' Returning 1 when obj1 is lower puts larger values first: ValidPoint 5 against 3
                ' gives -1, so the 5 comes ahead.
                Return 1
            ElseIf obj1.ValidPoint > obj2.ValidPoint Then
                Return -1
            End If

            'Order by laps
            If obj1.Laps < obj2.Laps Then
                Return 1
            ElseIf obj1.Laps > obj2.Laps Then
                Return -1
            End If

            'Order by time
            If obj1.RaceTime > obj2.RaceTime Then
                ' Here the sign flips, so shorter RaceTime sorts first, e.g. 61000 before 62000
                ' when points and laps tie.
                Return 1
            ElseIf obj1.RaceTime < obj2.RaceTime Then
                Return -1
            Else
                ' Equal ValidPoint, laps and time tie whatever the round, unlike
                ' PointOrderComparer.
                Return 0
            End If
        End Function
    End Class

    Public Class PointOrderComparer
        Implements IComparer(Of PersonalResult)

        Public Function Compare(ByVal obj1 As PersonalResult, ByVal obj2 As PersonalResult) As Integer _
        Implements IComparer(Of PersonalResult).Compare
            If (obj1 Is Nothing) Then Throw New ArgumentException()
            If (obj2 Is Nothing) Then Throw New ArgumentException()

            'Order by point
            If obj1.Point < obj2.Point Then
                Return 1
            ElseIf obj1.Point > obj2.Point Then
                Return -1
            End If

            'Order by laps
            If obj1.Laps < obj2.Laps Then
                Return 1
            ElseIf obj1.Laps > obj2.Laps Then
                Return -1
            End If

            'Order by time
            If obj1.RaceTime > obj2.RaceTime Then
                Return 1
            ElseIf obj1.RaceTime < obj2.RaceTime Then
                Return -1
            End If

            'Order by round number
            If obj1.RoundNumber > obj2.RoundNumber Then
                ' Round is the last tie-break, earlier first, so only results matching on points,
                ' laps, time and round compare equal.
                Return 1
            ElseIf obj1.RoundNumber < obj2.RoundNumber Then
                Return -1
            Else
                Return 0
            End If
        End Function
    End Class
End Class
