''' <summary>
''' Event data that records which kind of change occurred, with an area that can be set separately.
''' </summary>
Public Class PatImageEventArgs
  Inherits EventArgs

  Public Enum PatImageEventType
    Resize = 1
    AreaChange = 2
    Redraw = 3
    MajorChange = 99
  End Enum

  Public ImageArea As Rectangle
  Private lTheEventType As PatImageEventType
  Public ReadOnly Property TheEvent() As PatImageEventType
    Get
      Return lTheEventType
    End Get
  End Property

  Sub New(ByVal TheEventType As PatImageEventType)
    lTheEventType = TheEventType
    ' The area starts empty, so it stays unset unless a caller assigns ImageArea after
    ' construction.
    ImageArea = Rectangle.Empty
  End Sub

End Class
