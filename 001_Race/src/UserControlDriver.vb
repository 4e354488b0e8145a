''' <summary>
''' One driver card of the heat editor. Heats are columns and car numbers rows of the parent
''' panel; setting Heat or CarNo places the card. Dragging a card drops it on the slot under it.
''' </summary>
Public Class UserControlDriver
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' A card is 4 px narrower and 2 px shorter than its slot, and PlaceInSlot offsets it by 2, so
    ''' cards in neighbouring slots do not touch; heat 3, car 2 sits at ((3-1)*160+2, (2-1)*25+2) =
    ''' (322, 27).
    ''' </summary>
    Private Const SlotWidth As Integer = 160
    Private Const SlotHeight As Integer = 25
    ''' <summary>
    ''' Card_MouseUp clamps a dropped card to heats 1 to HeatMax and car numbers 1 to CarNoMax.
    ''' </summary>
    Private Const HeatMax As Integer = 99
    Private Const CarNoMax As Integer = 20

    Private WithEvents LabelName As New Label
    Private WithEvents LabelTPN As New Label
    Private _heat As Integer
    Private _carNo As Integer
    Private grabPoint As Point

    Public ID As Integer
    Public MovedFlg As Boolean = False

    Public Sub New()
        Me.Size = New Size(SlotWidth - 4, SlotHeight - 2)
        Me.BackColor = SystemColors.ButtonHighlight
        Me.BorderStyle = Windows.Forms.BorderStyle.FixedSingle
        LabelName.SetBounds(2, 3, 96, 16)
        LabelTPN.SetBounds(100, 3, 54, 16)
        Me.Controls.Add(LabelName)
        Me.Controls.Add(LabelTPN)
    End Sub

    Public Property DriverName As String
        Get
            Return LabelName.Text
        End Get
        Set(value As String)
            LabelName.Text = value
        End Set
    End Property

    Public Property TPN As String
        Get
            Return LabelTPN.Text
        End Get
        Set(value As String)
            LabelTPN.Text = value
        End Set
    End Property

    Public Property Heat As Integer
        Get
            Return _heat
        End Get
        Set(value As Integer)
            _heat = value
            PlaceInSlot()
        End Set
    End Property

    Public Property CarNo As Integer
        Get
            Return _carNo
        End Get
        Set(value As Integer)
            _carNo = value
            PlaceInSlot()
        End Set
    End Property

    Private Sub PlaceInSlot()
        Me.Location = New Point((_heat - 1) * SlotWidth + 2, (_carNo - 1) * SlotHeight + 2)
    End Sub

    Private Sub Card_MouseDown(sender As Object, e As MouseEventArgs) Handles Me.MouseDown, LabelName.MouseDown, LabelTPN.MouseDown
        ' ClearBackColor on the heat editor runs before this card turns gold, so the gold marks
        ' only the card grabbed last.
        CType(Me.FindForm(), FormHeatEdit).ClearBackColor()
        Me.BackColor = Color.Gold
        Me.BringToFront()
        ' grabPoint is the cursor's offset inside the card, and Card_MouseMove subtracts it so the
        ' same point of the card stays under the cursor while dragging.
        grabPoint = Me.PointToClient(Control.MousePosition)
    End Sub

    Private Sub Card_MouseMove(sender As Object, e As MouseEventArgs) Handles Me.MouseMove, LabelName.MouseMove, LabelTPN.MouseMove
        If e.Button = MouseButtons.Left Then
            Me.Location = Me.Parent.PointToClient(Control.MousePosition) - New Size(grabPoint)
        End If
    End Sub

    Private Sub Card_MouseUp(sender As Object, e As MouseEventArgs) Handles Me.MouseUp, LabelName.MouseUp, LabelTPN.MouseUp
        Dim scrolled As Point = CType(Me.FindForm(), FormHeatEdit).AutoScrollPos
        ' Adding half a slot before the integer division picks the nearest slot: Left 5 gives
        ' (5+80)\160+1 = 1, and Left 85 gives (85+80)\160+1 = 2; Top 4 gives (4+12)\25+1 = car 1.
        Dim newHeat As Integer = Math.Min(Math.Max((Me.Left - scrolled.X + SlotWidth \ 2) \ SlotWidth + 1, 1), HeatMax)
        Dim newCarNo As Integer = Math.Min(Math.Max((Me.Top - scrolled.Y + SlotHeight \ 2) \ SlotHeight + 1, 1), CarNoMax)
        ' Setting Heat and then CarNo calls PlaceInSlot twice and snaps the card to its slot
        ' before CleanUP runs on the form.
        Me.MovedFlg = True
        Me.Heat = newHeat
        Me.CarNo = newCarNo
        CType(Me.FindForm(), FormHeatEdit).CleanUP()
    End Sub

End Class
